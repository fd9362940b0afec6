Imports System.IO
Imports System
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms
Imports System.Xml.XPath

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' The checks run in priority order. If the first control in APanel is tagged "Report", the
    ''' click exports instead of saving. If it is tagged "RTemplate" and the main editor is
    ''' modified, the master RTF goes to the BLOB. Otherwise the save depends on the selected tree
    ''' node's type. TmpPanel is hidden in Finally, so it is cleared on success, on error and on
    ''' every early exit.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click, SaveToolStripMenuItem.Click
        Try
            Dim ChildControl As Control
            If APanel.Controls.Count > 0 Then
                ChildControl = APanel.Controls(0)
                If ChildControl.Tag = "Report" Then
                    ExportReportToolStripMenuItem_Click(sender, e)
                    ' Exit Try jumps straight to Finally, so a displayed report is exported and
                    ' none of the tree-node saves below run.
                    Exit Try
                ElseIf ChildControl.Tag = "RTemplate" Then
                    ' An unmodified "RTemplate" panel does not exit here. It falls through to the
                    ' node-based save below.
                    If m_MTern.TerIsModified Then
                        Dim RTFInst As New clsRTF(m_IMDFileInst)
                        RTFInst.ParentForm = Me
                        RTFInst.SaveMRTFFromTernToBLOB(m_MRTFFileName)
                        Exit Try
                    End If
                End If
            End If

            ' A zero NodeID means no tree node is selected, so nothing is saved. Return inside Try
            ' still runs Finally, which hides TmpPanel.
            If m_TreeNodeInfo.NodeID = 0 Then Return
            If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                If m_IsWorkbookModified Then
                    TmpPanel.Visible = True
                    m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                    ' The flag is cleared only when SaveSpreadSheetFile stored the workbook. If the
                    ' save fails, the flag stays set and the workbook still counts as modified.
                    If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                End If
            ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                If APanel.Controls.Count > 0 Then
                    ChildControl = APanel.Controls(0)
                    If ChildControl.Tag = "RTF" Then
                        ' Or evaluates both operands. A change in either editor saves the whole
                        ' node through clsRTF.
                        If m_MTern.TerIsModified Or m_QTern.TerIsModified Then
                            TmpPanel.Visible = True
                            ' The scratch editor's data is emptied before every
                            ' SaveRTFFromTernToString call in this class, so keep this reset
                            ' paired with the save.
                            m_TempTern.Data = String.Empty
                            Dim RTFInst As New clsRTF(m_IMDFileInst)
                            RTFInst.ParentForm = Me
                            RTFInst.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            TmpPanel.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' If a generated report is showing, the user is offered an export and the unsaved-edit prompts
    ''' are skipped. Otherwise the user is asked about pending worksheet or RTF edits. Next the
    ''' current file is copied under the template name chosen in frmSaveAsTempl, and Finally opens
    ''' that template copy.
    ''' </summary>
    Private Sub SaveAsTemplateAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsTemplateAdminToolStripMenuItem.Click
        Dim ChildControl As Control = Nothing
        Dim Result As DialogResult
        Dim RTFInst As clsRTF
        Dim ManualGenerated, TempCreated As Boolean
        Dim SaveAsTempInst As frmSaveAsTempl = Nothing
        Try
            If APanel.Controls.Count > 0 Then
                ChildControl = APanel.Controls(0)
                If ChildControl.Tag = "Report" Then
                    ' This is set before the question, so a No answer still skips the save prompts
                    ' below.
                    ManualGenerated = True
                    Result = MessageBox.Show("Would you like to export the manual you have generated?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If Result = DialogResult.Yes Then
                        ExportReportToolStripMenuItem_Click(sender, EventArgs.Empty)
                    End If
                End If
            End If

            If ManualGenerated = False Then
                ' As in the Save handler, a zero NodeID skips all save prompts, but the template
                ' dialog below still opens.
                If Not m_TreeNodeInfo.NodeID = 0 Then
                    If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                        If m_IsWorkbookModified Then
                            Result = MessageBox.Show("Would you like to save the changes in Spread Sheets?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            If Result = DialogResult.Yes Then
                                m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                                If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                            End If
                        End If
                    ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                        If APanel.Controls.Count > 0 Then
                            ChildControl = APanel.Controls(0)
                            If ChildControl.Tag = "RTF" Then
                                If m_MTern.TerIsModified Or m_QTern.TerIsModified Then
                                    Result = MessageBox.Show("Would you like to save the changes?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                    If Result = DialogResult.Yes Then
                                        m_TempTern.Data = String.Empty
                                        RTFInst = New clsRTF(m_IMDFileInst)
                                        RTFInst.ParentForm = Me
                                        RTFInst.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' This runs whether or not the template dialog is later accepted.
            m_IMDFileInst.TreeViewInst.SaveTreeViewWindowWidth(m_IMDFileInst.DatabaseInst)
            SaveAsTempInst = New frmSaveAsTempl()
            If SaveAsTempInst.ShowDialog() = DialogResult.OK Then
                ' For a template named "Audit", the file is first copied to the user's Temp folder
                ' as "Audit" followed by ProdFileExt, overwriting any earlier copy.
                System.IO.File.Copy(m_IMDFileInst.IMDFilePath, My.Computer.FileSystem.SpecialDirectories.Temp + "\" & SaveAsTempInst.TemplateName & ProdFileExt, True)
                ' The temp copy then goes to the "IMD Template" folder under the application's
                ' startup path, again with overwrite on. That folder must already exist.
                System.IO.File.Copy(My.Computer.FileSystem.SpecialDirectories.Temp + "\" & SaveAsTempInst.TemplateName & ProdFileExt, Application.StartupPath & "\IMD Template\" & SaveAsTempInst.TemplateName & ProdFileExt, True)
                ' The intermediate temp file is deleted once the template copy exists.
                If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & SaveAsTempInst.TemplateName & ProdFileExt) Then
                    Kill(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & SaveAsTempInst.TemplateName & ProdFileExt)
                End If
                ' TempCreated is set once the template copy is stored, so Finally opens it only
                ' then; a failed copy leaves the open plan as it is.
                TempCreated = True
                ' Clearing the tag takes the panel out of the Save handler's "Report" and
                ' "RTemplate" branches, so later Save clicks fall through to the node-based save.
                If Not ChildControl Is Nothing Then ChildControl.Tag = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveAsTemplateAdminToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If TempCreated Then
                ' SaveAsTempInst is still set here because it is released only on the next line,
                ' after this use.
                MDIParentForm.OpenSavedAsTemplateFile(Application.StartupPath & "\IMD Template\" & SaveAsTempInst.TemplateName & ProdFileExt)
            End If
            SaveAsTempInst = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' In demo mode, Timer2 starts and nothing is cut. Tab 0 sends the command to the workbook
    ''' view. Tab 1 sends it to whichever editor has focus, with the two panels checked
    ''' independently.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutContextMenuItem.Click, CutToolStripButton.Click, CutToolStripMenuItem.Click, QCutContextMenuItem.Click
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If
        ' Tabs other than 0 and 1 do nothing.
        If TabControl1.SelectedIndex = 0 Then
            WorkbookView1.Cut()
        ElseIf TabControl1.SelectedIndex = 1 Then
            If QPanel.Controls.Count > 0 Then
                If m_QTern.Focused Then
                    ' The numeric command is passed to TerCommand unchanged, and Refresh repaints
                    ' the editor afterwards. The same pattern repeats for the main editor below.
                    m_QTern.TerCommand(628)
                    m_QTern.Refresh()
                End If
            End If
            If APanel.Controls.Count > 0 Then
                If m_MTern.Focused Then
                    m_MTern.TerCommand(628)
                    m_MTern.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the Cut handler: the same demo gate and the same tab and focus routing, with a
    ''' different TerCommand code.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyContextMenuItem.Click, CopyToolStripButton.Click, CopyToolStripMenuItem.Click, QCopyContextMenuItem.Click
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If
        If TabControl1.SelectedIndex = 0 Then
            WorkbookView1.Copy()
        ElseIf TabControl1.SelectedIndex = 1 Then
            If QPanel.Controls.Count > 0 Then
                If m_QTern.Focused Then
                    m_QTern.TerCommand(629)
                    m_QTern.Refresh()
                End If
            End If
            If APanel.Controls.Count > 0 Then
                If m_MTern.Focused Then
                    m_MTern.TerCommand(629)
                    m_MTern.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This follows the Cut and Copy routing, except that tab 0 first checks the RichTextBox and
    ''' then the workbook view.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteContextMenuItem.Click, PasteToolStripButton.Click, PasteToolStripMenuItem.Click, QPasteContextMenuItem.Click
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If
        If TabControl1.SelectedIndex = 0 Then
            If RichTextBox1.Focused Then
                RichTextBox1.Paste()
            ElseIf WorkbookView1.Focused Then
                ' GetLock is paired with ReleaseLock in Finally, so the workbook lock is released
                ' even when the paste throws.
                WorkbookView1.GetLock()
                Try
                    ' The paste happens only when the active cell is unlocked. PasteType.Values
                    ' brings in values only, so the target cells keep their own formatting.
                    If Not WorkbookView1.ActiveCell.Locked Then
                        WorkbookView1.PasteSpecial(PasteType.Values, PasteOperation.None, True, True)
                        ' Exit Try skips the locked-cell message after a successful paste.
                        Exit Try
                    End If
                    MessageBox.Show("Operation is not valid on locked cells.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error in PasteToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Finally
                    ' Exceptions in the paste are shown in a message. The lock
                    ' release here always happens.
                    WorkbookView1.ReleaseLock()
                End Try
            End If
        ElseIf TabControl1.SelectedIndex = 1 Then
            If QPanel.Controls.Count > 0 Then
                If m_QTern.Focused Then
                    m_QTern.TerCommand(630)
                    m_QTern.Refresh()
                End If
            End If
            If APanel.Controls.Count > 0 Then
                If m_MTern.Focused Then
                    m_MTern.TerCommand(630)
                    m_MTern.Refresh()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On the worksheet tab, this opens the SpreadsheetGear font category. On the RTF tab, it picks
    ''' the focused editor, preloads FontDialog1 with that editor's current font and colour, and on
    ''' OK applies the chosen name, size, style flags and colour.
    ''' </summary>
    Private Sub FontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontContextMenuItem.Click, FontToolStripMenuItem.Click, QFontContextMenuItem.Click
        Dim ExpCategoryFlags As RangeExplorerCategoryFlags
        Dim TerInst As SubSystems.TE.Tern = Nothing
        Try
            If IsDemoVersion = True Then
                Timer2.Enabled = True
                Exit Try
            End If
            ' The worksheet title is compared after ToUpper, but the RTF title below is compared
            ' case-sensitively against "RTF".
            If TabControl1.SelectedTab.Title.ToUpper = "WORKSHEET" Then
                ExpCategoryFlags = RangeExplorerCategoryFlags.Font
                m_IMDFileInst.WorkSheetInst.ShowFormatDialog(ExpCategoryFlags, "Font")
            ElseIf TabControl1.SelectedTab.Title = "RTF" Then
                If QPanel.Controls.Count > 0 Then
                    If m_QTern.Focused Then
                        ' Only the question editor is skipped when read-only. The main editor
                        ' below has no such check.
                        If Not m_QTern.ReadOnlyMode Then
                            ' The dialog is preloaded only when a typeface is known and the size
                            ' is positive. Otherwise FontDialog1 keeps whatever font it last
                            ' showed. Both operands of And are always evaluated.
                            If Not String.IsNullOrEmpty(m_TernQInst.TypeFace) And m_TernQInst.FontSize > 0 Then
                                With FontDialog1
                                    .ShowColor = True
                                    .Font = New System.Drawing.Font(m_TernQInst.TypeFace, m_TernQInst.FontSize, m_TernQInst.FontStyleForFontDiag)
                                    .Color = m_TextColor
                                End With
                            End If
                            TerInst = m_QTern
                        End If
                    End If
                End If
                If APanel.Controls.Count > 0 Then
                    If m_MTern.Focused Then
                        If Not String.IsNullOrEmpty(m_TernInst.TypeFace) And m_TernInst.FontSize > 0 Then
                            With FontDialog1
                                .ShowColor = True
                                .Font = New System.Drawing.Font(m_TernInst.TypeFace, m_TernInst.FontSize, m_TernInst.FontStyleForFontDiag)
                                .Color = m_TextColor
                            End With
                        End If
                        ' Both panels are checked in turn. If both editors reported focus, the
                        ' main editor would win because it is assigned last.
                        TerInst = m_MTern
                    End If
                End If
                ' TerInst stays Nothing when neither editor has focus, or when only a read-only
                ' question editor does, so no dialog opens.
                If Not TerInst Is Nothing Then
                    If FontDialog1.ShowDialog = DialogResult.OK Then
                        With FontDialog1
                            TerInst.SetTerFont(.Font.Name, True)
                            ' CInt rounds the point size to the nearest integer, with halves going
                            ' to the even value. For example, 10.5 becomes 10 and 11.5 becomes 12.
                            TerInst.SetTerPointSize(CInt(.Font.Size), True)
                            ' All four style codes are first switched off, then each is set again
                            ' below from the matching dialog flag. The result reflects the dialog
                            ' exactly rather than adding to existing styling.
                            TerInst.SetTerCharStyle(2, False, True)
                            TerInst.SetTerCharStyle(4, False, True)
                            TerInst.SetTerCharStyle(1, False, True)
                            TerInst.SetTerCharStyle(8, False, True)
                            If .Font.Bold Then
                                TerInst.SetTerCharStyle(2, True, True)
                            Else
                                TerInst.SetTerCharStyle(2, False, True)
                            End If
                            If .Font.Italic Then
                                TerInst.SetTerCharStyle(4, True, True)
                            Else
                                TerInst.SetTerCharStyle(4, False, True)
                            End If
                            If .Font.Underline Then
                                TerInst.SetTerCharStyle(1, True, True)
                            Else
                                TerInst.SetTerCharStyle(1, False, True)
                            End If
                            If .Font.Strikeout Then
                                TerInst.SetTerCharStyle(8, True, True)
                            Else
                                TerInst.SetTerCharStyle(8, False, True)
                            End If
                            ' The colour comes from the dialog because ShowColor is set whenever
                            ' the font was preloaded.
                            TerInst.SetTerColor(.Color, True)
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FontToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' After the demo gate, this opens the workbook format dialog on its alignment category.
    ''' </summary>
    Private Sub AlignmentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignmentToolStripMenuItem.Click
        Dim ExpCategoryFlags As RangeExplorerCategoryFlags
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If
        ExpCategoryFlags = RangeExplorerCategoryFlags.Alignment
        m_IMDFileInst.WorkSheetInst.ShowFormatDialog(ExpCategoryFlags, "Alignment")
    End Sub

    Private Sub CellsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CellsToolStripMenuItem.Click
        Dim ExpCategoryFlags As RangeExplorerCategoryFlags
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If
        ' The numeric flag value is cast directly and passed like the named categories in the
        ' neighbouring handlers.
        ExpCategoryFlags = CType(42, RangeExplorerCategoryFlags)
        m_IMDFileInst.WorkSheetInst.ShowFormatDialog(ExpCategoryFlags, "Cell")
    End Sub

    Private Sub AllFormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllFormatToolStripMenuItem.Click
        Dim ExpCategoryFlags As RangeExplorerCategoryFlags
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If
        ExpCategoryFlags = RangeExplorerCategoryFlags.All
        m_IMDFileInst.WorkSheetInst.ShowFormatDialog(ExpCategoryFlags, "All")
    End Sub

    ''' <summary>
    ''' The path of the open file is passed only when one is loaded. On OK, that same path is
    ''' reopened so the imported data is shown, again only when one is loaded.
    ''' </summary>
    Private Sub MainSpreadsheetxlsAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSpreadsheetxlsAdminToolStripMenuItem.Click
        Dim ImportXLSToMDB As frmImportXLSToMDB
        ImportXLSToMDB = New frmImportXLSToMDB
        ImportXLSToMDB.MDIParent1Form = Me.MDIParentForm
        If m_IMDFileInst Is Nothing = False Then
            ImportXLSToMDB.IMDFilePath = m_IMDFileInst.IMDFilePath
        End If
        If ImportXLSToMDB.ShowDialog() = System.Windows.Forms.DialogResult.OK And m_IMDFileInst Is Nothing = False Then
            Me.MDIParentForm.OpenSavedAsTemplateFile(m_IMDFileInst.IMDFilePath)
        End If
        ImportXLSToMDB.Dispose()
        ImportXLSToMDB = Nothing
    End Sub

    Private Sub MasterReportTemplatertfAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterReportTemplatertfAdminToolStripMenuItem.Click
        ' The dialog is kept in a field rather than a local, and its result is not checked.
        m_ImportMultiMRTFToMDB = New frmImportMultiMRTFToMDB(m_IMDFileInst)
        m_ImportMultiMRTFToMDB.ImageList = imageList
        m_ImportMultiMRTFToMDB.MDIParent1Form = MDIParentForm
        m_ImportMultiMRTFToMDB.ShowDialog()
    End Sub

    ''' <summary>
    ''' On OK, group filtering is reset and the first checked, non-empty-text button on the parent
    ''' toolstrip is clicked again. This re-applies that button's view to the changed tree.
    ''' </summary>
    Private Sub TreeViewAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeViewAdminToolStripMenuItem.Click
        Dim CustTreeInst As frmCustTree
        Dim ParentNodeCategory As String = String.Empty
        CustTreeInst = New frmCustTree(m_IMDFileInst)
        CustTreeInst.MDIParent1Form = Me.MDIParentForm
        CustTreeInst.ImageList = Me.imageList
        If CustTreeInst.ShowDialog() = DialogResult.OK Then
            ' The toolstrip items are updated from the group filter IDs only for the MP product
            ' type.
            If gbProdType = ProductType.MP Then MDIParentForm.UpdateTSMnuItemsAndTSBtnItemsWithGrpFilterID(m_IMDFileInst)
            ' The filter ID is reset to -1 before the checked button is re-clicked below.
            m_IMDFileInst.TreeViewInst.GrpFilterID = -1
            Dim CustomToolBar As ToolStripButton
            Dim CustomToolBarDropDown As ToolStripItem
            ' Items with empty text are skipped. Only the first checked one is clicked, and Exit
            ' For stops the loop.
            For I As Integer = 0 To MDIParentForm.ToolStrip1.Items.Count - 1
                CustomToolBarDropDown = MDIParentForm.ToolStrip1.Items(I)
                If Not String.IsNullOrEmpty(CustomToolBarDropDown.Text) Then
                    CustomToolBar = CustomToolBarDropDown
                    If CustomToolBar.CheckState = CheckState.Checked Then
                        CustomToolBar.PerformClick()
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The wizard opens at tab index 1, with the merge mode taken from whichever mode menu item is
    ''' checked. If neither is checked, no dialog is shown.
    ''' </summary>
    Private Sub ReportContentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportContentToolStripMenuItem.Click, ReportContentToolStripButton.Click
        Dim GenRepFormInst2 As frmReportGenWizard2

        GenRepFormInst2 = New frmReportGenWizard2(m_IMDFileInst)
        GenRepFormInst2.pForm = Me
        GenRepFormInst2.InitTabPageIndex = 1

        If UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
            GenRepFormInst2.MergeOption = "MasterRTF"
            GenRepFormInst2.ShowDialog()
        ElseIf OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
            GenRepFormInst2.MergeOption = "OnTheFly"
            GenRepFormInst2.ShowDialog()
        End If
        GenRepFormInst2 = Nothing
    End Sub

    ''' <summary>
    ''' First the user is offered a save of pending worksheet or RTF edits. Then either the
    ''' master-RTF path runs, building the report through clsReport, or the on-the-fly path runs,
    ''' building it through clsManual as HTML or into a new main editor. m_IsRepGenInProgress is
    ''' true only while generation runs, because Finally clears it.
    ''' </summary>
    Private Sub GenerateReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateReportToolStripMenuItem.Click, GenRepToolStripButton.Click
        Dim ManualInst As clsManual = Nothing
        Dim GenRepFormInst2 As frmReportGenWizard2 = Nothing
        Dim ReportInst As clsReport = Nothing
        Dim Result As DialogResult
        Dim RTFInst As clsRTF
        Try
            If m_TreeNodeInfo.NodeID <> 0 Then
                If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                    If m_IsWorkbookModified Then
                        Result = MessageBox.Show("Would you like to save the changes in Spread Sheets before manual generation?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If Result = DialogResult.Yes Then
                            m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                            If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                        End If
                    End If
                ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                    If APanel.Controls.Count > 0 Then
                        ' Unlike the other handlers, this tests m_MTern's tag directly rather than
                        ' the tag of APanel's first child.
                        If m_MTern.Tag = "RTF" Then
                            If m_MTern.TerIsModified Or m_QTern.TerIsModified Then
                                Result = MessageBox.Show("Would you like to save the changes?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                If Result = DialogResult.Yes Then
                                    m_TempTern.Data = String.Empty
                                    RTFInst = New clsRTF(m_IMDFileInst)
                                    RTFInst.ParentForm = Me
                                    RTFInst.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            If UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
                GenRepFormInst2 = New frmReportGenWizard2(m_IMDFileInst)
                GenRepFormInst2.pForm = Me
                ' Both generation paths open the wizard with index -1, unlike the Report Content
                ' handler, which uses 1.
                GenRepFormInst2.InitTabPageIndex = -1

                GenRepFormInst2.MergeOption = "MasterRTF"
                If GenRepFormInst2.ShowDialog = DialogResult.OK Then
                    m_IsGenRepWizInProgress = False
                    ' Master-RTF generation needs at least one row in m_RepGenMRTFDtTable. With
                    ' none, only an information message is shown.
                    If m_RepGenMRTFDtTable.Rows.Count > 0 Then
                        ' Heading styles are reloaded only when a non-default style file was
                        ' chosen and its path is not empty. Otherwise the settings already in
                        ' PlanHDSet are used.
                        If Not GenRepFormInst2.DefaultRadioButton.Checked And Not String.IsNullOrEmpty(GenRepFormInst2.SelStyleFilePath) Then
                            PopulateDefaultFont()
                            ImportAndPopulateHDStyles(GenRepFormInst2.SelStyleFilePath)
                        End If
                        ' The default-style choice from the wizard is passed into clsReport.
                        ReportInst = New clsReport(GenRepFormInst2.DefaultRadioButton.Checked)
                        m_TempTern.Data = String.Empty
                        ' A new main editor is created for the output and tagged "Report". The
                        ' editing menu items below are disabled and the sample buttons hidden
                        ' while it holds the generated manual.
                        m_MTern = m_TernInst.CreateTern
                        m_MTern.Tag = "Report"
                        ReportInst.ParentForm = Me
                        SampleTestToolStripMenuItem.Enabled = False
                        EditTemplateToolStripMenuItem.Enabled = False
                        TreeAutoCollapseToolStripMenuItem.Enabled = False
                        ShowHideTreeNodesToolStripMenuItem.Enabled = False
                        InsSampleTxButton.Visible = False
                        ModifySampleTxButton.Visible = False
                        ' The flag is set just before generation and reset in Finally, even if
                        ' GenerateReport throws.
                        m_IsRepGenInProgress = True
                        ReportInst.GenerateReport()
                    Else
                        MessageBox.Show("No Master RTF file is available for generating report.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If
            ElseIf OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
                ' An open find form from a previous report is disposed before a new manual is
                ' generated.
                If Not m_FindRepGoToForm Is Nothing Then
                    If Not m_FindRepGoToForm.IsDisposed Then
                        m_FindRepGoToForm.Dispose()
                    End If
                End If
                GenRepFormInst2 = New frmReportGenWizard2(m_IMDFileInst)
                GenRepFormInst2.pForm = Me
                GenRepFormInst2.InitTabPageIndex = -1

                GenRepFormInst2.MergeOption = "OnTheFly"
                If GenRepFormInst2.ShowDialog() = DialogResult.OK Then

                    m_IsGenRepWizInProgress = False
                    ' Unlike the master-RTF path, styles are always loaded here, with no check on
                    ' the style path, after resetting the default font.
                    PopulateDefaultFont()
                    ImportAndPopulateStyles(GenRepFormInst2.SelStyleFilePath)
                    If PlanSet.PlanSettings.HTML Then
                        If IsDemoVersion = True Then
                            Timer2.Enabled = True
                            ' Exit Sub inside Try still runs Finally, so the in-progress flag is
                            ' cleared.
                            Exit Sub
                        End If
                        ' Cancelling the folder dialog ends the handler before any manual object
                        ' is created.
                        If FolderBrowserDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                        ManualInst = New clsManual(True)
                        ManualInst.SelHTMLFilePath = FolderBrowserDialog1.SelectedPath
                        ' HTML output builds in its own editor, m_HtmlTern, and leaves m_MTern and
                        ' the menu states untouched.
                        m_HtmlTern = m_TernInst.CreateTern
                    Else
                        ManualInst = New clsManual(False)
                        m_MTern = m_TernInst.CreateTern
                        m_MTern.Tag = "Report"
                        SampleTestToolStripMenuItem.Enabled = False
                        EditTemplateToolStripMenuItem.Enabled = False
                        TreeAutoCollapseToolStripMenuItem.Enabled = False
                        ShowHideTreeNodesToolStripMenuItem.Enabled = False
                        InsSampleTxButton.Visible = False
                        ModifySampleTxButton.Visible = False
                    End If
                    m_TempTern.Data = String.Empty
                    ManualInst.MainForm = Me
                    ManualInst.SelStyleFilePath = GenRepFormInst2.SelStyleFilePath
                    m_IsRepGenInProgress = True
                    ' Generation runs synchronously inside the click handler, so the Finally reset
                    ' happens only after GenerateManual returns.
                    ManualInst.GenerateManual()
                End If
            Else
                MessageBox.Show("Merge Option is not set.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GenerateReportToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_IsRepGenInProgress = False
        End Try
        ReportInst = Nothing
        ManualInst = Nothing
        GenRepFormInst2 = Nothing
    End Sub

    ''' <summary>
    ''' The INI section names are read in this order into the matching PlanSet members, then the
    ''' remaining settings are loaded. KeepGoing is set only if every read succeeds, because an
    ''' exception from any section skips it.
    ''' </summary>
    Private Sub ImportAndPopulateStyles(ByVal StyleFilePath As String)
        LoadEachSection(PlanSet.Section, StyleFilePath, "Section")
        LoadEachSection(PlanSet.QuestionHeader, StyleFilePath, "Question Header")
        LoadEachSection(PlanSet.QuestionText, StyleFilePath, "Question Text")
        LoadEachSection(PlanSet.Answers, StyleFilePath, "Answer")
        LoadEachSection(PlanSet.TOC, StyleFilePath, "TOC")
        LoadEachSection(PlanSet.TOC_Heading, StyleFilePath, "TOC_HEADER")
        LoadRestOfSettings(StyleFilePath)
        PlanSet.PlanSettings.KeepGoing = True
    End Sub

    ''' <summary>
    ''' This is the heading counterpart of ImportAndPopulateStyles. It fills nine heading levels
    ''' plus TOC and TOC_HEADER in PlanHDSet from the same kind of INI file.
    ''' </summary>
    Private Sub ImportAndPopulateHDStyles(ByVal StyleFilePath As String)
        LoadEachSection(PlanHDSet.Heading1, StyleFilePath, "Heading 1")
        LoadEachSection(PlanHDSet.Heading2, StyleFilePath, "Heading 2")
        LoadEachSection(PlanHDSet.Heading3, StyleFilePath, "Heading 3")
        LoadEachSection(PlanHDSet.Heading4, StyleFilePath, "Heading 4")
        LoadEachSection(PlanHDSet.Heading5, StyleFilePath, "Heading 5")
        LoadEachSection(PlanHDSet.Heading6, StyleFilePath, "Heading 6")
        LoadEachSection(PlanHDSet.Heading7, StyleFilePath, "Heading 7")
        LoadEachSection(PlanHDSet.Heading8, StyleFilePath, "Heading 8")
        LoadEachSection(PlanHDSet.Heading9, StyleFilePath, "Heading 9")
        LoadEachSection(PlanHDSet.TOC, StyleFilePath, "TOC")
        LoadEachSection(PlanHDSet.TOC_Heading, StyleFilePath, "TOC_HEADER")
        LoadHDRestOfSettings(StyleFilePath)
        PlanHDSet.PlanSettings.KeepGoing = True
    End Sub

    ''' <summary>
    ''' Both generation paths call this before loading styles, so DefFont always starts as Verdana
    ''' 10, black, style 0.
    ''' </summary>
    Private Sub PopulateDefaultFont()
        DefFont.typeface = "Verdana"
        DefFont.PointSize = 10
        DefFont.style = 0
        DefFont.Color = Color.Black
    End Sub

    ''' <summary>
    ''' ByRef lets the assignments reach the caller's PlanSet or PlanHDSet member even if Settings
    ''' is a value type. Each key has an empty default, so a missing Align, Size, TextColor or
    ''' BackColor key makes CInt throw, and the exception propagates to the caller.
    ''' </summary>
    Private Sub LoadEachSection(ByRef Sets As Settings, ByVal StyleFilePath As String, ByVal SectionName As String)
        Sets.Align = CInt(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "Align", "")))
        ' The INI key names differ from the field names. "Show" fills Display here, and "ULine"
        ' fills Underline below.
        Sets.Display = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "Show", "")))
        Sets.Ignore = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "Ignore", "")))
        Sets.Font = Trim(INIAcc.INIRead(StyleFilePath, SectionName, "Font", ""))
        ' Size is the only numeric key read without Trim. A line such as "Size=12" gives SIZE 12.
        Sets.SIZE = CInt(INIAcc.INIRead(StyleFilePath, SectionName, "Size", ""))
        Sets.BOLD = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "Bold", "")))
        Sets.ITALIC = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "Italic", "")))
        Sets.Underline = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "ULine", "")))
        Sets.STRIKE = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "Strike", "")))
        ' The colours are stored as plain integers exactly as written in the INI file.
        Sets.ForeColor = CInt(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "TextColor", "")))
        Sets.BackColor = CInt(Trim(INIAcc.INIRead(StyleFilePath, SectionName, "BackColor", "")))
    End Sub

End Class
