Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports DotNetMagic.Common
Imports QAProduct.clsTreeView.TNodeInfo
Imports System
Imports SpreadsheetGear
Imports SpreadsheetGear.Formulas
Imports SpreadsheetGear.Collections

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region " Public Event "
    Private Sub EditTemplateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditTemplateToolStripMenuItem.Click
        If EditTemplateToolStripMenuItem.Checked Then
            QTableLayoutPanel.RowStyles(0).Height = 0
            CheckAndSaveChangesInTern()
            InsSampleTxButton.Enabled = True
            ModifySampleTxButton.Text = "Modify Sample Text"
            If gbProdType = ProductType.MP Then
                m_QTern.BackColor = System.Drawing.Color.AliceBlue
            End If
            m_MTern.BackColor = System.Drawing.Color.White
            TreeControl1.BackColor = System.Drawing.Color.White
            TreeControl1.AutoEdit = False

            m_c1.FullTitle = "Write the Plan"
            TabControlQ.TabPages(0).Title = "Question"
            TabControlA.TabPages(0).Title = "Answer"
            EditTemplateToolStripMenuItem.Checked = False
        Else
            QTableLayoutPanel.RowStyles(0).Height = 31
            CheckAndSaveChangesInTern()
            InsSampleTxButton.Enabled = False

            SplitContainer2.Panel1Collapsed = False
            If gbProdType = ProductType.MP Then
                m_QTern.BackColor = System.Drawing.Color.LightGoldenrodYellow
            End If
            m_MTern.BackColor = System.Drawing.Color.LightGoldenrodYellow
            TreeControl1.BackColor = System.Drawing.Color.LightGoldenrodYellow
            TreeControl1.AutoEdit = True

            m_c1.FullTitle = "Edit Template"
            TabControlQ.TabPages(0).Title = "Sample Question"
            TabControlA.TabPages(0).Title = "Sample Answer"
            m_dockingManager.ShowContent(m_c1)
            EditTemplateToolStripMenuItem.Checked = True
        End If
        m_TreeNodeInfo.NodeID = 0
        TreeControl1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the node's stored content through TreeViewInst using the
    ''' NodeID carried in the node's Tag. When a profile is selected (SelProfileID above zero), the
    ''' profiles are brought in line with the deletion. The on-screen node is removed only after
    ''' that database work, so if either call throws, the node stays visible. With no selected node,
    ''' nothing happens.
    ''' </summary>
    Private Sub DeleteQuestionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteQuestionToolStripMenuItem.Click
        Dim tmpinfo As New clsTreeView.TNodeInfo
        Dim tmpRTF As clsRTF
        If TreeControl1.SelectedNode Is Nothing = False Then
            If MessageBox.Show("Do you want to delete this question?", MDIParentForm.ProdTitle, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' The Tag object replaces the empty TNodeInfo created above, so the NodeID comes
                ' from the selected node and not from a default.
                tmpinfo = TreeControl1.SelectedNode.Tag
                tmpRTF = New clsRTF(m_IMDFileInst)
                m_IMDFileInst.TreeViewInst.DeleteRTFNode(tmpRTF, tmpinfo.NodeID)
                ' SelProfileID takes -1, 0 or a positive ID elsewhere in this form. Only a
                ' positive ID means per-profile node rows may also hold the deleted node.
                If m_IMDFileInst.SelProfileID > 0 Then
                    m_IMDFileInst.TreeViewInst.GetProfilesSynchronizedWithDelRTFNode(tmpinfo.NodeID)
                End If

                TreeControl1.SelectedNode.Remove()
            End If
        End If
        tmpRTF = Nothing
        tmpinfo = Nothing
    End Sub

    Private Sub SpellCheck2ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpellCheck2ToolStripMenuItem.Click
        ' The checker gets this form through MainForm before SpellCheck runs, so set the reference
        ' first if the order here ever changes.
        Dim tSpellChecker As New clsSpellChecker
        tSpellChecker.MainForm = Me
        tSpellChecker.SpellCheck()
        tSpellChecker = Nothing
    End Sub

    Private Sub ViewSampleManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewSampleManualToolStripMenuItem.Click
        ' In the demo build the sample manual PDF is not opened from here; only Timer2 is started.
        If IsDemoVersion Then
            Timer2.Enabled = True
        Else
            LaunchSampleManualPDF()
        End If
    End Sub

    Private Sub m_ImportMultiMRTFToMDB_OpenEditMRTF(ByVal MRTFFileName As String, ByVal IsFromImportMaster As Boolean) Handles m_ImportMultiMRTFToMDB.OpenEditMRTF
        Dim dt As DataTable
        ' Looks up the master template by exact file name before editing. Single quotes are
        ' doubled so the literal stays intact: a name such as Bob's.rtf is sent as 'Bob''s.rtf'.
        ' No matching row sends the user to the master template admin dialog instead of the
        ' editor.
        dt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent WHERE FileName = '" & Replace(MRTFFileName, "'", "''") & "'")
        If dt.Rows.Count > 0 Then
            ' The flag is True when the request did not come from the master import, and False
            ' when it did. It and m_MRTFFileName are set before the dialog opens, so they are in
            ' place for the dialog's whole lifetime.
            m_IsGenRepWizInProgress = Not IsFromImportMaster
            m_MRTFFileName = MRTFFileName

            ShowEditMRTFDialog(MRTFFileName, IsFromImportMaster)
        Else
            MessageBox.Show("No " & MRTFFileName & " exists." & vbCrLf & "Please, add it first before editing.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            MasterReportTemplatertfAdminToolStripMenuItem_Click(Me, EventArgs.Empty)
        End If
        dt = Nothing
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        ' Saving under a new name is left to whoever handles LaunchSaveAs. This form only raises
        ' the event.
        RaiseEvent LaunchSaveAs()
    End Sub

    Private Sub ModulesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModulesToolStripButton.Click
        Dim CustModForm As New frmCustModules

        ' Menu changes are applied only when the modules dialog returns OK. The software config is
        ' reapplied first, and then every module menu's visibility is recomputed from it.
        If CustModForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            MDIParentForm.ApplySoftwareConfig()
            ' Visibility is looked up by each menu item's caption text, so renaming a caption
            ' changes which setting it reads.
            MDIParentForm.ProfileListToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.ProfileListToolStripMenuItem.Text)
            MDIParentForm.NavigationToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.NavigationToolStripMenuItem.Text)
            MDIParentForm.EasyInterfaceToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.EasyInterfaceToolStripMenuItem.Text)
            MDIParentForm.AssumptionToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.AssumptionToolStripMenuItem.Text)
            MDIParentForm.BusinessPlanToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.BusinessPlanToolStripMenuItem.Text)
            MDIParentForm.MilestonesToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.MilestonesToolStripMenuItem.Text)
            MDIParentForm.FinancialsToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.FinancialsToolStripMenuItem.Text)
            MDIParentForm.StrategicOverviewToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.StrategicOverviewToolStripMenuItem.Text)
            MDIParentForm.Module1ToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.Module1ToolStripMenuItem.Text)
            MDIParentForm.Module2ToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.Module2ToolStripMenuItem.Text)
            MDIParentForm.Module3ToolStripMenuItem.Visible = MDIParentForm.CheckIfVisibleOrNot(MDIParentForm.Module3ToolStripMenuItem.Text)
            ' All open child windows are closed after the menus change, so no window stays open
            ' for a module that may now be hidden.
            MDIParentForm.CloseAllToolStripMenuItem.PerformClick()
        End If
        CustModForm = Nothing
    End Sub

    Private Sub TreeAutoCollapseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeAutoCollapseToolStripMenuItem.Click
        ' The check state is flipped here by hand, and the new option is written to the
        ' TreeAutoCollapse table as 0 or 1. The UPDATE has no WHERE clause, so every row in that
        ' table gets the same value. The tree is then fully expanded or collapsed to match the new
        ' setting.
        If TreeAutoCollapseToolStripMenuItem.CheckState = Windows.Forms.CheckState.Checked Then
            TreeAutoCollapseToolStripMenuItem.CheckState = Windows.Forms.CheckState.Unchecked
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE TreeAutoCollapse SET pOption = " & 0)
            TreeControl1.GroupAutoCollapse = False
            TreeControl1.ExpandAll()
        Else
            TreeAutoCollapseToolStripMenuItem.CheckState = Windows.Forms.CheckState.Checked
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE TreeAutoCollapse SET pOption = " & 1)
            TreeControl1.GroupAutoCollapse = True
            TreeControl1.CollapseAll()
        End If
    End Sub

    Private Sub TerminologyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminologyToolStripButton.Click
        Dim tTermForm As New frmTerminology
        ' The terminology dialog gets this form through MainForm before it is shown modally.
        tTermForm.MainForm = Me
        tTermForm.ShowDialog()
        tTermForm = Nothing
    End Sub

    Private Sub ShowHideTreeNodesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideTreeNodesToolStripMenuItem.Click
        Dim FilterQuery As String = String.Empty
        Dim ShowHideNodesForm As frmShowHideTreeNodes
        Try
            ShowHideNodesForm = New frmShowHideTreeNodes
            ShowHideNodesForm.MainForm = Me

            ' The tree is rebuilt only when the dialog returns OK. SelProfileID -1 reads every
            ' TreeNodes row in NodeOrder. A positive ID reads that profile's TreeNodesInst rows,
            ' where order and Hidden come from the profile, joined to TreeNodes for names, types
            ' and flags. With SelProfileID 0 neither branch runs, and the empty query string is
            ' passed on unchanged.
            If ShowHideNodesForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If m_IMDFileInst.SelProfileID = -1 Then
                    FilterQuery = "SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"
                ElseIf m_IMDFileInst.SelProfileID > 0 Then
                    FilterQuery = "SELECT TreeNodesInst.NodeID AS NodeID, " & _
                                  "TreeNodesInst.NodeOrder AS NodeOrder, " & _
                                  "TreeNodesInst.Hidden AS Hidden, " & _
                                  "TreeNodes.NodeName AS NodeName, " & _
                                  "TreeNodes.NodeType AS NodeType, " & _
                                  "TreeNodes.PNodeID AS PNodeID, " & _
                                  "TreeNodes.AllowSampTx AS AllowSampTx, " & _
                                  "TreeNodes.GrpFilterID AS GrpFilterID, " & _
                                  "TreeNodes.ReadOnlyTx AS ReadOnlyTx, " & _
                                  "TreeNodes.NodeNameInst AS NodeNameInst " & _
                                  "FROM TreeNodesInst INNER JOIN TreeNodes ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                                  "WHERE TreeNodesInst.ProfileID = " & m_IMDFileInst.SelProfileID & " " & _
                                  "ORDER BY TreeNodesInst.NodeOrder"
                End If
                m_IMDFileInst.TreeViewInst.RefreshTreeView(m_IMDFileInst.DatabaseInst.ExecuteReader(FilterQuery))
                TreeControl1.ClearSelection()

                ' Both the parent form's and this form's current NodeID are cleared before the
                ' tree click handler is replayed, so that handler runs with no node recorded as
                ' current.
                MDIParentForm.NodeID = 0
                m_TreeNodeInfo.NodeID = 0

                TreeControl1_Click(sender, e)
            End If
        Catch ex As Exception
            ' The caption names this handler, so the message shows where the failure came from.
            MessageBox.Show(ex.Message, "Error in ShowHideTreeNodesToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        ShowHideNodesForm = Nothing
    End Sub

    Private Sub ModifySampleTxButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifySampleTxButton.Click
        ' The button's caption is the only mode flag here, so the literal must match the captions
        ' this handler and the edit-template handler assign. Entering sample-text mode saves
        ' pending edits first, shows the top layout row (31) and tints the answer editor and tree.
        If ModifySampleTxButton.Text = "Modify Sample Text" Then
            QTableLayoutPanel.RowStyles(0).Height = 31
            CheckAndSaveChangesInTern()
            InsSampleTxButton.Enabled = False

            SplitContainer2.Panel1Collapsed = False
            m_MTern.BackColor = System.Drawing.Color.LightGoldenrodYellow
            TreeControl1.BackColor = System.Drawing.Color.LightGoldenrodYellow
            m_c1.FullTitle = "Edit Template"
            TabControlQ.TabPages(0).Title = "Sample Question"
            TabControlA.TabPages(0).Title = "Sample Answer"
            ModifySampleTxButton.Text = "Exit Sample Text"
            ' The plan pane is hidden, and file, template, report and parent-window navigation
            ' commands are disabled, so the user stays in sample-text editing until leaving
            ' through this button. The Else branch re-enables exactly the same controls, so any
            ' control added to one list must be added to the other.
            Me.m_dockingManager.HideContent(m_c1)
            NewToolStripMenuItem.Enabled = False
            OpenToolStripMenuItem.Enabled = False
            SaveAsToolStripMenuItem.Enabled = False
            SaveAsTemplateAdminToolStripMenuItem.Enabled = False
            ExportImportToolStripMenuItem.Enabled = False
            NewToolStripButton.Enabled = False
            OpenToolStripButton.Enabled = False
            SampleTestToolStripMenuItem.Enabled = False

            EditTemplateToolStripMenuItem.Enabled = False
            TreeAutoCollapseToolStripMenuItem.Enabled = False
            ShowHideTreeNodesToolStripMenuItem.Enabled = False

            GenerateReportToolStripMenuItem.Enabled = False
            ViewPreviousReportsToolStripMenuItem.Enabled = False
            PrevRepToolStripButton.Enabled = False
            GenRepToolStripButton.Enabled = False

            MDIParentForm.NavigationToolStripDropDownButton.Enabled = False
            MDIParentForm.ToolStrip1.Enabled = False
            MDIParentForm.WindowsMenu.Enabled = False
        Else
            ' Leaving sample-text mode saves first, collapses the top row to height 0 and restores
            ' white backgrounds. Unlike entering, it does not touch SplitContainer2.
            QTableLayoutPanel.RowStyles(0).Height = 0
            CheckAndSaveChangesInTern()
            InsSampleTxButton.Enabled = True
            m_MTern.BackColor = System.Drawing.Color.White
            TreeControl1.BackColor = System.Drawing.Color.White
            m_c1.FullTitle = "Write the Plan"
            TabControlQ.TabPages(0).Title = "Question"
            TabControlA.TabPages(0).Title = "Answer"
            ModifySampleTxButton.Text = "Modify Sample Text"
            Me.m_dockingManager.ShowContent(m_c1)

            NewToolStripMenuItem.Enabled = True
            OpenToolStripMenuItem.Enabled = True
            SaveAsToolStripMenuItem.Enabled = True
            SaveAsTemplateAdminToolStripMenuItem.Enabled = True
            ExportImportToolStripMenuItem.Enabled = True
            NewToolStripButton.Enabled = True
            OpenToolStripButton.Enabled = True
            SampleTestToolStripMenuItem.Enabled = True

            EditTemplateToolStripMenuItem.Enabled = True
            TreeAutoCollapseToolStripMenuItem.Enabled = True
            ShowHideTreeNodesToolStripMenuItem.Enabled = True

            GenerateReportToolStripMenuItem.Enabled = True
            ViewPreviousReportsToolStripMenuItem.Enabled = True
            PrevRepToolStripButton.Enabled = True
            GenRepToolStripButton.Enabled = True

            MDIParentForm.NavigationToolStripDropDownButton.Enabled = True
            MDIParentForm.ToolStrip1.Enabled = True
            MDIParentForm.WindowsMenu.Enabled = True
        End If
        ' Clearing NodeID before replaying the tree click makes the handler run with no node
        ' recorded as current, now that the mode has changed.
        m_TreeNodeInfo.NodeID = 0
        TreeControl1_Click(sender, e)
    End Sub

    Private Sub AllowSamplTxInTreeNodesAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowSamplTxInTreeNodesAdminToolStripMenuItem.Click
        Dim FilterQuery As String = String.Empty
        Dim AllowSampTxForm As frmAllowSamplTxInTreeNodes
        Try
            AllowSampTxForm = New frmAllowSamplTxInTreeNodes
            AllowSampTxForm.MainForm = Me

            ' After OK the tree is rebuilt with the same query selection as the show/hide handler,
            ' because AllowSampTx is one of the columns the tree is loaded from.
            If AllowSampTxForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If m_IMDFileInst.SelProfileID = -1 Then
                    FilterQuery = "SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"
                ElseIf m_IMDFileInst.SelProfileID > 0 Then
                    FilterQuery = "SELECT TreeNodesInst.NodeID AS NodeID, " & _
                                      "TreeNodesInst.NodeOrder AS NodeOrder, " & _
                                      "TreeNodesInst.Hidden AS Hidden, " & _
                                      "TreeNodes.NodeName AS NodeName, " & _
                                      "TreeNodes.NodeType AS NodeType, " & _
                                      "TreeNodes.PNodeID AS PNodeID, " & _
                                      "TreeNodes.AllowSampTx AS AllowSampTx, " & _
                                      "TreeNodes.GrpFilterID AS GrpFilterID, " & _
                                      "TreeNodes.ReadOnlyTx AS ReadOnlyTx, " & _
                                      "TreeNodes.NodeNameInst AS NodeNameInst " & _
                                      "FROM TreeNodesInst INNER JOIN TreeNodes ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                                      "WHERE TreeNodesInst.ProfileID = " & m_IMDFileInst.SelProfileID & " " & _
                                      "ORDER BY TreeNodesInst.NodeOrder"
                End If
                m_IMDFileInst.TreeViewInst.RefreshTreeView(m_IMDFileInst.DatabaseInst.ExecuteReader(FilterQuery))
                TreeControl1.ClearSelection()

                MDIParentForm.NodeID = 0
                m_TreeNodeInfo.NodeID = 0

                ' The tree click handler is replayed with both NodeIDs cleared, so it starts from
                ' no current node.
                TreeControl1_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AllowSamplTxInTreeNodesAdminToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        AllowSampTxForm = Nothing
    End Sub

    Private Sub ReportStylesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportStylesToolStripMenuItem.Click
        ' The wizard opens on tab index 2. Its merge option comes from whichever merge menu item
        ' is checked, and MasterRTF wins if both are. If neither is checked, the dialog is never
        ' shown.
        Dim RepWiz2Form As New frmReportGenWizard2(m_IMDFileInst)
        RepWiz2Form.pForm = Me
        RepWiz2Form.InitTabPageIndex = 2
        If UsingMasterRTFToolStripMenuItem.CheckState = Windows.Forms.CheckState.Checked Then
            RepWiz2Form.MergeOption = "MasterRTF"
            RepWiz2Form.ShowDialog()
        ElseIf OnTheFlyToolStripMenuItem.CheckState = Windows.Forms.CheckState.Checked Then
            RepWiz2Form.MergeOption = "OnTheFly"
            RepWiz2Form.ShowDialog()
        End If
        RepWiz2Form = Nothing
    End Sub

    Private Sub ProfileManagerAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileManagerAdminToolStripMenuItem.Click
        Dim dt As DataTable
        Dim ProfileForm As New frmProfileManager
        ProfileForm.pForm = Me
        ' After OK there are three outcomes. If the Profile table is empty, -1 is signalled and
        ' the easy interface opens. If there is a default profile, its ID is signalled and the
        ' easy interface opens. If profiles exist but none is default, 0 is signalled and the
        ' profile list is made visible and opened. In every case the events are raised before
        ' SelProfileID is set to 0.
        If ProfileForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            dt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile")
            If dt.Rows.Count > 0 Then
                ' Only the first default row is used. If several rows have DefaultProfile = True,
                ' the one returned first wins.
                dt = IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile WHERE DefaultProfile = True")
                If dt.Rows.Count > 0 Then
                    RaiseEvent DefaultProfileChanged(CInt(dt.Rows(0).Item("ProfileID")))
                    RaiseEvent SelectedNodeChanged(CInt(dt.Rows(0).Item("ProfileID")))
                    m_IMDFileInst.SelProfileID = 0
                    MDIParentForm.EasyInterfaceToolStripMenuItem.PerformClick()
                Else
                    RaiseEvent DefaultProfileChanged(0)

                    RaiseEvent SelectedNodeChanged(0)
                    m_IMDFileInst.SelProfileID = 0
                    ' The profile list menu item and button are forced visible before the click,
                    ' so the list can open even if the module config hid them.
                    MDIParentForm.ProfileListToolStripMenuItem.Visible = True
                    MDIParentForm.ProfileListToolStripButton.Visible = True
                    MDIParentForm.ProfileListToolStripMenuItem.PerformClick()
                End If
            Else
                RaiseEvent SelectedNodeChanged(-1)
                m_IMDFileInst.SelProfileID = 0
                MDIParentForm.EasyInterfaceToolStripMenuItem.PerformClick()
            End If
        End If
        ProfileForm = Nothing
        dt = Nothing
    End Sub

    Private Sub ShowHideWorksheetInExportAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideWorksheetInExportAdminToolStripMenuItem.Click
        Dim FilterQuery As String = String.Empty
        Dim ShowHideWorksheetForm As frmShowHideWSInExport
        Try
            ShowHideWorksheetForm = New frmShowHideWSInExport
            ShowHideWorksheetForm.MainForm = Me

            ' On OK nothing more is done here; whatever the dialog changes is handled inside it.
            If ShowHideWorksheetForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ShowHideWorksheetInExportAdminToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        ShowHideWorksheetForm = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the tree with the same profile-based query choice as the menu handlers. Unlike
    ''' them, it does not clear MDIParentForm.NodeID or replay the tree click, so callers that need
    ''' the panes reloaded must do that themselves.
    ''' </summary>
    Public Sub RefreshTreeView()
        Dim FilterQuery As String = String.Empty
        'Call to refresh tree structure
        If m_IMDFileInst.SelProfileID = -1 Then
            FilterQuery = "SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"
        ElseIf m_IMDFileInst.SelProfileID > 0 Then
            FilterQuery = "SELECT TreeNodesInst.NodeID AS NodeID, " & _
                          "TreeNodesInst.NodeOrder AS NodeOrder, " & _
                          "TreeNodesInst.Hidden AS Hidden, " & _
                          "TreeNodes.NodeName AS NodeName, " & _
                          "TreeNodes.NodeType AS NodeType, " & _
                          "TreeNodes.PNodeID AS PNodeID, " & _
                          "TreeNodes.AllowSampTx AS AllowSampTx, " & _
                          "TreeNodes.GrpFilterID AS GrpFilterID, " & _
                          "TreeNodes.ReadOnlyTx AS ReadOnlyTx, " & _
                          "TreeNodes.NodeNameInst AS NodeNameInst " & _
                          "FROM TreeNodesInst INNER JOIN TreeNodes ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                          "WHERE TreeNodesInst.ProfileID = " & m_IMDFileInst.SelProfileID & " " & _
                          "ORDER BY TreeNodesInst.NodeOrder"
        End If
        m_IMDFileInst.TreeViewInst.RefreshTreeView(m_IMDFileInst.DatabaseInst.ExecuteReader(FilterQuery))
        TreeControl1.ClearSelection()

        m_TreeNodeInfo.NodeID = 0

    End Sub

    Private Sub TmpPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmpPanel.Resize
        ' Centers the progress panel inside TmpPanel. The / operator gives a Double and CInt
        ' rounds halves to even. For example, a 401-wide panel holding a 200-wide bar gives
        ' (401-200)/2 = 100.5, which becomes 100.
        ProgressBarPanel.Location = New System.Drawing.Point(CInt((TmpPanel.Width - ProgressBarPanel.Width) / 2), CInt((TmpPanel.Height - ProgressBarPanel.Height) / 2))
    End Sub

    Private Sub navigationToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles navigationToolStripComboBox.SelectedIndexChanged
        ' The combo's index is handed straight to SelectTheTreeNode, so the combo's items must
        ' stay in the same order that method expects. The back and forward buttons work only by
        ' changing this index.
        m_IMDFileInst.TreeViewInst.SelectTheTreeNode(navigationToolStripComboBox.SelectedIndex)
    End Sub

    Private Sub goBackwardToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goBackwardToolStripButton.Click
        ' Stops at the first item. With no selection (-1), the test is also false, so nothing
        ' moves.
        If navigationToolStripComboBox.SelectedIndex > 0 Then
            navigationToolStripComboBox.SelectedIndex = navigationToolStripComboBox.SelectedIndex - 1
        End If
    End Sub

    Private Sub goForwardToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goForwardToolStripButton.Click
        ' With no selection (-1) and at least one item, -1 is below Count-1, so Forward selects
        ' item 0. With an empty list, -1 < -1 is false and nothing happens.
        If navigationToolStripComboBox.SelectedIndex < navigationToolStripComboBox.Items.Count - 1 Then
            navigationToolStripComboBox.SelectedIndex = navigationToolStripComboBox.SelectedIndex + 1
        End If
    End Sub


    Private Sub CategoryManagerAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategoryManagerAdminToolStripMenuItem.Click
        Dim tCategManagerForm As New CategoryManagerForm
        ' Each admin dialog here gets this form through MainForm before it is shown modally.
        tCategManagerForm.MainForm = Me
        tCategManagerForm.ShowDialog()
        tCategManagerForm = Nothing
    End Sub


    Private Sub ResourceManagerAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResourceManagerAdminToolStripMenuItem.Click
        Dim tResourceManagerForm As New ResourceManagerForm
        tResourceManagerForm.MainForm = Me
        tResourceManagerForm.ShowDialog()
        tResourceManagerForm = Nothing
    End Sub

    Private Sub ViewModuleUniqueIdAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewModuleUniqueIdAdminToolStripMenuItem.Click
        Dim tVMUD As New ViewModuleUniqueId
        tVMUD.MainForm = Me
        tVMUD.ShowDialog()
        tVMUD = Nothing
    End Sub

    Private Sub PriceManagerAdminToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriceManagerAdminToolStripMenuItem.Click
        Dim tPriceForm As New PriceManagerForm
        tPriceForm.MainForm = Me
        tPriceForm.ShowDialog()
        tPriceForm = Nothing
    End Sub

    Private Sub ShowHideSheetHeaderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideSheetHeaderToolStripMenuItem.Click
        ' The sheet header menu item reuses the toolbar button's handler, passing its own sender
        ' and args, so both controls behave the same.
        Call RowColHeaderTSButton_Click(sender, e)
    End Sub

    Private Sub ShowHideRowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideRowsToolStripMenuItem.Click
        ' The selected rows are recorded in the HidddenCells table, keyed by sheet name and type
        ' 'R', before they are hidden. The workbook lock is held for the whole operation.
        ' ReleaseLock sits after the outer Try, so it runs whether or not either Catch fired.
        Dim tActiveWSWindow As IWorksheetWindowInfo = WorkbookView1.ActiveWorksheetWindowInfo

        Dim RowsSelected() As DataRow
        Dim tDt As DataTable
        Dim iRow As Integer
        Dim iTmpRow As Integer
        Dim iRowsHsInTableCR As Integer
        Try
            WorkbookView1.GetLock()
            If IsWorkSheetProtected Then
                ' Protection is lifted only for this edit and reapplied afterwards with the same
                ' string.
                WorkbookView1.ActiveWorksheet.Unprotect("9957")
            End If
            Try
                ' The counter starts at the number of rows already stored for this sheet, and each
                ' new record takes the next number. For example, with 3 stored rows and a
                ' selection of rows 5 to 7 where 6 is already stored, row 5 is saved as 4 and row
                ' 7 as 5.
                iRowsHsInTableCR = 0

                If tActiveWSWindow.RangeSelection.Rows.RowCount > 0 Then

                    Dim sheetName As String
                    sheetName = WorkbookView1.ActiveWorksheet.Name.Trim

                    tDt = m_IMDFileInst.DatabaseInst.ExecuteReader("select * from HidddenCells where SheetName='" & Replace(sheetName, "'", "''") & "' and CellType='R'")
                    iRowsHsInTableCR = tDt.Rows.Count()
                    For iTmpRow = 1 To tActiveWSWindow.RangeSelection.Rows.RowCount
                        ' Rows(iTmpRow - 1, 0) indexes the selection from zero, so .Row gives the
                        ' sheet's zero-based row number.
                        iRow = tActiveWSWindow.RangeSelection.Rows(iTmpRow - 1, 0).Row
                        ' CVALUE is matched as text, so a row already recorded is skipped and
                        ' never stored twice.
                        RowsSelected = tDt.Select("CVALUE='" & iRow.ToString & "'")
                        If RowsSelected.Length = 0 Then
                            iRowsHsInTableCR = iRowsHsInTableCR + 1
                            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("insert into HidddenCells values('" & Replace(sheetName, "'", "''") & "', 'R', " & iRowsHsInTableCR.ToString & ", '" & iRow.ToString & "')")
                        End If
                    Next
                    ' The whole selection is hidden, including rows that were already recorded.
                    tActiveWSWindow.RangeSelection.Rows.Hidden = True
                    tDt = Nothing
                    RowsSelected = Nothing
                End If
            Catch ex As Exception
                ' A failure here is reported, but the code continues to mark the workbook modified
                ' and to reapply protection.
                MsgBox(ex.Message, MsgBoxStyle.Information, "Fail to hide selected row(s).")
            End Try
            IsWorkbookModified = True
            If IsWorkSheetProtected Then
                WorkbookView1.ActiveWorksheet.Protect("9957")
            End If
        Catch ex As Exception
            MsgBox("Runtime error in Hiding Row(s)." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
        End Try
        WorkbookView1.ReleaseLock()
    End Sub
#End Region

End Class
