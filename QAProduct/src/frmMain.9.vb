Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Web
Imports System.Drawing
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Menus
Imports Crownwood.DotNetMagic.Docking
Imports SpreadsheetGear
Imports SpreadsheetGear.Windows.Forms

Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel

Imports SubSystems.TE
Imports BRADANOR_Product_Activation

Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Imports System.Object


Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Event handlers for the main window's toolbars and menus, working on two rich-text editors
    ''' (m_QTern for the question pane, m_MTern for the answer pane) and a SpreadsheetGear workbook
    ''' view. Most formatting and insert handlers follow one path: return early when IsDemoVersion
    ''' is set, find the target editor by which pane has a control and which editor has focus, then
    ''' act only if that editor is not read-only. Button check states are the only record of each
    ''' toggle: every handler reads the current CheckState, flips it, and applies the matching
    ''' setting. Author mode and the evaluation toggle call each other's handlers so that both are
    ''' never on together, and every mode switch first runs CheckAndSaveChangesInTern so that
    ''' pending edits are offered for saving under the mode being left.
    ''' </summary>
    Private Sub QDecIndentToolStripButton_Click(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                Handles QDecIndentToolStripButton.Click

        ' Always acts on the question editor, whichever pane has focus; it differs from the
        ' increase handler below only in the first argument.
        m_QTern.ParaLeftIndent(False, True)

    End Sub

    Private Sub QIncIndentToolStripButton_Click(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                Handles QIncIndentToolStripButton.Click

        ' Same call as the decrease handler with the first argument True; the question editor is
        ' the target even when the answer pane has focus.
        m_QTern.ParaLeftIndent(True, True)

    End Sub

    Private Sub FormulaBarTSButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FormulaBarTSButton.Click
        ' The button's check state is the only record of whether the formula bar is showing, so
        ' the state and the visibility are flipped together.
        If FormulaBarTSButton.CheckState = CheckState.Checked Then
            FormulaBarTSButton.CheckState = CheckState.Unchecked
            FormulaBar1.Visible = False
        Else
            FormulaBarTSButton.CheckState = CheckState.Checked
            FormulaBar1.Visible = True
        End If
    End Sub

    Private Sub RowColHeaderTSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RowColHeaderTSButton.Click
        ' SpreadsheetGear requires the workbook set lock while window settings are changed; the
        ' Finally block releases it even if setting DisplayHeadings throws.
        WorkbookView1.GetLock()
        Try
            With WorkbookView1.ActiveWorksheetWindowInfo
                ' Only the active worksheet's window is changed, so switching to another sheet
                ' shows that sheet's own heading setting and not this button's state.
                If RowColHeaderTSButton.CheckState = CheckState.Checked Then
                    RowColHeaderTSButton.CheckState = CheckState.Unchecked
                    .DisplayHeadings = False
                Else
                    RowColHeaderTSButton.CheckState = CheckState.Checked
                    .DisplayHeadings = True
                End If
            End With
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub WBTabTSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WBTabTSButton.Click
        ' Same lock-and-release pattern as the heading toggle; here the setting belongs to the
        ' workbook window, so it covers every sheet tab at once.
        WorkbookView1.GetLock()
        Try
            With WorkbookView1.ActiveWorkbookWindowInfo
                If WBTabTSButton.CheckState = CheckState.Checked Then
                    WBTabTSButton.CheckState = CheckState.Unchecked
                    .DisplayWorkbookTabs = False
                Else
                    WBTabTSButton.CheckState = CheckState.Checked
                    .DisplayWorkbookTabs = True
                End If
            End With
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub ToolbarTernTSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarTernTSButton.Click
        ' The editor toolbar is hidden by collapsing row 1 of ATableLayoutPanel to height 0 rather
        ' than by hiding the control; 31 is the same height AuthorModeToolStripButton_Click gives
        ' row 0 of QTableLayoutPanel.
        If ToolbarTernTSButton.CheckState = CheckState.Checked Then
            ToolbarTernTSButton.CheckState = CheckState.Unchecked
            ATableLayoutPanel.RowStyles(1).Height = 0
        Else
            ToolbarTernTSButton.CheckState = CheckState.Checked
            ATableLayoutPanel.RowStyles(1).Height = 31
        End If
    End Sub

    Private Sub RulersTernTSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RulersTernTSButton.Click
        ' The check state always flips, even when no editor is shown, so the button keeps the
        ' user's choice while the rulers themselves stay unchanged.
        If RulersTernTSButton.CheckState = CheckState.Checked Then
            RulersTernTSButton.CheckState = CheckState.Unchecked
        Else
            RulersTernTSButton.CheckState = CheckState.Checked
        End If

        ' Rulers are applied only on tab index 1 with an answer control present, and only to
        ' m_MTern; on any other tab only the button state changes.
        If TabControl1.SelectedIndex = 1 Then
            If APanel.Controls.Count > 0 Then
                If RulersTernTSButton.CheckState = CheckState.Checked Then
                    m_MTern.ShowRuler = True
                    m_MTern.ShowVertRuler = True
                Else
                    m_MTern.ShowRuler = False
                    m_MTern.ShowVertRuler = False
                End If
            End If
        End If

    End Sub

    Private Sub EvalVerTSButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EvalVerTSButton.Click
        ' Turning the evaluation flag off only clears IsDemoVersion; turning it on also leaves
        ' author mode.
        If EvalVerTSButton.CheckState = CheckState.Checked Then
            EvalVerTSButton.CheckState = CheckState.Unchecked
            IsDemoVersion = False
        Else
            EvalVerTSButton.CheckState = CheckState.Checked
            IsDemoVersion = True
            ' Author mode and the evaluation flag are kept exclusive: this call unchecks author
            ' mode, and because that branch of AuthorModeToolStripButton_Click does not call back
            ' here, the two handlers cannot loop.
            If AuthorModeToolStripButton.CheckState = CheckState.Checked Then
                AuthorModeToolStripButton_Click(sender, e)
            End If
        End If

        ' After the flag changes, the question editor's read-only state is recomputed when the RTF
        ' tab shows an "RTF"-tagged control: editable only in author mode or while Edit Template
        ' is checked, read-only otherwise.
        If TabControl1.TabPages.Item("RTF").Selected Then
            If APanel.Controls.Count > 0 Then
                Dim ctrl As Control = APanel.Controls.Item(0)
                If ctrl.Tag = "RTF" Then
                    If m_IsAuthorMode Or EditTemplateToolStripMenuItem.Checked Then
                        m_QTern.ReadOnlyMode = False
                    Else
                        m_QTern.ReadOnlyMode = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub ShowButtonsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButtonsToolStripButton.Click

        ' Shows or hides the docked content m_c3 through the docking manager; the button's check
        ' state is the only record of which it is.
        If ShowButtonsToolStripButton.CheckState = CheckState.Checked Then
            ShowButtonsToolStripButton.CheckState = CheckState.Unchecked
            m_dockingManager.HideContent(m_c3)
        Else
            ShowButtonsToolStripButton.CheckState = CheckState.Checked
            m_dockingManager.ShowContent(m_c3)
        End If

    End Sub

    ''' <summary>
    ''' Offers to save or export pending work before the view changes, so it must run while the mode
    ''' flags still describe the content being left. Errors are shown in a message box and not
    ''' rethrown, so callers always go on with their switch.
    ''' </summary>
    Private Sub CheckAndSaveChangesInTern()
        Try
            ' With no m_IMDFileInst loaded there is nothing to save, so the method returns before
            ' touching any panel.
            If m_IMDFileInst Is Nothing Then
                Exit Sub
            End If

            Dim ctrl As Control = Nothing
            Dim bRptUpdated As Boolean
            If APanel.Controls.Count > 0 Then
                ctrl = APanel.Controls.Item(0)
                ' A "Report"-tagged control in the answer panel means a generated report is
                ' showing; the user is offered an export, and bRptUpdated then skips every save
                ' prompt below.
                If ctrl.Tag = "Report" Then
                    bRptUpdated = True
                    Dim reply As DialogResult = MessageBox.Show("Would you like to export the manual you have generated?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, _
                                                                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If (reply = Windows.Forms.DialogResult.Yes) Then
                        ExportReportToolStripMenuItem_Click(Me, System.EventArgs.Empty)
                    End If
                End If
            End If

            If bRptUpdated = False Then
                ' A NodeID of 0 skips the save checks entirely; AuthorModeToolStripButton_Click
                ' sets it to 0 after calling this method.
                If Not m_TreeNodeInfo.NodeID = 0 Then
                    If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                        If m_IsWorkbookModified Then
                            ' The dialog offers Yes and No; only Yes is acted on and the caller
                            ' still goes on.
                            Dim reply As DialogResult = MessageBox.Show("Would you like to save the changes in Spread Sheets?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, _
                                                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            If reply = Windows.Forms.DialogResult.Yes Then
                                ' TmpPanel stays visible while the save runs and is hidden again
                                ' in the Finally block, on success or failure.
                                TmpPanel.Visible = True
                                m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                                If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                            End If
                        End If

                    ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                        If APanel.Controls.Count > 0 Then
                            ctrl = APanel.Controls.Item(0)
                            If ctrl.Tag = "RTF" Then
                                ' Either editor having unsaved changes triggers the prompt, since
                                ' the question and answer texts are saved together for the node.
                                If m_MTern.TerIsModified Or m_QTern.TerIsModified Then
                                    Dim strUserSampleTxt As String
                                    ' The prompt's wording depends on the current mode. Example:
                                    ' in author mode, or while the sample-text button reads "Exit
                                    ' Sample Text", the user sees "save the changes in sample
                                    ' text?"; in plain user mode it reads "user text".
                                    If m_IsAuthorMode Or EditTemplateToolStripMenuItem.Checked Or ModifySampleTxButton.Text = "Exit Sample Text" Then
                                        strUserSampleTxt = "sample text"
                                    Else
                                        strUserSampleTxt = "user text"
                                    End If
                                    Dim reply As DialogResult = MessageBox.Show("Would you like to save the changes in " & strUserSampleTxt & "?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, _
                                                                                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                    If reply = Windows.Forms.DialogResult.Yes Then
                                        TmpPanel.Visible = True
                                        ' m_TempTern is cleared before a new clsRTF instance saves
                                        ' the node's text, keyed by the current NodeID.
                                        m_TempTern.Data = String.Empty
                                        Dim RtfInst As clsRTF = New clsRTF(m_IMDFileInst)
                                        RtfInst.ParentForm = Me
                                        RtfInst.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                                    End If
                                End If
                            End If
                        End If

                    End If

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckAndSaveChangesInTern", MessageBoxButtons.OK, _
                                                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Runs on every exit path, including the early Exit Sub, so TmpPanel can never be left
            ' showing.
            TmpPanel.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between author mode and user mode. Each branch hides or shows the author toolbar
    ''' row, runs the save check before changing m_IsAuthorMode, then adjusts menus, colours and
    ''' titles. A common block and a tree-click refresh follow.
    ''' </summary>
    Private Sub AuthorModeToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuthorModeToolStripButton.Click
        If AuthorModeToolStripButton.CheckState = CheckState.Checked Then
            AuthorModeToolStripButton.CheckState = CheckState.Unchecked
            ' Collapsing row 0 of QTableLayoutPanel hides the author toolbar; the author branch
            ' restores it to 31.
            QTableLayoutPanel.RowStyles(0).Height = 0

            ' Called before m_IsAuthorMode is cleared so the save prompt still says "sample text"
            ' for edits made in author mode.
            CheckAndSaveChangesInTern()

            m_IsAuthorMode = False
            EditTemplateToolStripMenuItem.Enabled = True
            EditTemplateToolStripMenuItem.Checked = False
            If (Not m_FindRepGoToForm Is Nothing) AndAlso (Not m_FindRepGoToForm.IsDisposed) Then
                m_FindRepGoToForm.ToolStripSeparator2.Visible = False
                m_FindRepGoToForm.MergeFieldToolStripButton.Visible = False
            End If
            InsSampleTxButton.Enabled = True
            ModifySampleTxButton.Text = "Modify Sample Text"

            ' The Save As Template menu stays visible in user mode only for some editions; the
            ' edition is read from the activation instance when IsNewPiracy is True and from
            ' MyAppInfo otherwise.
            If IsNewPiracy = True Then
                With MDIParentForm.ActivationInst.MyProdInfo
                    If .CurProdEdition = clsActivation.ProductEdition.ConsultantPlus _
                                Or MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
                        SaveAsTemplateAdminToolStripMenuItem.Visible = True
                    Else
                        SaveAsTemplateAdminToolStripMenuItem.Visible = False
                    End If

                End With
            Else
                If (MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor) Or (MyAppInfo.CurProdEdition = ProductEdition.Consultant) Then
                    SaveAsTemplateAdminToolStripMenuItem.Visible = True
                Else
                    SaveAsTemplateAdminToolStripMenuItem.Visible = False
                End If
            End If

            InsertAllToolStripMenuItem.Visible = False
            CustomizeToolStripMenuItem.Visible = False
            ' In user mode the question editor turns AliceBlue only for the MP product type, while
            ' the answer editor and tree always return to white.
            If gbProdType = ProductType.MP Then
                m_QTern.BackColor = System.Drawing.Color.AliceBlue
            End If
            m_MTern.BackColor = System.Drawing.Color.White
            TreeControl1.BackColor = System.Drawing.Color.White
            ' Tree labels can be edited in place only in author mode; the author branch sets
            ' AutoEdit back to True.
            TreeControl1.AutoEdit = False
            m_c1.FullTitle = "Write the Plan"
            TabControlQ.TabPages(0).Title = "Question"
            TabControlA.TabPages(0).Title = "Answer"

        Else
            AuthorModeToolStripButton.CheckState = CheckState.Checked
            QTableLayoutPanel.RowStyles(0).Height = 31

            ' Same ordering as the user-mode branch: pending user edits are offered for saving
            ' while m_IsAuthorMode is still False, so the prompt says "user text".
            CheckAndSaveChangesInTern()

            m_IsAuthorMode = True
            EditTemplateToolStripMenuItem.Enabled = False
            EditTemplateToolStripMenuItem.Checked = False
            If (Not m_FindRepGoToForm Is Nothing) AndAlso (Not m_FindRepGoToForm.IsDisposed) Then
                m_FindRepGoToForm.ToolStripSeparator2.Visible = True
                m_FindRepGoToForm.MergeFieldToolStripButton.Visible = True
            End If
            InsSampleTxButton.Enabled = False

            SaveAsTemplateAdminToolStripMenuItem.Visible = True
            InsertAllToolStripMenuItem.Visible = True
            CustomizeToolStripMenuItem.Visible = True

            ' Author mode always expands the first panel of SplitContainer2, and showing m_c1
            ' below brings back the docked tree pane if it was hidden.
            SplitContainer2.Panel1Collapsed = False
            If gbProdType = ProductType.MP Then
                m_QTern.BackColor = System.Drawing.Color.LightGoldenrodYellow
            End If
            m_MTern.BackColor = System.Drawing.Color.LightGoldenrodYellow
            TreeControl1.BackColor = System.Drawing.Color.LightGoldenrodYellow
            TreeControl1.AutoEdit = True
            m_c1.FullTitle = "Author Mode"
            TabControlQ.TabPages(0).Title = "Sample Question"
            TabControlA.TabPages(0).Title = "Sample Answer"
            m_dockingManager.ShowContent(m_c1)
            ' Entering author mode turns the evaluation flag off through its own handler; that
            ' handler's uncheck branch never calls back here, so the recursion stops after one
            ' step.
            If EvalVerTSButton.CheckState = CheckState.Checked Then
                EvalVerTSButton_Click(sender, e)
            End If
        End If

        ' Runs after either branch. It re-enables file, report and navigation commands on this
        ' form and the MDI parent; EditTemplateToolStripMenuItem is enabled only outside author
        ' mode.
        NewToolStripMenuItem.Enabled = True
        OpenToolStripMenuItem.Enabled = True
        SaveAsToolStripMenuItem.Enabled = True
        SaveAsTemplateAdminToolStripMenuItem.Enabled = True
        ExportImportToolStripMenuItem.Enabled = True
        NewToolStripButton.Enabled = True
        OpenToolStripButton.Enabled = True
        SampleTestToolStripMenuItem.Enabled = True
        EditTemplateToolStripMenuItem.Enabled = Not m_IsAuthorMode
        TreeAutoCollapseToolStripMenuItem.Enabled = True
        ShowHideTreeNodesToolStripMenuItem.Enabled = True
        GenerateReportToolStripMenuItem.Enabled = True
        ViewPreviousReportsToolStripMenuItem.Enabled = True
        PrevRepToolStripButton.Enabled = True
        GenRepToolStripButton.Enabled = True
        MDIParentForm.NavigationToolStripDropDownButton.Enabled = True
        MDIParentForm.ToolStrip1.Enabled = True
        MDIParentForm.WindowsMenu.Enabled = True

        ' Pending edits have already been offered for saving above, so NodeID is cleared before
        ' the tree's click handler runs with the same sender and event arguments.
        m_TreeNodeInfo.NodeID = 0
        TreeControl1_Click(sender, e)

    End Sub

    Private Sub ViewPreviousReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewPreviousReportsToolStripMenuItem.Click, PrevRepToolStripButton.Click
        ' Any open find/replace form is disposed first, so it is not left pointing at an editor
        ' that is about to be replaced.
        If Not m_FindRepGoToForm Is Nothing Then
            If Not m_FindRepGoToForm.IsDisposed Then
                m_FindRepGoToForm.Dispose()
            End If
        End If

        Dim frm As frmPrevReports = New frmPrevReports()
        frm.MDIParent1Form = Me.MdiParent
        Dim DlgRes As DialogResult = frm.ShowDialog
        ' Nothing changes unless the previous-reports dialog returns OK; cancelling leaves the
        ' current editors untouched.
        If DlgRes = Windows.Forms.DialogResult.OK Then
            Dim RepInst As clsReport = New clsReport(False)
            RepInst.ParentForm = Me
            ' A fresh answer editor is created for the report and tagged "Report", the tag
            ' CheckAndSaveChangesInTern looks for to offer an export instead of a save.
            m_MTern = m_TernInst.CreateTern
            m_MTern.Tag = "Report"
            RepInst.ViewPrevReports(frm)
        End If
        frm.Dispose()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click, SelectAllContextMenuItem.Click, QSelectAllContextMenuItem.Click
        ' Tab index 0 holds no text editor, so the command is ignored there; tab index 1 is the
        ' only one acted on.
        If TabControl1.SelectedIndex = 0 Then
            Exit Sub
        End If

        If TabControl1.SelectedIndex = 1 Then
            If QPanel.Controls.Count > 0 Then
                ' The same command goes to whichever editor has focus, followed by Refresh; if
                ' neither has focus, nothing happens.
                If m_QTern.Focused Then
                    m_QTern.TerCommand(625)
                    m_QTern.Refresh()
                End If
            End If
            If APanel.Controls.Count > 0 Then
                If m_MTern.Focused Then
                    m_MTern.TerCommand(625)
                    m_MTern.Refresh()
                End If
            End If
        End If
    End Sub

    Private Sub ParagraphToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParagraphToolStripMenuItem.Click, ParagraphContextMenuItem.Click, QParagraphContextMenuItem.Click
        ' In demo mode the handler only starts Timer2 and returns, before any editor is touched.
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If

        Dim IParaAlign As Integer
        Dim TernTyp As SubSystems.TE.Tern = Nothing
        If TabControl1.SelectedIndex = 1 Then
            If QPanel.Controls.Count > 0 Then
                ' When both checks pass, the answer editor wins because its check runs last; the
                ' current alignment is read from the matching instance, m_TernQInst or m_TernInst.
                If m_QTern.Focused Then
                    IParaAlign = m_TernQInst.ParaAlignment
                    TernTyp = m_QTern
                End If
            End If
            If APanel.Controls.Count > 0 Then
                If m_MTern.Focused Then
                    IParaAlign = m_TernInst.ParaAlignment
                    TernTyp = m_MTern
                End If
            End If
        End If

        If TernTyp IsNot Nothing AndAlso TernTyp.ReadOnlyMode = False Then
            ' An alignment of 0 is left at its default when no editor was picked, so the dialog
            ' opens only when an editor was found and reported a positive alignment.
            If IParaAlign > 0 Then
                Dim frm As frmParagraph = New frmParagraph()
                frm.ParaAlignment = IParaAlign
                ' The dialog is seeded from the form-level spacing fields, and on OK both the
                ' alignment and all four spacing values are applied to the chosen editor.
                frm.SpaceBefore = m_SpaceBefore
                frm.SpaceAfter = m_SpaceAfter
                frm.SpaceBetween = m_SpaceBetween
                frm.LineSpacing = m_LineSpacing
                Dim DlgRes As DialogResult = frm.ShowDialog
                If DlgRes = Windows.Forms.DialogResult.OK Then
                    TernTyp.SetTerParaFmt(frm.ParaAlignment, True, True)
                    TernTyp.TerSetParaSpacing2(frm.SpaceBefore, frm.SpaceAfter, frm.SpaceBetween, frm.LineSpacing, True)
                End If
                frm.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler serves five bullet controls. The sender's Name picks the editor and the set of
    ''' bullet and numbering controls to keep in step; the shared menu item picks by focus, the
    ''' others by pane.
    ''' </summary>
    Private Sub BulletsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BulletsToolStripButton.Click, BulletsToolStripMenuItem.Click, QBulletsToolStripButton.Click, QBulletsContextMenuItem.Click, BulletsContextMenuItem.Click
        Dim BulletsToolStripButtonL As System.Windows.Forms.ToolStripButton = Nothing
        Dim NumberingToolStripButtonL As System.Windows.Forms.ToolStripButton = Nothing
        Dim BulletsContextMenuItemL As System.Windows.Forms.ToolStripMenuItem = Nothing
        Dim NumberingContextMenuItemL As System.Windows.Forms.ToolStripMenuItem = Nothing
        Dim TernTyp As SubSystems.TE.Tern = Nothing


        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If

        ' Senders whose Name matches no case leave TernTyp Nothing, so the handler does nothing
        ' for them.
        Dim tsi As ToolStripItem = DirectCast(sender, ToolStripItem)
        Select Case tsi.Name
            Case "BulletsToolStripMenuItem"
                ' For the shared menu item the pane with focus decides; with neither focused
                ' TernTyp stays Nothing and the click is ignored.
                If QPanel.Controls.Count > 0 Then
                    If m_QTern.Focused Then
                        BulletsToolStripButtonL = QBulletsToolStripButton
                        NumberingToolStripButtonL = QNumberingToolStripButton
                        BulletsContextMenuItemL = QBulletsContextMenuItem
                        NumberingContextMenuItemL = QNumberingContextMenuItem
                        TernTyp = m_QTern
                    End If
                End If
                If APanel.Controls.Count > 0 Then
                    If m_MTern.Focused Then
                        BulletsToolStripButtonL = BulletsToolStripButton
                        NumberingToolStripButtonL = NumberingToolStripButton
                        BulletsContextMenuItemL = BulletsContextMenuItem
                        NumberingContextMenuItemL = NumberingContextMenuItem
                        TernTyp = m_MTern
                    End If
                End If

            Case "QBulletsToolStripButton", "QBulletsContextMenuItem"
                BulletsToolStripButtonL = QBulletsToolStripButton
                NumberingToolStripButtonL = QNumberingToolStripButton
                BulletsContextMenuItemL = QBulletsContextMenuItem
                NumberingContextMenuItemL = QNumberingContextMenuItem
                TernTyp = m_QTern

            Case "BulletsToolStripButton", "BulletsContextMenuItem"
                BulletsToolStripButtonL = BulletsToolStripButton
                NumberingToolStripButtonL = NumberingToolStripButton
                BulletsContextMenuItemL = BulletsContextMenuItem
                NumberingContextMenuItemL = NumberingContextMenuItem
                TernTyp = m_MTern
        End Select

        ' Every case that sets TernTyp also sets all four local controls, so they are safe to use
        ' once TernTyp is known not to be Nothing.
        If TernTyp IsNot Nothing AndAlso TernTyp.ReadOnlyMode = False Then
            ' Bullets and numbering are exclusive: numbering indicators for the chosen pane, plus
            ' the shared menu item, are cleared before bullets are toggled.
            NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
            NumberingToolStripButtonL.CheckState = CheckState.Unchecked
            NumberingContextMenuItemL.CheckState = CheckState.Unchecked
            ' The decision rests on the pane's button state, not on the paragraph under the
            ' cursor. Example: button unchecked, so bullets are turned on and the button, the
            ' shared menu item and the pane's context item are all checked.
            If BulletsToolStripButtonL.CheckState = CheckState.Unchecked Then
                TernTyp.TerSetBulletEx(True, True, 1, 0, 3, True)
                BulletsToolStripMenuItem.CheckState = CheckState.Checked
                BulletsToolStripButtonL.CheckState = CheckState.Checked
                BulletsContextMenuItemL.CheckState = CheckState.Checked
            Else
                TernTyp.TerSetBulletEx(False, True, 1, 0, 3, True)
                BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
                BulletsToolStripButtonL.CheckState = CheckState.Unchecked
                BulletsContextMenuItemL.CheckState = CheckState.Unchecked
            End If
        End If
        tsi = Nothing
        BulletsToolStripButtonL = Nothing
        NumberingToolStripButtonL = Nothing
        BulletsContextMenuItemL = Nothing
        NumberingContextMenuItemL = Nothing
        TernTyp = Nothing
    End Sub

    ''' <summary>
    ''' Mirror of the bullets handler, with the two lists swapped: the sender's Name picks the
    ''' editor and controls, and bullet indicators are cleared before numbering is toggled.
    ''' </summary>
    Private Sub NumberingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumberingToolStripButton.Click, NumberingToolStripMenuItem.Click, QNumberingToolStripButton.Click, QNumberingContextMenuItem.Click, NumberingContextMenuItem.Click
        Dim NumberingToolStripButtonL As System.Windows.Forms.ToolStripButton = Nothing
        Dim BulletsToolStripButtonL As System.Windows.Forms.ToolStripButton = Nothing
        Dim NumberingContextMenuItemL As System.Windows.Forms.ToolStripMenuItem = Nothing
        Dim BulletsContextMenuItemL As System.Windows.Forms.ToolStripMenuItem = Nothing
        Dim TernTyp As SubSystems.TE.Tern = Nothing

        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If

        Dim tsi As ToolStripItem = DirectCast(sender, ToolStripItem)
        Select Case tsi.Name
            ' For the shared menu item the editor with focus decides, and the answer pane is
            ' checked last so it wins; with neither focused the click is ignored.
            Case "NumberingToolStripMenuItem"
                If QPanel.Controls.Count > 0 Then
                    If m_QTern.Focused Then
                        NumberingToolStripButtonL = QNumberingToolStripButton
                        BulletsToolStripButtonL = QBulletsToolStripButton
                        NumberingContextMenuItemL = QNumberingContextMenuItem
                        BulletsContextMenuItemL = QBulletsContextMenuItem
                        TernTyp = m_QTern
                    End If
                End If
                If APanel.Controls.Count > 0 Then
                    If m_MTern.Focused Then
                        NumberingToolStripButtonL = NumberingToolStripButton
                        BulletsToolStripButtonL = BulletsToolStripButton
                        NumberingContextMenuItemL = NumberingContextMenuItem
                        BulletsContextMenuItemL = BulletsContextMenuItem
                        TernTyp = m_MTern
                    End If
                End If

            Case "QNumberingToolStripButton", "QNumberingContextMenuItem"
                NumberingToolStripButtonL = QNumberingToolStripButton
                BulletsToolStripButtonL = QBulletsToolStripButton
                NumberingContextMenuItemL = QNumberingContextMenuItem
                BulletsContextMenuItemL = QBulletsContextMenuItem
                TernTyp = m_QTern

            Case "NumberingToolStripButton", "NumberingContextMenuItem"
                NumberingToolStripButtonL = NumberingToolStripButton
                BulletsToolStripButtonL = BulletsToolStripButton
                NumberingContextMenuItemL = NumberingContextMenuItem
                BulletsContextMenuItemL = BulletsContextMenuItem
                TernTyp = m_MTern
        End Select


        ' Bullet indicators for the chosen pane and the shared bullets menu item are unchecked
        ' first, so only one of the two list styles shows as active.
        If TernTyp IsNot Nothing AndAlso TernTyp.ReadOnlyMode = False Then
            BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
            BulletsToolStripButtonL.CheckState = CheckState.Unchecked
            BulletsContextMenuItemL.CheckState = CheckState.Unchecked
            ' The same TerSetBulletEx call as the bullets handler, but with the second and fifth
            ' arguments False and 0; the button's current state decides whether numbering is
            ' turned on or off.
            If NumberingToolStripButtonL.CheckState = CheckState.Unchecked Then
                TernTyp.TerSetBulletEx(True, False, 1, 0, 0, True)
                NumberingToolStripMenuItem.CheckState = CheckState.Checked
                NumberingToolStripButtonL.CheckState = CheckState.Checked
                NumberingContextMenuItemL.CheckState = CheckState.Checked
            Else
                TernTyp.TerSetBulletEx(False, False, 1, 0, 0, True)
                NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
                NumberingToolStripButtonL.CheckState = CheckState.Unchecked
                NumberingContextMenuItemL.CheckState = CheckState.Unchecked
            End If
        End If
        tsi = Nothing
        NumberingToolStripButtonL = Nothing
        BulletsToolStripButtonL = Nothing
        NumberingContextMenuItemL = Nothing
        BulletsContextMenuItemL = Nothing
        TernTyp = Nothing
    End Sub

    Private Sub PageBreakToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageBreakToolStripMenuItem.Click
        Dim TernTyp As SubSystems.TE.Tern = Nothing
        ' The demo check comes before the tab check, so in demo mode Timer2 starts even when no
        ' editor tab is shown.
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If

        If TabControl1.SelectedIndex <> 1 Then
            Exit Sub
        End If

        ' Focus decides the target; with both panes filled, the answer editor is checked last and
        ' takes priority.
        If QPanel.Controls.Count > 0 Then
            If m_QTern.Focused Then
                TernTyp = m_QTern
            End If
        End If
        If APanel.Controls.Count > 0 Then
            If m_MTern.Focused Then
                TernTyp = m_MTern
            End If
        End If

        If TernTyp IsNot Nothing AndAlso TernTyp.ReadOnlyMode = False Then
            ' The document is repaginated right after the break is inserted, so the page layout
            ' takes in the new break.
            TernTyp.TerPageBreak(True)
            TernTyp.TerRepaginate(True)
        End If

        TernTyp = Nothing
    End Sub

    Private Sub FileToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem1.Click
        Dim TernTyp As SubSystems.TE.Tern = Nothing
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If

        ' Early exits inside the Try skip the catch; only errors from the dialog or the insert
        ' reach the message box.
        Try
            If TabControl1.SelectedIndex <> 1 Then
                Exit Sub
            End If
            If QPanel.Controls.Count > 0 Then
                If m_QTern.Focused Then
                    TernTyp = m_QTern
                End If
            End If

            If APanel.Controls.Count > 0 Then
                If m_MTern.Focused Then
                    TernTyp = m_MTern
                End If
            End If

            If TernTyp IsNot Nothing AndAlso TernTyp.ReadOnlyMode = False Then
                OpenFileDialog1.Title = "Select File To Insert"
                ' The starting folder comes from the last inserted file, then the loaded file's
                ' folder, then My Documents. Example: after inserting a file from one folder, the
                ' next insert opens in that folder again.
                If Not String.IsNullOrEmpty(m_InsFileFilePath) Then
                    OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(m_InsFileFilePath)
                ElseIf Not String.IsNullOrEmpty(m_IMDFileInst.IMDFilePath) Then
                    OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(m_IMDFileInst.IMDFilePath)
                Else
                    OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
                OpenFileDialog1.Filter = "Rich Text Format (*.rtf)|*.rtf|Text Format (*.txt)|*.txt"
                OpenFileDialog1.FilterIndex = 1
                ' The file name is cleared so the previous choice is not preselected.
                OpenFileDialog1.FileName = ""

                If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    m_InsFileFilePath = OpenFileDialog1.FileName
                    ' The extension is upper-cased before comparing, so "notes.Rtf" is inserted as
                    ' rich text; any other extension, including .txt, is read as plain text and
                    ' inserted.
                    If UCase(Path.GetExtension(m_InsFileFilePath)) = ".RTF" Then
                        TernTyp.TerInsertRtfFile(m_InsFileFilePath, -1, -1, True)
                    Else
                        TernTyp.InsertTerText(clsRTF.ReadFromFile(m_InsFileFilePath), True)
                    End If
                    ' Repagination runs for both the rich-text and the plain-text path.
                    TernTyp.TerRepaginate(True)
                End If
            End If

        Catch EX As Exception
            MessageBox.Show(EX.Message, "Error in FileToolStripMenuItem1_Click", MessageBoxButtons.OK, _
                                                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        TernTyp = Nothing
    End Sub

    Private Sub PictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureToolStripMenuItem.Click
        Dim TernTyp As SubSystems.TE.Tern = Nothing
        Try
            ' Unlike the file-insert handler, the demo check sits inside the Try here; the result
            ' is the same, Timer2 starts and nothing is inserted.
            If IsDemoVersion = True Then
                Timer2.Enabled = True
                Exit Sub
            End If

            If TabControl1.SelectedIndex <> 1 Then
                Exit Sub
            End If

            If QPanel.Controls.Count > 0 Then
                If m_QTern.Focused Then
                    TernTyp = m_QTern
                End If
            End If

            If APanel.Controls.Count > 0 Then
                If m_MTern.Focused Then
                    TernTyp = m_MTern
                End If
            End If

            If TernTyp IsNot Nothing AndAlso TernTyp.ReadOnlyMode = False Then
                OpenFileDialog1.Title = "Select Picture To Insert"
                ' Uses its own remembered path, m_InsPicFilePath, so picture and file inserts each
                ' open in the folder last used for that kind of insert.
                If Not String.IsNullOrEmpty(m_InsPicFilePath) Then
                    OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(m_InsPicFilePath)
                ElseIf Not String.IsNullOrEmpty(m_IMDFileInst.IMDFilePath) Then
                    OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(m_IMDFileInst.IMDFilePath)
                Else
                    OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
                OpenFileDialog1.Filter = "Bitmap Files (*.BMP)|*.BMP|Windows Meta Files (*.WMF)|*.WMF|JPEG Files (*.JPG;*.JPEG)|*.JPG;*.JPEG|PNG Files (*.PNG)|*.PNG|" & _
                    "GIF Files (*.GIF)|*.GIF|Enhanced Meta Files (*.EMF)|*.EMF|Windows Icon Files (*.ICO)|*.ICO|Tag Image Format Files (*.TIF)|*.TIF"
                ' FilterIndex is one-based, so the dialog opens on the first filter entry, bitmap
                ' files.
                OpenFileDialog1.FilterIndex = 1
                OpenFileDialog1.FileName = ""

                If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The chosen path is remembered before the insert, so a failed insert still
                    ' sets the next dialog's starting folder; the error is then shown by the catch
                    ' below.
                    m_InsPicFilePath = OpenFileDialog1.FileName
                    TernTyp.TerInsertPictureFile(m_InsPicFilePath, True, 0, True)
                End If
            End If

        Catch EX As Exception
            MessageBox.Show(EX.Message, "Error in PictureToolStripMenuItem_Click", MessageBoxButtons.OK, _
                                                                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        TernTyp = Nothing
    End Sub

    Private Sub DrawingObjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawingObjectToolStripMenuItem.Click
        Dim TernTyp As SubSystems.TE.Tern = Nothing
        ' No Try block wraps this handler, so an error thrown by the drawing dialog or by
        ' TerInsertDrawObject is not caught here.
        If IsDemoVersion = True Then
            Timer2.Enabled = True
            Exit Sub
        End If

        If TabControl1.SelectedIndex <> 1 Then
            Exit Sub
        End If

        If QPanel.Controls.Count > 0 Then
            If m_QTern.Focused Then
                TernTyp = m_QTern
            End If
        End If

        If APanel.Controls.Count > 0 Then
            If m_MTern.Focused Then
                TernTyp = m_MTern
            End If
        End If

        ' The drawing dialog opens only for an editable, focused editor; on OK the chosen object
        ' type is passed on and the other four arguments are fixed at -1.
        If TernTyp IsNot Nothing AndAlso TernTyp.ReadOnlyMode = False Then
            Dim frm As frmDrawingObject = New frmDrawingObject()
            Dim DlgRes As DialogResult = frm.ShowDialog
            If DlgRes = Windows.Forms.DialogResult.OK Then
                TernTyp.TerInsertDrawObject(frm.TypeOfObject, -1, -1, -1, -1)
            End If
            frm.Dispose()
        End If

        TernTyp = Nothing
    End Sub

End Class
