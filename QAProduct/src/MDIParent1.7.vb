Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Forms
Imports Crownwood.DotNetMagic.Menus
Imports Microsoft.Office.Core

Partial Public Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Handles every view-switching button and menu item and uses the sender's Name to pick the
    ''' target. It first saves pending edits in the open workbook window. It then refreshes the
    ''' Profile List entries and decides which MDI child the click maps to. Finally it either
    ''' creates and shows a new child or reconfigures the existing one, then maximizes it and brings
    ''' it to the front. Menu items and toolbar buttons come in pairs that share one branch, so the
    ''' two always act the same.
    ''' </summary>
    Private Sub Module1ToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NavigationToolStripMenuItem.Click, BusinessPlanToolStripMenuItem.Click, MilestonesToolStripMenuItem.Click, FinancialsToolStripMenuItem.Click, StrategicOverviewToolStripMenuItem.Click, NavigationToolStripButton.Click, BusinessPlanToolStripButton.Click, MilestonesToolStripButton.Click, FinancialsToolStripButton.Click, StrategicOverviewToolStripButton.Click, Module2ToolStripButton.Click, Module3ToolStripButton.Click, Module1ToolStripButton.Click, Module1ToolStripMenuItem.Click, Module2ToolStripMenuItem.Click, Module3ToolStripMenuItem.Click, ProfileListToolStripButton.Click, ProfileListToolStripMenuItem.Click, AssumptionToolStripButton.Click, AssumptionToolStripMenuItem.Click, EasyInterfaceToolStripButton.Click, EasyInterfaceToolStripMenuItem.Click
        Dim ToolStripItemInst As ToolStripItem

        ' Set only for the five views hosted by frmMain; it makes the end of the handler re-select
        ' a tree node and leave report mode.
        Dim IsActivateFromMenu As Boolean = False
        ' Holds the child window name this click maps to. Profile List, Navigation and Easy
        ' Interface share "frmEasyInterface", and the five plan views share "frmMain", so each
        ' group reuses one window.
        Dim ModuleName As String = String.Empty
        ' Group filter for the plan views, read from the clicked item's Tag; it stays 0 when the
        ' item has no Tag.
        Dim GrpFilterID As Integer

        ' The child form that ends up maximized and brought to the front, whether it was newly
        ' created or reused.
        Dim FormInst As Form = Nothing
        Dim ctrl As System.Windows.Forms.Control
        ' Used only to write pending rich-text edits back before another view opens.
        Dim tmpRTF As clsRTF
        Try
            '------------ Save Assumption Workbook temporary tables and Report Template (if necessary) before opening next form

            If AssumptionForm Is Nothing = False AndAlso Not AssumptionForm.IsDisposed Then
                ' A NodeID of 0 skips both save branches, so nothing is written when no node is
                ' selected in the workbook tree.
                If AssumptionForm.TreeNodeInfo.NodeID <> 0 Then
                    ' ToUpper makes the type test case-insensitive, so "ws" and "Ws" also take the
                    ' spreadsheet branch.
                    If AssumptionForm.TreeNodeInfo.NodeType.ToUpper = "WS" Then
                        If AssumptionForm.IsWorkbookModified Then
                            ' The spreadsheet is written only when the modified flag is set. The
                            ' flag is then cleared, once stored, so a later switch does not save
                            ' unchanged data again.
                            AssumptionForm.IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                            If AssumptionForm.IMDFileInst.WorkSheetInst.LastSaveSucceeded Then AssumptionForm.IsWorkbookModified = False
                        End If
                    ElseIf AssumptionForm.TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                        ' The Count test must come before Item(0), because indexing an empty
                        ' Controls collection throws.
                        If AssumptionForm.APanel.Controls.Count > 0 Then
                            ctrl = AssumptionForm.APanel.Controls.Item(0)
                            ' Only when the panel's first control is tagged "RTF" is the rich-text
                            ' editor the live content; otherwise no text is saved.
                            If ctrl.Tag = "RTF" Then
                                ' Or is not short-circuited, so both TerIsModified flags are read.
                                ' An edit in either editor is enough to trigger the save.
                                If AssumptionForm.MTern.TerIsModified Or AssumptionForm.QTern.TerIsModified Then
                                    ' TempTern is emptied before the save, so
                                    ' SaveRTFFromTernToString starts from a blank scratch editor
                                    ' rather than left-over text.
                                    AssumptionForm.TempTern.Data = String.Empty
                                    ' The helper is built on the workbook's own IMDFileInst and
                                    ' given the form as ParentForm before saving, so the save can
                                    ' reach that form's editors for the current NodeID.
                                    tmpRTF = New clsRTF(AssumptionForm.IMDFileInst)
                                    tmpRTF.ParentForm = AssumptionForm
                                    tmpRTF.SaveRTFFromTernToString(AssumptionForm.TreeNodeInfo.NodeID)
                                    tmpRTF = Nothing
                                End If

                            End If
                        End If

                    End If

                End If

            End If

            '------------------------

            IsActivateFromMenu = False
            ' The cover panel and progress bar are shown before the slow window work. Refresh
            ' paints the label at once, because the UI thread stays busy until this handler
            ' returns.
            TmpMainPanel.Visible = True
            ProgressBarPanel.Visible = True
            ProgressBarLabel.Refresh()

            ' m_SelProfileID above -1 means profiles exist. With a default profile (m_DefProfileID
            ' > 0) the Profile List entries and their separator are hidden. For example,
            ' m_SelProfileID = 0 and m_DefProfileID = 0 show them, while m_SelProfileID = -1 hides
            ' them whatever the default is.
            If m_SelProfileID > -1 Then 'if the database has profiles
                If m_DefProfileID > 0 Then 'if the user has a default profile
                    ProfileListToolStripMenuItem.Visible = False
                    ProfileListToolStripButton.Visible = False
                    ToolStripSeparator4.Visible = False
                Else
                    ProfileListToolStripMenuItem.Visible = True
                    ProfileListToolStripButton.Visible = True
                    ToolStripSeparator4.Visible = True
                End If
            Else 'if the database don't have profiles
                ProfileListToolStripMenuItem.Visible = False
                ProfileListToolStripButton.Visible = False
                ToolStripSeparator4.Visible = False

            End If

            ' DirectCast succeeds because every handled sender is a ToolStripMenuItem or
            ' ToolStripButton, and both derive from ToolStripItem.
            ToolStripItemInst = DirectCast(sender, ToolStripItem)
            If ToolStripItemInst.Tag IsNot Nothing Then
                ' CType converts the Tag to an Integer. A Tag that cannot convert throws here, and
                ' the Catch below reports it.
                GrpFilterID = CType(ToolStripItemInst.Tag, Integer)
            Else
                GrpFilterID = 0
            End If

            ' The first pass only sets ModuleName and runs the profile guards; the window itself
            ' is created or reused in the second Select.
            Select Case ToolStripItemInst.Name
                Case "ProfileListToolStripMenuItem", "ProfileListToolStripButton"
                    ModuleName = "frmEasyInterface"

                Case "NavigationToolStripMenuItem", "NavigationToolStripButton"
                    ModuleName = "frmEasyInterface"

                Case "EasyInterfaceToolStripMenuItem", "EasyInterfaceToolStripButton"
                    ' A selected profile ID of 0 blocks this view. The guard tests only for 0, so
                    ' -1, which the block above treats as a database without profiles, gets
                    ' through.
                    If m_SelProfileID = 0 Then
                        MessageBox.Show("Please, choose a profile.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        ' Re-enters this handler as if Profile List had been clicked, which
                        ' repeats the save step and opens the profile list. Exit Sub then stops
                        ' the original click, which skips the GC.Collect at the end.
                        Module1ToolStripButton_Click(Me.ProfileListToolStripMenuItem, e)
                        Exit Sub
                    End If

                    ModuleName = "frmEasyInterface"

                Case "AssumptionToolStripMenuItem", "AssumptionToolStripButton"
                    If m_SelProfileID = 0 Then
                        MessageBox.Show("Please, choose a profile.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Module1ToolStripButton_Click(Me.ProfileListToolStripMenuItem, e)
                        Exit Sub
                    End If

                    ' All plan views open the same frmMain window and differ only by ModuleName
                    ' and group filter.
                    ModuleName = "frmMain"

                    ' An open frmMain whose file instance carries a different SelProfileID than
                    ' the current selection is closed first. CheckMDIChildActivated is called
                    ' again below, after the close.
                    If CheckMDIChildActivated(ModuleName) Then
                        If AssumptionForm.IMDFileInst.SelProfileID <> m_SelProfileID Then
                            Close_frmMain()
                        End If
                    End If
                Case "BusinessPlanToolStripMenuItem", "BusinessPlanToolStripButton"
                    If m_SelProfileID = 0 Then
                        MessageBox.Show("Please, choose a profile.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Module1ToolStripButton_Click(Me.ProfileListToolStripMenuItem, e)
                        Exit Sub
                    End If

                    ModuleName = "frmMain"

                    If CheckMDIChildActivated(ModuleName) Then
                        If AssumptionForm.IMDFileInst.SelProfileID <> m_SelProfileID Then
                            Close_frmMain()
                        End If

                    End If
                Case "MilestonesToolStripMenuItem", "MilestonesToolStripButton"
                    If m_SelProfileID = 0 Then
                        MessageBox.Show("Please, choose a profile.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Module1ToolStripButton_Click(Me.ProfileListToolStripMenuItem, e)
                        Exit Sub
                    End If

                    ModuleName = "frmMain"

                    If CheckMDIChildActivated(ModuleName) Then
                        If AssumptionForm.IMDFileInst.SelProfileID <> m_SelProfileID Then
                            Close_frmMain()
                        End If

                    End If
                Case "FinancialsToolStripMenuItem", "FinancialsToolStripButton"
                    If m_SelProfileID = 0 Then
                        MessageBox.Show("Please, choose a profile.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Module1ToolStripButton_Click(Me.ProfileListToolStripMenuItem, e)
                        Exit Sub
                    End If

                    ModuleName = "frmMain"
                    If CheckMDIChildActivated(ModuleName) Then
                        If AssumptionForm.IMDFileInst.SelProfileID <> m_SelProfileID Then
                            Close_frmMain()
                        End If

                    End If
                Case "StrategicOverviewToolStripMenuItem", "StrategicOverviewToolStripButton"
                    If m_SelProfileID = 0 Then
                        MessageBox.Show("Please, choose a profile.", ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Module1ToolStripButton_Click(Me.ProfileListToolStripMenuItem, e)
                        Exit Sub
                    End If

                    ModuleName = "frmMain"
                    If CheckMDIChildActivated(ModuleName) Then
                        If AssumptionForm.IMDFileInst.SelProfileID <> m_SelProfileID Then
                            Close_frmMain()
                        End If
                    End If
                ' Module windows need no selected profile and skip the profile guard.
                Case "Module1ToolStripMenuItem", "Module1ToolStripButton"
                    ModuleName = "frmModule1"
                Case "Module2ToolStripMenuItem", "Module2ToolStripButton"
                    ModuleName = "frmModule2"
                Case "Module3ToolStripMenuItem", "Module3ToolStripButton"
                    ModuleName = "frmModule3"
            End Select

            ' Evaluated after any Close_frmMain call above. A False result builds a new child;
            ' True reuses and reconfigures the existing one.
            If CheckMDIChildActivated(ModuleName) = False Then

                Select Case ToolStripItemInst.Name
                    Case "ProfileListToolStripMenuItem", "ProfileListToolStripButton"
                        ' EasyInterfaceForm is a Handles target, so it is a WithEvents field.
                        ' Assigning a new instance moves the SelectedNodeChanged and Shown
                        ' handlers to that instance.
                        If EasyInterfaceForm Is Nothing = False Then
                            EasyInterfaceForm = Nothing
                        End If
                        EasyInterfaceForm = New frmEasyInterface
                        ' The easy-interface window takes the item's display Text as ModuleName,
                        ' while frmMain below takes the item's Name.
                        EasyInterfaceForm.ModuleName = ToolStripItemInst.Text
                        ' Clearing m_NodeID means the new window starts with no remembered node.
                        m_NodeID = 0
                        EasyInterfaceForm.IMDFilePath = NewOpenForm.IMDFilePath
                        ' Profile list mode: ProfileMode True and NavigationMode False. Navigation
                        ' sets the reverse, and Easy Interface sets both False.
                        EasyInterfaceForm.ProfileMode = True
                        EasyInterfaceForm.NavigationMode = False
                        FormInst = EasyInterfaceForm
                    Case "NavigationToolStripMenuItem", "NavigationToolStripButton"
                        If EasyInterfaceForm Is Nothing = False Then
                            EasyInterfaceForm = Nothing
                        End If
                        EasyInterfaceForm = New frmEasyInterface
                        EasyInterfaceForm.ModuleName = ToolStripItemInst.Text
                        m_NodeID = 0
                        EasyInterfaceForm.IMDFilePath = NewOpenForm.IMDFilePath
                        EasyInterfaceForm.ProfileMode = False
                        EasyInterfaceForm.NavigationMode = True
                        FormInst = EasyInterfaceForm

                    Case "EasyInterfaceToolStripMenuItem", "EasyInterfaceToolStripButton"
                        If EasyInterfaceForm Is Nothing = False Then
                            EasyInterfaceForm = Nothing
                        End If
                        EasyInterfaceForm = New frmEasyInterface
                        EasyInterfaceForm.ModuleName = ToolStripItemInst.Text
                        m_NodeID = 0
                        EasyInterfaceForm.IMDFilePath = NewOpenForm.IMDFilePath
                        EasyInterfaceForm.ProfileMode = False
                        EasyInterfaceForm.NavigationMode = False
                        FormInst = EasyInterfaceForm

                    Case "AssumptionToolStripMenuItem", "AssumptionToolStripButton"
                        If AssumptionForm Is Nothing = False Then
                            AssumptionForm = Nothing
                        End If
                        ' A fresh frmMain is built when no matching child exists, including right
                        ' after a profile change closed the old one.
                        AssumptionForm = New frmMain()
                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        ' The file instances come from EasyInterfaceForm, so that form must
                        ' already exist. If it is Nothing, this line throws and the Catch shows
                        ' the error.
                        AssumptionForm.IMDFileInst = EasyInterfaceForm.IMDFileInst
                        AssumptionForm.SubsDbFileInst = EasyInterfaceForm.SubsDbFileInst
                        ' The current profile ID and name are written into the shared file
                        ' instance before the form is shown, so the new window opens on that
                        ' profile.
                        AssumptionForm.IMDFileInst.SelProfileID = m_SelProfileID
                        AssumptionForm.IMDFileInst.SelProfileName = m_SelProfileName
                        ' The assumption workbook always opens unfiltered (group 0) and ignores
                        ' any Tag on its item.
                        AssumptionForm.IMDFileInst.GrpFilterID = 0
                        FormInst = AssumptionForm
                        IsActivateFromMenu = True

                    Case "BusinessPlanToolStripMenuItem", "BusinessPlanToolStripButton"
                        If AssumptionForm Is Nothing = False Then
                            AssumptionForm = Nothing
                        End If
                        AssumptionForm = New frmMain()
                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        AssumptionForm.IMDFileInst = EasyInterfaceForm.IMDFileInst
                        AssumptionForm.SubsDbFileInst = EasyInterfaceForm.SubsDbFileInst
                        AssumptionForm.IMDFileInst.SelProfileID = m_SelProfileID
                        AssumptionForm.IMDFileInst.SelProfileName = m_SelProfileName
                        ' The plan views pass the Tag-derived filter; an item without a Tag gives
                        ' 0, the same unfiltered tree as the workbook.
                        AssumptionForm.IMDFileInst.GrpFilterID = GrpFilterID
                        FormInst = AssumptionForm
                        IsActivateFromMenu = True
                    Case "MilestonesToolStripMenuItem", "MilestonesToolStripButton"
                        If AssumptionForm Is Nothing = False Then
                            AssumptionForm = Nothing
                        End If
                        AssumptionForm = New frmMain()
                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        AssumptionForm.IMDFileInst = EasyInterfaceForm.IMDFileInst
                        AssumptionForm.SubsDbFileInst = EasyInterfaceForm.SubsDbFileInst

                        AssumptionForm.IMDFileInst.SelProfileID = m_SelProfileID
                        AssumptionForm.IMDFileInst.SelProfileName = m_SelProfileName
                        AssumptionForm.IMDFileInst.GrpFilterID = GrpFilterID
                        FormInst = AssumptionForm
                        IsActivateFromMenu = True
                    Case "FinancialsToolStripMenuItem", "FinancialsToolStripButton"
                        If AssumptionForm Is Nothing = False Then
                            AssumptionForm = Nothing
                        End If
                        AssumptionForm = New frmMain()
                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        AssumptionForm.IMDFileInst = EasyInterfaceForm.IMDFileInst
                        AssumptionForm.SubsDbFileInst = EasyInterfaceForm.SubsDbFileInst

                        AssumptionForm.IMDFileInst.SelProfileID = m_SelProfileID
                        AssumptionForm.IMDFileInst.SelProfileName = m_SelProfileName
                        AssumptionForm.IMDFileInst.GrpFilterID = GrpFilterID
                        FormInst = AssumptionForm
                        IsActivateFromMenu = True
                    Case "StrategicOverviewToolStripMenuItem", "StrategicOverviewToolStripButton"
                        If AssumptionForm Is Nothing = False Then
                            AssumptionForm = Nothing
                        End If
                        AssumptionForm = New frmMain()
                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        AssumptionForm.IMDFileInst = EasyInterfaceForm.IMDFileInst
                        AssumptionForm.SubsDbFileInst = EasyInterfaceForm.SubsDbFileInst

                        AssumptionForm.IMDFileInst.SelProfileID = m_SelProfileID
                        AssumptionForm.IMDFileInst.SelProfileName = m_SelProfileName
                        AssumptionForm.IMDFileInst.GrpFilterID = GrpFilterID
                        FormInst = AssumptionForm
                        IsActivateFromMenu = True
                    Case "Module1ToolStripMenuItem", "Module1ToolStripButton"
                        If Module1Form Is Nothing = False Then
                            Module1Form = Nothing
                        End If
                        ' All three module windows are instances of the same frmModule class. They
                        ' differ only by the field that holds them and by their ModuleName text.
                        Module1Form = New frmModule
                        Module1Form.ModuleName = ToolStripItemInst.Text
                        FormInst = Module1Form
                    Case "Module2ToolStripMenuItem", "Module2ToolStripButton"
                        If Module2Form Is Nothing = False Then
                            Module2Form = Nothing
                        End If
                        Module2Form = New frmModule
                        Module2Form.ModuleName = ToolStripItemInst.Text
                        FormInst = Module2Form
                    Case "Module3ToolStripMenuItem", "Module3ToolStripButton"
                        If Module3Form Is Nothing = False Then
                            Module3Form = Nothing
                        End If
                        Module3Form = New frmModule
                        Module3Form.ModuleName = ToolStripItemInst.Text
                        FormInst = Module3Form
                End Select

                ' The child's Name is set to ModuleName, the same string passed to
                ' CheckMDIChildActivated when matching this window on later clicks.
                FormInst.Name = ModuleName
                ' Setting MdiParent before Show opens the form inside this shell rather than as a
                ' separate top-level window.
                FormInst.MdiParent = Me
                ' MdiChildActivate merges each view's menus and toolbar. Windows raises it whenever a
                ' child is activated or closed; Mono only when a child is shown (not on BringToFront
                ' below, from the Windows menu's list or on a close), so the shell raises it.
                AddHandler FormInst.Activated, Sub() OnMdiChildActivate(EventArgs.Empty)
                AddHandler FormInst.FormClosed, Sub() OnMdiChildActivate(EventArgs.Empty)
                FormInst.Show()
            Else
                ' Reuse path: the existing child is reconfigured in place. Check marks are updated
                ' here, but not on the creation path above.
                Select Case ToolStripItemInst.Name
                    Case "ProfileListToolStripMenuItem", "ProfileListToolStripButton"
                        EasyInterfaceForm.ProfileMode = True
                        EasyInterfaceForm.NavigationMode = False
                        ' UpdateEasyInterface runs after both mode flags are set, so it sees the
                        ' new mode.
                        EasyInterfaceForm.UpdateEasyInterface()
                        FormInst = EasyInterfaceForm
                        ' The three easy-interface pairs act as a radio group: the chosen pair is
                        ' checked and the other two are unchecked.
                        ProfileListToolStripMenuItem.CheckState = CheckState.Checked
                        ProfileListToolStripButton.CheckState = CheckState.Checked
                        NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                        NavigationToolStripButton.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked

                    Case "NavigationToolStripMenuItem", "NavigationToolStripButton"
                        EasyInterfaceForm.ProfileMode = False
                        EasyInterfaceForm.NavigationMode = True
                        EasyInterfaceForm.UpdateEasyInterface()
                        FormInst = EasyInterfaceForm
                        ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                        ProfileListToolStripButton.CheckState = CheckState.Unchecked
                        NavigationToolStripMenuItem.CheckState = CheckState.Checked
                        NavigationToolStripButton.CheckState = CheckState.Checked
                        EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked

                    Case "EasyInterfaceToolStripButton", "EasyInterfaceToolStripMenuItem"
                        EasyInterfaceForm.ProfileMode = False
                        EasyInterfaceForm.NavigationMode = False
                        EasyInterfaceForm.UpdateEasyInterface()
                        FormInst = EasyInterfaceForm
                        ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                        ProfileListToolStripButton.CheckState = CheckState.Unchecked
                        NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                        NavigationToolStripButton.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripMenuItem.CheckState = CheckState.Checked
                        EasyInterfaceToolStripButton.CheckState = CheckState.Checked

                    Case "AssumptionToolStripButton", "AssumptionToolStripMenuItem"

                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        ' Reusing the workbook resets the filter to 0 on TreeViewInst, not on
                        ' IMDFileInst as the creation path does, and rebuilds the tree when the
                        ' filter changes (as after Tree View). The check marks are left unchanged.
                        If AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID <> 0 Then
                            AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID = 0
                            AssumptionForm.RefreshTreeView()
                        End If
                        FormInst = AssumptionForm
                        IsActivateFromMenu = True

                    Case "BusinessPlanToolStripMenuItem", "BusinessPlanToolStripButton"

                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        ' The tree is rebuilt only when the filter changes. For example, a window
                        ' filtered to 2 that gets a click tagged 3 sets 3 and refreshes, while a
                        ' second click tagged 3 does neither.
                        If AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID <> GrpFilterID Then
                            AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID = GrpFilterID

                            AssumptionForm.RefreshTreeView()
                        End If

                        FormInst = AssumptionForm

                        IsActivateFromMenu = True

                        ' The four plan-view pairs form their own radio group; this click checks
                        ' Business Plan and unchecks the rest.
                        BusinessPlanToolStripMenuItem.CheckState = CheckState.Checked
                        BusinessPlanToolStripButton.CheckState = CheckState.Checked

                        MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                        MilestonesToolStripButton.CheckState = CheckState.Unchecked

                        FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                        FinancialsToolStripButton.CheckState = CheckState.Unchecked

                        StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                        StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                    Case "MilestonesToolStripMenuItem", "MilestonesToolStripButton"

                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        ' Same rule as Business Plan: refresh only if the Tag-derived filter
                        ' differs from the tree's current one.
                        If AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID <> GrpFilterID Then
                            AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID = GrpFilterID

                            AssumptionForm.RefreshTreeView()
                        End If

                        FormInst = AssumptionForm
                        IsActivateFromMenu = True

                        BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                        BusinessPlanToolStripButton.CheckState = CheckState.Unchecked

                        MilestonesToolStripMenuItem.CheckState = CheckState.Checked
                        MilestonesToolStripButton.CheckState = CheckState.Checked

                        FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                        FinancialsToolStripButton.CheckState = CheckState.Unchecked

                        StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                        StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                    Case "FinancialsToolStripMenuItem", "FinancialsToolStripButton"

                        AssumptionForm.ModuleName = ToolStripItemInst.Name

                        ' A Financials item with no Tag gives filter 0, so it refreshes only if
                        ' the tree was filtered before.
                        If AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID <> GrpFilterID Then
                            AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID = GrpFilterID

                            AssumptionForm.RefreshTreeView()
                        End If

                        FormInst = AssumptionForm
                        IsActivateFromMenu = True

                        BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                        BusinessPlanToolStripButton.CheckState = CheckState.Unchecked

                        MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                        MilestonesToolStripButton.CheckState = CheckState.Unchecked

                        FinancialsToolStripMenuItem.CheckState = CheckState.Checked
                        FinancialsToolStripButton.CheckState = CheckState.Checked

                        StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                        StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                    Case "StrategicOverviewToolStripMenuItem", "StrategicOverviewToolStripButton"

                        AssumptionForm.ModuleName = ToolStripItemInst.Name
                        ' Strategic Overview follows the same compare, set and refresh order as
                        ' the other plan views.
                        If AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID <> GrpFilterID Then
                            AssumptionForm.IMDFileInst.TreeViewInst.GrpFilterID = GrpFilterID

                            AssumptionForm.RefreshTreeView()
                        End If

                        FormInst = AssumptionForm
                        IsActivateFromMenu = True

                        BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                        BusinessPlanToolStripButton.CheckState = CheckState.Unchecked

                        MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                        MilestonesToolStripButton.CheckState = CheckState.Unchecked

                        FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                        FinancialsToolStripButton.CheckState = CheckState.Unchecked

                        StrategicOverviewToolStripMenuItem.CheckState = CheckState.Checked
                        StrategicOverviewToolStripButton.CheckState = CheckState.Checked

                    ' Module windows are reused as stored, with no extra configuration.
                    Case "Module1ToolStripMenuItem", "Module1ToolStripButton"
                        FormInst = Module1Form
                    Case "Module2ToolStripMenuItem", "Module2ToolStripButton"
                        FormInst = Module2Form
                    Case "Module3ToolStripMenuItem", "Module3ToolStripButton"
                        FormInst = Module3Form
                End Select

            End If

            ' Runs after the window is shown or reconfigured, so AutomaticClickTreeNode acts on
            ' the form in its final state for this view.
            If IsActivateFromMenu Then
                AssumptionForm.AutomaticClickTreeNode()
                ' If the main editor is showing a report or report template, the form's own
                ' close-report button is clicked, so the view opens on tree content rather than a
                ' report.
                If AssumptionForm.MTern.Tag = "Report" Or AssumptionForm.MTern.Tag = "RTemplate" Then
                    AssumptionForm.CloseReportToolStripButton.PerformClick()
                End If

            End If

            ' Every target is maximized, whether it was new or reused.
            FormInst.WindowState = FormWindowState.Maximized

            FormInst.BringToFront()
            OnMdiChildActivate(EventArgs.Empty)

            ' The cover and progress panels are hidden only on the normal path; the Catch below
            ' does not hide them.
            TmpMainPanel.Visible = False
            ProgressBarPanel.Visible = False
        Catch ex As Exception

            ' Any failure in the save, guard or window setup lands here and is shown with the
            ' handler's name as the caption.
            MessageBox.Show(ex.Message, "Error in Module1ToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        ' Runs after both the normal path and a caught error, but not after the Exit Sub in the
        ' profile guards.
        GC.Collect()
    End Sub

    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick
        ' Each timer tick forces PictureBox1 to repaint at once.
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' The easy-interface window reports the chosen profile. The ID and name stored here feed the
    ''' profile guards and are copied into IMDFileInst when frmMain is created.
    ''' </summary>
    Private Sub EasyInterfaceForm_SelectedNodeChanged(ByVal profileId As Integer, ByVal profileName As String) Handles EasyInterfaceForm.SelectedNodeChanged
        m_SelProfileID = profileId
        m_SelProfileName = profileName
    End Sub

    ''' <summary>
    ''' Only the ID is updated from the workbook window, so m_SelProfileName keeps the name the
    ''' easy-interface event last stored.
    ''' </summary>
    Private Sub AssumptionForm_SelectedNodeChanged(ByVal ProfileID As Integer) Handles AssumptionForm.SelectedNodeChanged
        m_SelProfileID = ProfileID
    End Sub

    ''' <summary>
    ''' Bound to the easy-interface window's Shown event but runs no code.
    ''' </summary>
    Private Sub EasyInterfaceForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles EasyInterfaceForm.Shown

    End Sub

    ''' <summary>
    ''' Each click builds a new tip dialog and stores it in m_TipofTheDayForm. ShowDialog blocks the
    ''' shell until the dialog closes.
    ''' </summary>
    Private Sub TipOfTheDayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipOfTheDayToolStripMenuItem.Click
        m_TipofTheDayForm = New frmTipoftheDay
        m_TipofTheDayForm.ShowDialog()
    End Sub


End Class
