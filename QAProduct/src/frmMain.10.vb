Option Explicit On

Imports System.Data.OleDb
Imports BRADANOR_Product_Activation
Imports SubSystems.TE
Imports Microsoft.Office.Interop
Imports Crownwood.DotNetMagic.Controls



Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer2.Enabled = True
            Return
        End If
        If TabControl1.SelectedIndex = 0 Then
            WorkbookView1.PrintPreview()
        ElseIf TabControl1.SelectedIndex = 1 Then
            If APanel.Controls.Count > 0 Then
                m_MTern.TerCommand(717)
            End If
        End If
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click, PrintToolStripButton.Click
        If IsDemoVersion Then
            Timer2.Enabled = True
            Return
        End If

        If TabControl1.SelectedIndex = 0 Then
            WorkbookView1.Print(True)
        ElseIf TabControl1.SelectedIndex = 1 Then
            If APanel.Controls.Count > 0 Then
                m_MTern.TerCommand(643)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Before the export dialog opens, unsaved edits of the selected node are offered for saving,
    ''' so they can be written to the file before the dialog runs. Choosing No only skips the save;
    ''' the dialog opens either way.
    ''' </summary>
    Private Sub ExportSheetsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportSheetsToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer2.Enabled = True
            Return
        End If
        Dim frmTmp As frmExportSheets
        Dim frmTmp2 As Microsoft.Win32.RegistryKey
        Dim frmTmp3 As Microsoft.Win32.RegistryKey
        Dim rtf As clsRTF
        Try
            ' ReloadCurrentNode sets NodeID to 0 while reloading, and with 0 no save prompt is
            ' shown. The node type is compared after ToUpper, so "ws" and "WS" both match.
            If m_TreeNodeInfo.NodeID <> 0 Then
                If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                    ' Answering No leaves m_IsWorkbookModified True, so the same question comes
                    ' back the next time one of these handlers runs. Only a save clears the flag.
                    If m_IsWorkbookModified = True Then
                        Dim Res As DialogResult = MessageBox.Show("Would you like to save the changes in Spread Sheets?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If Res = Windows.Forms.DialogResult.Yes Then
                            m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                            If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                        End If
                    End If
                ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                    ' A rich-text prompt needs three things: an editor in APanel, that editor
                    ' tagged "RTF", and a change reported by either m_MTern or m_QTern. VB's Or
                    ' does not short-circuit, so TerIsModified is called on both editors every
                    ' time.
                    If APanel.Controls.Count > 0 Then
                        If m_MTern.Tag = "RTF" Then
                            If m_MTern.TerIsModified() = True Or m_QTern.TerIsModified() = True Then
                                Dim Res As DialogResult = MessageBox.Show("Would you like to save the changes?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                If Res = Windows.Forms.DialogResult.Yes Then
                                    m_TempTern.Data = String.Empty
                                    rtf = New clsRTF(m_IMDFileInst)
                                    rtf.ParentForm = Me
                                    rtf.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' InitTabPageIndex 0 selects the dialog's first tab. ShowDialog blocks until the
            ' dialog closes, and m_TempTern.Data is emptied again just before it opens.
            frmTmp = New frmExportSheets
            m_TempTern.Data = String.Empty
            frmTmp.pMainForm = Me
            frmTmp.InitTabPageIndex = 0
            frmTmp.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExportSheetsToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        frmTmp = Nothing
        frmTmp2 = Nothing
        frmTmp3 = Nothing
    End Sub

    ''' <summary>
    ''' Uses the same save prompts as the export handler. The import dialog is also handed
    ''' WorkbookView1 and this form.
    ''' </summary>
    Private Sub ImportSheetsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportSheetsToolStripMenuItem.Click
        If IsDemoVersion Then
            Timer2.Enabled = True
            Return
        End If
        Dim frmTmp As frmImportSheets
        Dim frmTmp2 As Microsoft.Win32.RegistryKey
        Dim frmTmp3 As Microsoft.Win32.RegistryKey
        Dim rtf As clsRTF
        Try
            If m_TreeNodeInfo.NodeID <> 0 Then
                If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                    If m_IsWorkbookModified = True Then
                        Dim Res As DialogResult = MessageBox.Show("Would you like to save the changes in Spread Sheets before manual generation?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If Res = Windows.Forms.DialogResult.Yes Then
                            m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                            If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                        End If
                    End If
                ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                    If APanel.Controls.Count > 0 Then
                        If m_MTern.Tag = "RTF" Then
                            If m_MTern.TerIsModified() = True Or m_QTern.TerIsModified() = True Then
                                Dim Res As DialogResult = MessageBox.Show("Would you like to save the changes?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                If Res = Windows.Forms.DialogResult.Yes Then
                                    m_TempTern.Data = String.Empty
                                    rtf = New clsRTF(m_IMDFileInst)
                                    rtf.ParentForm = Me
                                    rtf.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            frmTmp = New frmImportSheets
            frmTmp.WorkbookView1 = WorkbookView1
            frmTmp.pForm = Me
            frmTmp.InitTabPageIndex = 0
            frmTmp.ShowDialog()
            ' Runs only when ShowDialog returned without an exception, whether or not anything was
            ' imported. The selected node is reloaded so the panels show the data as it now
            ' stands.
            Me.ReloadCurrentNode()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ImportSheetsToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        frmTmp = Nothing
        frmTmp2 = Nothing
        frmTmp3 = Nothing
    End Sub

    ''' <summary>
    ''' Reloads the selected tree node from scratch. APanel is emptied, which removes the current
    ''' editor, and NodeID is zeroed before TreeControl1_Click is called directly with empty event
    ''' arguments. TmpPanel is made visible for the reload and hidden again afterwards.
    ''' </summary>
    Private Sub ReloadCurrentNode()
        TmpPanel.Visible = True
        APanel.Controls.Clear()
        m_TreeNodeInfo.NodeID = 0
        TreeControl1_Click(Me, EventArgs.Empty)
        TmpPanel.Visible = False
    End Sub

    ''' <summary>
    ''' Opens a master report template file for editing in the main editor pane. It first offers to
    ''' save pending edits exactly as the sheet handlers do. It then builds a clsReport and a clsRTF
    ''' tied to this form and passes the file name and IsFromImportMaster to LoadReportTemplates.
    ''' There is no Try here, so exceptions reach the caller.
    ''' </summary>
    Private Sub ShowEditMRTFDialog(ByVal MRTFFileName As String, ByVal IsFromImportMaster As Boolean)
        Dim frmTmp As clsReport
        Dim rtf As clsRTF
        If IsDemoVersion Then
            Timer2.Enabled = True
            Return
        End If
        If m_TreeNodeInfo.NodeID <> 0 Then
            If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                If m_IsWorkbookModified = True Then
                    Dim Res As DialogResult = MessageBox.Show("Would you like to save the changes in Spread Sheets before manual generation?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If Res = Windows.Forms.DialogResult.Yes Then
                        m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                        If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                    End If
                End If
            ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                If APanel.Controls.Count > 0 Then
                    If m_MTern.Tag = "RTF" Then
                        If m_MTern.TerIsModified() = True Or m_QTern.TerIsModified() = True Then
                            Dim Res As DialogResult = MessageBox.Show("Would you like to save the changes?", MDIParentForm.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            If Res = Windows.Forms.DialogResult.Yes Then
                                m_TempTern.Data = String.Empty
                                rtf = New clsRTF(m_IMDFileInst)
                                rtf.ParentForm = Me
                                rtf.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        frmTmp = New clsReport(False)
        frmTmp.ParentForm = Me
        rtf = New clsRTF(m_IMDFileInst)
        rtf.ParentForm = Me

        ' An editor is created only when APanel is empty. If one is already in the panel, m_MTern
        ' is reused as it is and no second label is added.
        If APanel.Controls.Count = 0 Then
            m_MTern = m_TernInst.CreateTern()
            APanel.Controls.Add(m_MTern)

            ' The yellow background is applied when author mode is on or the template-editing item
            ' is checked. Otherwise the editor keeps the colour CreateTern gave it.
            If m_IsAuthorMode = True Or EditTemplateToolStripMenuItem.Checked Then
                m_MTern.BackColor = Color.LightGoldenrodYellow
            End If
            ' The label is auto-sized, centred, bordered and added to APanel after the editor in a
            ' hidden state, and is kept in m_ProgLabel.
            m_ProgLabel = New Label
            m_ProgLabel.AutoSize = True
            m_ProgLabel.BorderStyle = BorderStyle.FixedSingle
            m_ProgLabel.TextAlign = ContentAlignment.MiddleCenter
            m_ProgLabel.Text = "Loading Sample Text..."
            APanel.Controls.Add(m_ProgLabel)
            m_ProgLabel.Visible = False
        End If

        ' This runs for both new and reused editors, and IsFromImportMaster is passed through
        ' unchanged.
        frmTmp.LoadReportTemplates(rtf, MRTFFileName, IsFromImportMaster)

        frmTmp = Nothing
        rtf = Nothing
    End Sub

    ''' <summary>
    ''' In the demo version the rich-text box cannot keep focus: focus is pushed back to the
    ''' workbook view and Timer2 is enabled. Outside the demo this handler does nothing.
    ''' </summary>
    Private Sub RichTextBox1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.GotFocus
        If IsDemoVersion Then
            WorkbookView1.Focus()
            Timer2.Enabled = True
            Return
        End If
    End Sub

    ''' <summary>
    ''' Copies RichTextBox1's text into the workbook's active cell. GetLock is taken before the Try
    ''' and ReleaseLock sits in Finally, so every path releases the lock once, including the demo
    ''' early Return and any exception.
    ''' </summary>
    Private Sub AcceptTextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcceptTextButton.Click
        WorkbookView1.GetLock()
        Try
            If IsDemoVersion Then
                Return
            End If
            ' A locked cell is written only while m_IsWorkSheetProtected is False, and an unlocked
            ' cell is always written. Example: a locked cell on a protected sheet gets no change
            ' and no message.
            If WorkbookView1.ActiveCell.Locked = True Then
                If m_IsWorkSheetProtected = False Then
                    WorkbookView1.ActiveCell.Value = RichTextBox1.Text
                End If
            Else
                WorkbookView1.ActiveCell.Value = RichTextBox1.Text
            End If
        Catch ex As Exception
            ' On failure the text box is cleared before the error is shown, so the rejected text
            ' is not left in it.
            RichTextBox1.Text = String.Empty
            MessageBox.Show(ex.Message, "Error in AcceptTextButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Module1.LaunchHelpPDF()
    End Sub

    ''' <summary>
    ''' Inserts sample text into the selected node's content. Only rich-text nodes are handled; any
    ''' other node type, or a NodeID of 0, does nothing.
    ''' </summary>
    Private Sub InsSampleTxButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsSampleTxButton.Click
        Try
            If m_TreeNodeInfo.NodeID <> 0 Then
                If m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                    ' Module1.excelVersion must not be 0 (no Excel). Without an installed Excel the
                    ' user is told so, and the handler leaves before anything changes.
                    If Module1.excelVersion = 0 Then
                        MessageBox.Show("There is no Microsoft Excel application installed on the computer." + vbCrLf + "Please, install Microsoft Excel 2000 or later first in order to use this feature.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    m_TempTern.Data = String.Empty
                    Dim rtf As New clsRTF(m_IMDFileInst)
                    rtf.ParentForm = Me
                    rtf.InsertSampleText(m_TreeNodeInfo.NodeID)
                    ' The style combo box is rebuilt after the insert, from m_TernInst.
                    m_TernInst.PopulateStyleComboBox()
                    rtf = Nothing
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InsSampleTxButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub TreeControl1_ClientDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeControl1.ClientDragDrop

    End Sub

    ''' <summary>
    ''' Decides which tree context-menu entries appear, or cancels the menu. The edition comes from
    ''' the activation instance's product info when IsNewPiracy is set, and from MyAppInfo
    ''' otherwise. Only the ConsultantAuthor edition counts.
    ''' </summary>
    Private Sub TreeControl1_ShowContextMenuNode(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.CancelNodeEventArgs) Handles TreeControl1.ShowContextMenuNode
        Dim ConsultantAuthorEdition As Boolean = False
        Dim prodInfo As clsActivation.ProdInfo
        If IsNewPiracy Then
            prodInfo = MDIParentForm.ActivationInst.MyProdInfo
            If prodInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Then
                ConsultantAuthorEdition = True
            End If
        Else
            If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                ConsultantAuthorEdition = True
            End If
        End If
        ' Author mode always allows the menu. Group nodes offer only New Question. Any other node
        ' offers Up and Down, and rich-text nodes also offer Delete with its separator. Example: a
        ' "WS" node shows Up and Down but not Delete.
        If m_IsAuthorMode = True Then
            Dim NodeInfo As clsTreeView.TNodeInfo = CType(tc.SelectedNode.Tag, clsTreeView.TNodeInfo)
            If NodeInfo.NodeType.ToUpper = "GROUP" Then
                NewQuestionToolStripMenuItem.Visible = True
                UpToolStripMenuItem.Visible = False
                DownToolStripMenuItem.Visible = False
                ToolStripSeparator17.Visible = False
                DeleteQuestionToolStripMenuItem.Visible = False
            Else
                NewQuestionToolStripMenuItem.Visible = False
                UpToolStripMenuItem.Visible = True
                DownToolStripMenuItem.Visible = True
                If NodeInfo.NodeType.ToUpper = "RTF" Then
                    ToolStripSeparator17.Visible = True
                    DeleteQuestionToolStripMenuItem.Visible = True
                Else
                    ToolStripSeparator17.Visible = False
                    DeleteQuestionToolStripMenuItem.Visible = False
                End If
            End If
        ElseIf ConsultantAuthorEdition Then
            If Me.EditTemplateToolStripMenuItem.Checked Then
                Dim NodeInfo As clsTreeView.TNodeInfo = CType(tc.SelectedNode.Tag, clsTreeView.TNodeInfo)
                If NodeInfo.NodeType.ToUpper = "GROUP" Then
                    NewQuestionToolStripMenuItem.Visible = True
                    UpToolStripMenuItem.Visible = False
                    DownToolStripMenuItem.Visible = False
                    ToolStripSeparator17.Visible = False
                    DeleteQuestionToolStripMenuItem.Visible = False
                Else
                    NewQuestionToolStripMenuItem.Visible = False
                    UpToolStripMenuItem.Visible = True
                    DownToolStripMenuItem.Visible = True
                    If NodeInfo.NodeType.ToUpper = "RTF" Then
                        ToolStripSeparator17.Visible = True
                        DeleteQuestionToolStripMenuItem.Visible = True
                    Else
                        ToolStripSeparator17.Visible = False
                        DeleteQuestionToolStripMenuItem.Visible = False
                    End If
                End If
            Else
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a new rich-text question under the selected tree node. CreateRTFNewNode receives the
    ''' parent's NodeID with NewNodeCaption and NewNodeCreateID. Both are read afterwards to build
    ''' the tree entry, so that call must fill them in.
    ''' </summary>
    Private Sub NewQuestionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewQuestionToolStripMenuItem.Click
        Dim NodeInfo As clsTreeView.TNodeInfo
        Dim aNode As Node
        Dim NewNodeCreateID As Integer
        Dim NewNodeCaption As String = String.Empty
        Dim NewNodeInfo As clsTreeView.TNodeInfo
        Dim rtf As clsRTF
        If Not TreeControl1.SelectedNode Is Nothing Then
            NodeInfo = CType(TreeControl1.SelectedNode.Tag, clsTreeView.TNodeInfo)

            rtf = New clsRTF(m_IMDFileInst)
            m_IMDFileInst.TreeViewInst.CreateRTFNewNode(rtf, NodeInfo.NodeID, NewNodeCaption, NewNodeCreateID)

            ' Profile synchronisation runs only when a profile is selected, meaning SelProfileID
            ' is above 0. It uses the new ID and its parent's ID.
            If m_IMDFileInst.SelProfileID > 0 Then
                m_IMDFileInst.TreeViewInst.GetProfilesSynchronizedWithRTFNewNode(NewNodeCreateID, NodeInfo.NodeID)
            End If

            ' The tree entry gets type "RTF", so the context menu offers Delete for it. It uses
            ' image 6 of imageList and is appended as the last child of the selected node, without
            ' being selected or expanded.
            NewNodeInfo.NodeID = NewNodeCreateID
            NewNodeInfo.NodeType = "RTF"
            aNode = New Node(NewNodeCaption)
            aNode.Image = imageList.Images.Item(6)
            aNode.Tag = NewNodeInfo
            TreeControl1.SelectedNode.Nodes.Add(aNode)
        End If
        aNode = Nothing
        rtf = Nothing
        NodeInfo = Nothing
        NewNodeInfo = Nothing
    End Sub

    ''' <summary>
    ''' Moving is handed to TreeViewInst with the selected node and the image list. Nothing happens
    ''' when no node is selected.
    ''' </summary>
    Private Sub UpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpToolStripMenuItem.Click
        If Not TreeControl1.SelectedNode Is Nothing Then
            m_IMDFileInst.TreeViewInst.MoveUpTrNode(TreeControl1.SelectedNode, imageList)
        End If
    End Sub

    Private Sub DownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownToolStripMenuItem.Click
        If Not TreeControl1.SelectedNode Is Nothing Then
            m_IMDFileInst.TreeViewInst.MoveDownTrNode(TreeControl1.SelectedNode, imageList)
        End If
    End Sub

    ''' <summary>
    ''' Shared by Find and Replace. If automated sample text is on, it is switched off first by
    ''' calling its toggle handler, which also writes sOption = 0 to the database.
    ''' </summary>
    Private Sub FindToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripMenuItem.Click, ReplaceToolStripMenuItem.Click
        Dim CurPos As Integer = -1
        Dim StartPos As Integer
        If AutomateToolStripMenuItem.CheckState = CheckState.Checked Then
            Me.AutomateToolStripMenuItem_Click(sender, e)
        End If
        ' One find window is kept in m_FindRepGoToForm and reused. A new one is made only if none
        ' exists yet or the old one has been disposed.
        If m_FindRepGoToForm Is Nothing Then
            m_FindRepGoToForm = New frmFindRepGoTo
        ElseIf m_FindRepGoToForm.IsDisposed Then
            m_FindRepGoToForm = New frmFindRepGoTo
        End If
        m_FindRepGoToForm.MainForm = Me
        m_MTern.GetTerCursorPos(StartPos, CurPos)
        m_FindRepGoToForm.StartPos = 0
        ' The trimmed selection of m_MTern becomes the keyword. The search and replace keyword
        ' arrays are this form's fields handed to the window, so they carry over between openings.
        m_FindRepGoToForm.Keyword = Trim(m_MTern.TerGetTextSel)
        m_FindRepGoToForm.ArrSrchKeyword = m_ArrSrchKeyword
        m_FindRepGoToForm.ArrRepKeyword = m_ArrRepKeyword
        ' The sender's Name picks the opening tab, so sender must be a ToolStripItem. Any name
        ' other than the two handled ones leaves InitTabPageTitle unchanged.
        Dim MenuClick As System.Windows.Forms.ToolStripItem = CType(sender, System.Windows.Forms.ToolStripItem)
        If MenuClick.Name = "FindToolStripMenuItem" Then
            m_FindRepGoToForm.InitTabPageTitle = "Find"
        ElseIf MenuClick.Name = "ReplaceToolStripMenuItem" Then
            m_FindRepGoToForm.InitTabPageTitle = "Replace"
        End If
        Dim AppSubClass As MDIParent1 = CType(Me.MdiParent, MDIParent1)
        m_FindRepGoToForm.Tern1 = m_MTern
        ' With no saved location, the window is placed flush with the parent's right edge, 24
        ' pixels below its top. Example: a parent at X 100 with width 1000 and a window width of
        ' 300 gives X = 100 + (1000 - 300) = 800.
        If FindRepGoToFormLoc = Nothing Then
            m_FindRepGoToForm.Location = New Point(AppSubClass.Location.X + (AppSubClass.Width - m_FindRepGoToForm.Width), AppSubClass.Location.Y + 24)
        Else
            m_FindRepGoToForm.Location = FindRepGoToFormLoc
        End If
        ' Show is modeless, so the main form stays usable while the window is open.
        m_FindRepGoToForm.Show()
        m_FindRepGoToForm.Focus()
    End Sub

    ''' <summary>
    ''' Opens the header and footer wizard on its first tab and tells it which merge mode is active,
    ''' as a string. If neither merge item is checked the wizard is not shown; the two toggle
    ''' handlers keep exactly one of them checked.
    ''' </summary>
    Private Sub HeaderFooterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderFooterToolStripMenuItem.Click
        Dim frmTmp As frmReportGenWizard2 = New frmReportGenWizard2(m_IMDFileInst)
        frmTmp.pForm = Me
        frmTmp.InitTabPageIndex = 0
        If UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
            frmTmp.MergeOption = "MasterRTF"
            frmTmp.ShowDialog()
        ElseIf OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
            frmTmp.MergeOption = "OnTheFly"
            frmTmp.ShowDialog()
        End If
        frmTmp = Nothing
    End Sub

    Private Sub ReportTitlePageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportTitlePageToolStripMenuItem.Click
        ' The title page is edited only if a MasterRTFContent row with FileName 'Title.rtf'
        ' exists. The sample-text buttons are hidden first, and the file is opened with
        ' IsFromImportMaster False.
        Dim dTable As DataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent WHERE FileName = 'Title.rtf'")
        If dTable.Rows.Count > 0 Then
            InsSampleTxButton.Visible = False
            ModifySampleTxButton.Visible = False
            ShowEditMRTFDialog("Title.rtf", False)
        Else
            ' Without that row the user is told so, and the template administration handler is
            ' then run directly.
            MessageBox.Show("No Title.rtf exists." + vbCrLf + "Please, add it first before editing.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Me.MasterReportTemplatertfAdminToolStripMenuItem_Click(Me, EventArgs.Empty)
        End If
        dTable = Nothing
    End Sub

    ''' <summary>
    ''' Starts a spell check in whichever editor on tab 1 has focus. Each editor is tested only when
    ''' its panel holds a control. Read-only editors, other tabs or no focused editor mean nothing
    ''' happens.
    ''' </summary>
    Private Sub SpellCheckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim TmpTern As Tern = Nothing
        Try
            If IsDemoVersion Then
                Timer2.Enabled = True
                Return
            End If
            If TabControl1.SelectedIndex = 1 Then
                If Me.QPanel.Controls.Count > 0 Then
                    If m_QTern.Focused() Then
                        TmpTern = m_QTern
                    End If
                End If
                If APanel.Controls.Count > 0 Then
                    If m_MTern.Focused() Then
                        TmpTern = m_MTern
                    End If
                End If
            End If

            If Not TmpTern Is Nothing Then
                If TmpTern.ReadOnlyMode = False Then
                    ' m_st is handed to the editor through TerInitSpellTime before the command is
                    ' sent.
                    TmpTern.TerInitSpellTime(m_st)
                    TmpTern.TerCommand(741)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SpellCheckToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        TmpTern = Nothing
    End Sub

    ''' <summary>
    ''' Toggles the merge mode from the On-the-fly item. The state read is the one before the click:
    ''' a checked item switches to master-RTF mode and an unchecked one to on-the-fly. Either way,
    ''' exactly one of the two items ends up checked.
    ''' </summary>
    Private Sub OnTheFlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnTheFlyToolStripMenuItem.Click
        Dim mo As MergeOption
        If OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
            mo = MergeOption.UsingMasterRTF
            OnTheFlyToolStripMenuItem.CheckState = CheckState.Unchecked
            UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked
        Else
            mo = MergeOption.OntheFly
            OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked
            UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Unchecked
        End If
        ' The choice is stored as the MergeOption enum's integer value in pOption. The UPDATE has
        ' no WHERE clause, so every row of the MergeOption table gets it.
        m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE MergeOption SET pOption = " & CInt(mo))
        ' The report-content button and menu item are shown only in master-RTF mode.
        If UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
            ReportContentToolStripButton.Visible = True
            ReportContentToolStripMenuItem.Visible = True
        ElseIf OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
            ReportContentToolStripButton.Visible = False
            ReportContentToolStripMenuItem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the On-the-fly handler, driven from the other item: a checked item switches to
    ''' on-the-fly and an unchecked one to master RTF. The database update and visibility rules are
    ''' the same.
    ''' </summary>
    Private Sub UsingMasterRTFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsingMasterRTFToolStripMenuItem.Click
        Dim mo As MergeOption
        If UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
            mo = MergeOption.OntheFly
            UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Unchecked
            OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked
        Else
            mo = MergeOption.UsingMasterRTF
            UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked
            OnTheFlyToolStripMenuItem.CheckState = CheckState.Unchecked
        End If

        m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE MergeOption SET pOption = " & CInt(mo))
        If UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
            ReportContentToolStripButton.Visible = True
            ReportContentToolStripMenuItem.Visible = True
        ElseIf OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
            ReportContentToolStripButton.Visible = False
            ReportContentToolStripMenuItem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the all-sample-text dialog in insert mode, then reloads the selected node. The reload
    ''' happens however the dialog was closed.
    ''' </summary>
    Private Sub InsertAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertAllToolStripMenuItem.Click
        Dim frmTmp As frmAllSampleText
        frmTmp = New frmAllSampleText
        frmTmp.pMainForm = Me
        frmTmp.OpType = frmAllSampleText.OperationType.InsertAll
        frmTmp.ShowDialog()
        ReloadCurrentNode()
    End Sub

    Private Sub RemoveAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAllToolStripMenuItem.Click
        ' Automation is switched off before removal, and that toggle also stores sOption = 0.
        If AutomateToolStripMenuItem.CheckState = CheckState.Checked Then
            Me.AutomateToolStripMenuItem_Click(sender, e)
        End If
        Dim frmTmp As frmAllSampleText
        frmTmp = New frmAllSampleText
        frmTmp.pMainForm = Me
        frmTmp.OpType = frmAllSampleText.OperationType.RemoveAll
        frmTmp.ShowDialog()
        ReloadCurrentNode()
    End Sub

    ''' <summary>
    ''' Toggles automated sample text, keeping the menu item and the toolbar button in the same
    ''' state. It stores 1 or 0 in sOption on every row of AllSampleText. Find, Replace and Remove
    ''' All call it only while it is checked, so from there it always switches off.
    ''' </summary>
    Private Sub AutomateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomateToolStripMenuItem.Click, AutomateSmpTxToolStripButton.Click
        If Me.AutomateToolStripMenuItem.CheckState = CheckState.Checked Then
            Me.AutomateToolStripMenuItem.CheckState = CheckState.Unchecked
            Me.AutomateSmpTxToolStripButton.CheckState = CheckState.Unchecked
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE AllSampleText SET sOption = 0")
        Else
            Me.AutomateToolStripMenuItem.CheckState = CheckState.Checked
            Me.AutomateSmpTxToolStripButton.CheckState = CheckState.Checked
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE AllSampleText SET sOption = 1")
        End If
    End Sub

    ''' <summary>
    ''' Opens page setup for the active tab. On tab 1 the editor must exist and actually take focus,
    ''' otherwise no dialog appears. Margins are hidden for editors tagged "RTF".
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        Dim FrmPgSetup As frmPageSetup
        If TabControl1.SelectedIndex = 1 Then
            If APanel.Controls.Count > 0 Then
                CType(m_MTern, Control).Focus()
                If m_MTern.Focused Then
                    FrmPgSetup = New frmPageSetup
                    If m_MTern.Tag = "RTF" Then
                        FrmPgSetup.HideMargins = True
                    End If
                    FrmPgSetup.MainForm = Me
                    FrmPgSetup.ShowDialog()
                End If
            End If
        ElseIf TabControl1.SelectedIndex = 0 Then
            ' For the workbook tab the dialog runs without preview and in spreadsheet mode.
            FrmPgSetup = New frmPageSetup
            With FrmPgSetup
                .MainForm = Me
                .HidePreview = True
                .IsSpreadSheet = True
                .ShowDialog()
            End With
        End If
        FrmPgSetup = Nothing
    End Sub
End Class
