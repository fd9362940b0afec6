Imports QAProduct.clsCommonMod
Imports System.Windows.Forms
Imports System.IO
Imports System
Imports SpreadsheetGear
Imports System.Drawing.Color
Imports SpreadsheetGear.Windows.Forms
Imports System.Drawing.Drawing2D
Imports BRADANOR_Product_Activation.clsActivation
Partial Public Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm
    ''' <summary>
    ''' Handles a request from the Easy Interface form to open a section. For the MP product with
    ''' "WriteThePlan", it does not open a fixed form. It finds the node's parent in TreeNodes,
    ''' reads the parent's GrpFilterID, and clicks the navigation drop-down item whose Tag equals
    ''' that group. All other requests fall through to the Select Case below, which maps the form
    ''' name to a menu item.
    ''' </summary>
    Private Sub EasyInterfaceForm_LaunchChildForm(ByVal FormName As String, ByVal NodeID As Integer) Handles EasyInterfaceForm.LaunchChildForm
        If (gbProdType = ProductType.MP And FormName = "WriteThePlan") Then
            'Will jump into the required node
            Dim MyDT As DataTable
            ' The NodeID must exist in TreeNodes: an empty result makes Rows(0) throw before any
            ' navigation happens.
            MyDT = EasyInterfaceForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE NodeID = " & NodeID)
            Dim ParentNodeID As Integer = MyDT.Rows(0)("PNodeID")
            ' MyDT is reused, so from here on it holds the parent row. The message below therefore
            ' names the parent node, not the node that was clicked.
            MyDT = EasyInterfaceForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE NodeID = " & ParentNodeID)
            Dim GrpID As Integer
            ' A NULL GrpFilterID is treated as 0, which sends the request to the message branch
            ' instead of the button search.
            If IsDBNull(MyDT.Rows(0)("GrpFilterID")) = True Then
                GrpID = 0
            Else
                GrpID = MyDT.Rows(0)("GrpFilterID")
            End If
            ' Example: a parent with GrpFilterID 3 clicks the drop-down item tagged 3. If no item
            ' carries Tag 3, the loop ends quietly and m_NodeID keeps its old value.
            If GrpID > 0 Then
                For i As Integer = 0 To NavigationToolStripDropDownButton.DropDownItems.Count - 1
                    Dim btn As ToolStripItem = NavigationToolStripDropDownButton.DropDownItems.Item(i)
                    If btn.Tag = GrpID Then
                        ' m_NodeID is set before PerformClick, so the Click handler the button
                        ' raises can already read which node to jump to.
                        m_NodeID = NodeID
                        btn.PerformClick()
                        Exit For
                    End If
                Next
            Else
                MessageBox.Show("The group of [" & MyDT.Rows(0)("NodeName") & "] does not belong to any buttons in the above." & ControlChars.NewLine & "Please, set this group to a button first.", m_ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            ' Leaves here so that an MP "WriteThePlan" request is never also handled by the
            ' generic "WriteThePlan" case below.
            Exit Sub
        End If
        Select Case FormName
            Case "WriteThePlan"
                m_NodeID = NodeID
                ' The shared toolstrip handler is called directly, with the menu item as sender.
                ' That handler decides what to open from the sender it receives, so the item
                ' passed here picks the form.
                Module1ToolStripButton_Click(AssumptionToolStripMenuItem, EventArgs.Empty)
            Case "frmEasyInterface"
                Module1ToolStripButton_Click(EasyInterfaceToolStripMenuItem, EventArgs.Empty)
            Case "BusinessPlan"
                m_NodeID = NodeID
                BusinessPlanToolStripMenuItem.PerformClick()
            Case "Milestones"
                m_NodeID = NodeID
                MilestonesToolStripMenuItem.PerformClick()
            Case "Financials"
                m_NodeID = NodeID
                FinancialsToolStripMenuItem.PerformClick()
            Case "StrategicOverview"
                m_NodeID = NodeID
                StrategicOverviewToolStripMenuItem.PerformClick()
            ' Opening a new plan needs no node, so m_NodeID is left unchanged in this case.
            Case "OpenNewPlan"
                OpenNewPlanToolStripMenuItem.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Switches the main window to a file that was just saved under a new name. The new path must
    ''' be stored in NewOpenForm before CloseAll runs, because StoreRecentFileList below reads the
    ''' same IMDFilePath. After closing every child, it rebuilds menu visibility from the module
    ''' list and records the file as recent. It then shows the client and wizard menus when they
    ''' apply, and opens the Easy Interface last.
    ''' </summary>
    Public Sub OpenSavedAsTemplateFile(ByVal SavedAsTemplPath As String)
        NewOpenForm.IMDFilePath = SavedAsTemplPath
        CloseAllToolStripMenuItem_Click(Me, EventArgs.Empty)
        ' Each menu item is looked up by its Text, so the Text must match a BtnModule.Name exactly
        ' for the item to become visible.
        ProfileListToolStripMenuItem.Visible = CheckIfVisibleOrNot(ProfileListToolStripMenuItem.Text)
        NavigationToolStripMenuItem.Visible = CheckIfVisibleOrNot(NavigationToolStripMenuItem.Text)
        EasyInterfaceToolStripMenuItem.Visible = CheckIfVisibleOrNot(EasyInterfaceToolStripMenuItem.Text)
        AssumptionToolStripMenuItem.Visible = CheckIfVisibleOrNot(AssumptionToolStripMenuItem.Text)
        BusinessPlanToolStripMenuItem.Visible = CheckIfVisibleOrNot(BusinessPlanToolStripMenuItem.Text)
        MilestonesToolStripMenuItem.Visible = CheckIfVisibleOrNot(MilestonesToolStripMenuItem.Text)
        FinancialsToolStripMenuItem.Visible = CheckIfVisibleOrNot(FinancialsToolStripMenuItem.Text)
        StrategicOverviewToolStripMenuItem.Visible = CheckIfVisibleOrNot(StrategicOverviewToolStripMenuItem.Text)
        Module1ToolStripMenuItem.Visible = CheckIfVisibleOrNot(Module1ToolStripMenuItem.Text)
        Module2ToolStripMenuItem.Visible = CheckIfVisibleOrNot(Module2ToolStripMenuItem.Text)
        Module3ToolStripMenuItem.Visible = CheckIfVisibleOrNot(Module3ToolStripMenuItem.Text)
        ToolStrip1.Visible = True
        StoreRecentFileList(NewOpenForm.RecentFilesListBox, NewOpenForm.IMDFilePath)
        ' IsNewPiracy selects where the edition is read from: the activation instance or
        ' MyAppInfo. Both branches apply the same rule: Consultant and ConsultantAuthor editions
        ' get the client details menu.
        If IsNewPiracy = True Then
            If m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant Or m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
                ' This branch only ever makes the item visible. For other editions it keeps
                ' whatever visibility it already had.
                ClientDetailsToolStripMenuItem.Visible = True
            End If
        Else
            If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                ClientDetailsToolStripMenuItem.Visible = True
            End If
        End If
        ' The setup wizard menu and its separator are shown only for the MP product type and are
        ' never hidden here.
        If gbProdType = ProductType.MP Then
            PreliminarySetupWizardToolStripMenuItem.Visible = True
            ToolStripSeparator19.Visible = True
        End If
        ' The Easy Interface is opened after all menus are set, so it starts with the final menu
        ' state of the new file.
        Module1ToolStripButton_Click(EasyInterfaceToolStripMenuItem, EventArgs.Empty)
    End Sub
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        ' The same plan dialog serves both New and Open; 0 is passed from the New menu and 1 from
        ' the Open menu.
        ShowNewOpenPlan(0)
    End Sub
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        ShowNewOpenPlan(1)
    End Sub
    ''' <summary>
    ''' Opens the module form that matches the tree the user worked in. The tree's name and its
    ''' selected node text are stored first, so the module form has them when it is shown.
    ''' SelectedNode must not be Nothing, or reading its Text throws.
    ''' </summary>
    Private Sub EasyInterfaceForm_LaunchModuleForm(ByVal TreeCtrl As Crownwood.DotNetMagic.Controls.TreeControl) Handles EasyInterfaceForm.LaunchModuleForm
        ModuleFormSelected = TreeCtrl.Name
        ModuleFormSelNodeText = TreeCtrl.SelectedNode.Text
        Select Case TreeCtrl.Name
            Case "frmModule1"
                ' If that module form already exists, its tree selection is cleared before it is
                ' brought back through the shared toolstrip handler.
                If IsNothing(Module1Form) = False Then
                    Module1Form.TreeControl1.ClearSelection()
                End If
                Module1ToolStripButton_Click(Module1ToolStripMenuItem, EventArgs.Empty)
            Case "frmModule2"
                If IsNothing(Module2Form) = False Then
                    Module2Form.TreeControl1.ClearSelection()
                End If
                Module1ToolStripButton_Click(Module2ToolStripMenuItem, EventArgs.Empty)
            Case "frmModule3"
                If IsNothing(Module3Form) = False Then
                    Module3Form.TreeControl1.ClearSelection()
                End If
                Module1ToolStripButton_Click(Module3ToolStripMenuItem, EventArgs.Empty)
        End Select
    End Sub
    Private Sub UserGuideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserGuideToolStripMenuItem.Click
        ShowUserGuide()
        ' The progress panel is hidden after the guide is shown, so the guide never appears with a
        ' progress bar left over from earlier work.
        ProgressBarPanel.Visible = False
    End Sub
    ''' <summary>
    ''' Keeps a single user guide window. A new one is made only when none exists or the old one has
    ''' been closed and disposed; otherwise the same window is shown and brought to the front.
    ''' </summary>
    Public Sub ShowUserGuide()
        If IsNothing(m_UserGuideForm) = True Then
            m_UserGuideForm = New frmUserGuide(Me)
        ElseIf m_UserGuideForm.IsDisposed = True Then
            m_UserGuideForm = New frmUserGuide(Me)
        End If
        m_UserGuideForm.Show()
        m_UserGuideForm.BringToFront()
    End Sub
    ''' <summary>
    ''' Ignored while the Easy Interface is the active child, so a plan is never opened on top of
    ''' it. Otherwise Timer2 is started, so the open-plan dialog runs on a later tick, after this
    ''' event handler has returned.
    ''' </summary>
    Private Sub m_UserGuideForm_FireNewOpen() Handles m_UserGuideForm.FireNewOpen
        If Me.CheckMDIChildActivated("frmEasyInterface") = True Then
            Exit Sub
        End If
        Timer2.Enabled = True
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Turning the timer off first makes it fire exactly once for each FireNewOpen.
        Timer2.Enabled = False
        OpenNewPlanToolStripMenuItem_Click(sender, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Removes entries that no longer exist from the recent-file list in the encrypted settings
    ''' file. It decrypts the file to a temporary copy, reads slots 1 to 5, and keeps only paths
    ''' that still exist on disk. It then writes them back packed to the front, re-encrypts the copy
    ''' over the original, and deletes the copy. When the settings file is absent, nothing is done.
    ''' </summary>
    Private Sub VerifyRecentFile()
        Dim szRecentFile As String
        'Declare a listbox and insert existing recent files into it
        Dim RecentFilesListBox As New ListBox
        If System.IO.File.Exists(Application.StartupPath & "\" & SettingsINIFileName) = True Then
            ' A new GUID as the file name gives each call its own temporary copy in
            ' Decrypted_FileDir.
            Dim rndSettingsFileName As String = System.Guid.NewGuid.ToString
            If clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, Decrypted_FileDir & "\" & rndSettingsFileName & ".ini") = False Then
                Throw New Exception("File Decryption failed in routine 'VerifyRecentFile'.")
            End If
            ' Empty slots and paths that no longer exist on disk are skipped, so the list box
            ' holds between 0 and 5 valid paths, in their original order.
            For i As Integer = 1 To TotalNoOfRecentFiles
                szRecentFile = INIAcc.INIRead(Decrypted_FileDir & "\" & rndSettingsFileName & ".ini", "Recent Files", "File " & i.ToString, "")
                If String.IsNullOrEmpty(szRecentFile) = False Then
                    If System.IO.File.Exists(szRecentFile) = True Then
                        RecentFilesListBox.Items.Add(szRecentFile)
                    End If
                End If
            Next
            ' Example: File 1 exists, File 2 is missing and File 3 exists. They are written back
            ' as File 1 = old 1, File 2 = old 3, and Files 3 to 5 empty. Every slot is rewritten,
            ' so old entries never remain past the end of the list.
            For i As Integer = 1 To TotalNoOfRecentFiles
                If i <= RecentFilesListBox.Items.Count Then
                    szRecentFile = RecentFilesListBox.Items.Item(i - 1)
                Else
                    szRecentFile = ""
                End If
                INIAcc.INIWrite(Decrypted_FileDir & "\" & rndSettingsFileName & ".ini", "Recent Files", "File " & i.ToString, szRecentFile)
            Next
            'Encrypt Back
            If (clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & rndSettingsFileName & ".ini", Application.StartupPath & "\" & SettingsINIFileName)) = False Then
                Throw New Exception("File Encryption failed in routine 'VerifyRecentFile'.")
            End If
            If System.IO.File.Exists(Decrypted_FileDir & "\" & rndSettingsFileName & ".ini") = True Then

                Kill(Decrypted_FileDir & "\" & rndSettingsFileName & ".ini")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Continues startup once the setup dialogs are done. It cleans the recent-file list, hides the
    ''' splash picture and progress panel, and stops Timer6. For the MP product it shows the tip of
    ''' the day when that setting is on, and then shows the User Guide or the open-plan dialog. Any
    ''' exception skips the remaining steps without a message, and Timer6 is disabled on every path.
    ''' </summary>
    Private Sub KickOffMainProgram()
        Try
            VerifyRecentFile()
            ProgressBarPanel.Visible = True
            ProgressBarPanel.Refresh()

            ProgressBarPanel.Visible = False

            ProgressBarPanel.Visible = False
            PictureBox1.Visible = False
            Timer6.Enabled = False
            If (gbProdType = ProductType.MP And GlobalINIInst.TipofTheDay = True) Then
                m_TipofTheDayForm = New frmTipoftheDay
                m_TipofTheDayForm.ShowDialog()
            End If
            ' While Global.ini asks for it the User Guide comes first; closing it opens New/Open.
            If GlobalINIInst.DoDisplayUG Then
                ShowUserGuide()
            Else
                OpenNewPlanToolStripMenuItem_Click(Me, EventArgs.Empty)
            End If
        Catch ex As Exception
            Timer6.Enabled = False
        Finally
            Timer6.Enabled = False
        End Try
    End Sub
    ''' <summary>
    ''' KeepGoing False ends the whole program with End. When True, startup continues only if the
    ''' wizard was not started from the menu: the menu path sets IsFromMainProgram to True, so a
    ''' download started there does not start the program a second time.
    ''' </summary>
    Private Sub m_TemplateWizardForm_TemplateDownloadDone(ByVal KeepGoing As Boolean) Handles m_TemplateWizardForm.TemplateDownloadDone
        If KeepGoing = True Then
            If m_TemplateWizardForm.IsFromMainProgram = False Then
                KickOffMainProgram()
            End If
        Else
            End
        End If
    End Sub
    ''' <summary>
    ''' The access-key dialog must return OK before the template wizard opens. The key it collected
    ''' is passed on to the wizard as TAKey.
    ''' </summary>
    Private Sub DownloadTemplatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadTemplatesToolStripMenuItem.Click
        Dim m_VerifyTemplAccKey As New frmVerifyTemplAccKey
        m_VerifyTemplAccKey.MDIParent1Form = Me
        If m_VerifyTemplAccKey.ShowDialog() = Windows.Forms.DialogResult.OK Then
            m_TemplateWizardForm = New frmTemplateWizard
            m_TemplateWizardForm.MDIParent1Form = Me
            m_TemplateWizardForm.IsFromMainProgram = True
            m_TemplateWizardForm.TAKey = m_VerifyTemplAccKey.TAKey
            m_TemplateWizardForm.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Reacts to the client details form when it was shown during startup; forms opened from the
    ''' menu set IsFromMainProgram and are handled after ShowDialog instead. OK and Close mean the
    ''' same here. A Client user gets the client menu and the Easy Interface; any other user type
    ''' continues with the main startup. ProgramEnd quits the program.
    ''' </summary>
    Private Sub m_ClientDetailsForm_ClientDetailsFormFinished(ByVal FormDispType As frmClientDetails.FormDisposeType) Handles m_ClientDetailsForm.ClientDetailsFormFinished
        If FormDispType = frmClientDetails.FormDisposeType.OK Or FormDispType = frmClientDetails.FormDisposeType.Close Then
            If m_ClientDetailsForm.IsFromMainProgram = False Then
                If m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Client Then
                    ClientDetailsToolStripMenuItem.Visible = True
                    Module1ToolStripButton_Click(EasyInterfaceToolStripMenuItem, EventArgs.Empty)
                Else
                    KickOffMainProgram()
                End If
            End If
        ElseIf FormDispType = frmClientDetails.FormDisposeType.ProgramEnd Then
            End
        End If

    End Sub
    ''' <summary>
    ''' Works like the client details handler. During startup, OK or Close continues with the main
    ''' program, ProgramEnd quits, and a form opened from the menu is handled by the menu code.
    ''' </summary>
    Private Sub m_ConsultantDetailsForm_ConsultantDetailsFormFinished(ByVal FormDispType As frmConsultantDetails.FormDisposeType) Handles m_ConsultantDetailsForm.ConsultantDetailsFormFinished
        If FormDispType = frmConsultantDetails.FormDisposeType.OK Or FormDispType = frmConsultantDetails.FormDisposeType.Close Then
            If m_ConsultantDetailsForm.IsFromMainProgram = False Then
                KickOffMainProgram()
            End If
        ElseIf FormDispType = frmConsultantDetails.FormDisposeType.ProgramEnd Then
            End
        End If

    End Sub
    ''' <summary>
    ''' Reuses the client details form in Company mode. Because IsFromMainProgram is True, the
    ''' finished event above does nothing; the result is checked here once the modal dialog closes.
    ''' Only OK refreshes the client overview sheet, and only while the assumption form exists and
    ''' is not disposed.
    ''' </summary>
    Private Sub CompanyDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyDetailsToolStripMenuItem.Click
        m_ClientDetailsForm = New frmClientDetails
        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Company
        m_ClientDetailsForm.UserDetailsInst = New clsUserDetails
        m_ClientDetailsForm.IsFromMainProgram = True
        m_ClientDetailsForm.MDIParent1Form = Me
        m_ClientDetailsForm.ShowDialog()
        If m_ClientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.OK Then
            If IsNothing(AssumptionForm) = False Then
                If AssumptionForm.IsDisposed = False Then
                    AssumptionForm.UpdateClientOverviewWS()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as company details. An OK result refreshes the options sheet of an open assumption
    ''' form instead of the client overview.
    ''' </summary>
    Private Sub ConsultantDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultantDetailsToolStripMenuItem.Click
        m_ConsultantDetailsForm = New frmConsultantDetails
        m_ConsultantDetailsForm.UserDetailsInst = New clsUserDetails
        m_ConsultantDetailsForm.IsFromMainProgram = True
        m_ConsultantDetailsForm.MDIParent1Form = Me
        m_ConsultantDetailsForm.ShowDialog()
        If m_ConsultantDetailsForm.FormDispType = frmConsultantDetails.FormDisposeType.OK Then
            If IsNothing(AssumptionForm) = False Then
                If AssumptionForm.IsDisposed = False Then
                    AssumptionForm.UpdateOptionsWS()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Client mode also receives the open plan's file instance, so the Easy Interface form and its
    ''' IMDFileInst must already be loaded.
    ''' </summary>
    Private Sub ClientDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientDetailsToolStripMenuItem.Click
        m_ClientDetailsForm = New frmClientDetails
        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Client
        m_ClientDetailsForm.UserDetailsInst = New clsUserDetails
        m_ClientDetailsForm.IsFromMainProgram = True
        m_ClientDetailsForm.IMDFileInst = EasyInterfaceForm.IMDFileInst
        m_ClientDetailsForm.MDIParent1Form = Me
        m_ClientDetailsForm.ShowDialog()
        If m_ClientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.OK Then
            If IsNothing(AssumptionForm) = False Then
                If AssumptionForm.IsDisposed = False Then
                    AssumptionForm.UpdateClientOverviewWS()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks the update client whether a newer build exists, giving it the current plan path and the
    ''' activation instance. IsNewPiracy selects which product title and code are sent. If the user
    ''' answers Yes, ExecuteUpdate is called with the assembly name and current version. Under the
    ''' newer scheme with the CN product, a new configuration counts as an update too and reopens
    ''' the profile list.
    ''' </summary>
    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        m_UpdateClient = New clsOnlineUpdateClient
        m_UpdateClient.CNNPathFile = NewOpenForm.IMDFilePath
        m_UpdateClient.oActivation = m_ActivationInst
        If IsNewPiracy = True Then
            If m_UpdateClient.UpdateExists(m_ActivationInst.MyProdInfo.ProductTitle, m_ActivationInst.MyProdInfo.EditionCode, My.Application.Info.Version.ToString) = True Then
                If MessageBox.Show("Update is available for the product." & ControlChars.NewLine & "Would you like to update?", MyAppInfo.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    m_UpdateClient.ExecuteUpdate(My.Application.Info.AssemblyName, My.Application.Info.Version.ToString)
                End If
            Else
                If gbProdType = ProductType.CN Then
                    If m_UpdateClient.NewConfigIsExist = True Then
                        MessageBox.Show("There has been an update to your subcription.", m_ActivationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Module1ToolStripButton_Click(ProfileListToolStripMenuItem, EventArgs.Empty)
                    Else
                        MessageBox.Show("No updates available.", m_ActivationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                Else
                    MessageBox.Show("No updates available.", m_ActivationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Else
            If m_UpdateClient.UpdateExists(MyAppInfo.AppTitle, MyAppInfo.VersionCode, My.Application.Info.Version.ToString) = True Then
                If MessageBox.Show("Update is available for the product." & ControlChars.NewLine & "Would you like to update?", MyAppInfo.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    m_UpdateClient.ExecuteUpdate(My.Application.Info.AssemblyName, My.Application.Info.Version.ToString)
                End If
            Else
                'No Updates
                MessageBox.Show("No updates available.", MyAppInfo.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The update client can ask for shutdown; End stops the program at once, without normal form
    ''' closing.
    ''' </summary>
    Private Sub m_UpdateClient_endall() Handles m_UpdateClient.endall
        End
    End Sub
    Private Sub ProductRegistrationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductRegistrationToolStripMenuItem.Click
        ' IsAlreadyRegistered is read right after the check. Once it is True, the registration
        ' item and its separator are hidden for the rest of the session.
        Piracy.CheckRego(PSettingsINIFileName, Application.StartupPath, MyAppInfo.AppTitle, IsDemoVersion, "", IsAlreadyRegistered, True)
        If IsAlreadyRegistered = True Then
            ToolStripSeparator10.Visible = False
            ProductRegistrationToolStripMenuItem.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Saves the open plan under a new name. Demo versions only start Timer3, which shows the
    ''' evaluation message. When frmMain is active, unsaved work is offered first: a shown report
    ''' can be exported, and otherwise a changed worksheet or RTF node can be saved. The tree width
    ''' is stored too. The plan file is then copied to the chosen path, and that copy is opened as
    ''' the current plan.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim bIsReportEdit As Boolean
        Dim bIsSaveAsPerformed As Boolean
        Dim curControl As System.Windows.Forms.Control = Nothing
        If IsDemoVersion = True Then
            Timer3.Enabled = True
            Exit Sub
        End If
        Try
            If Not Me.ActiveMdiChild Is Nothing Then
                If Me.ActiveMdiChild.Name = "frmMain" Then
                    Dim m_FormMain As frmMain = Me.ActiveMdiChild
                    'Storing the last edited data
                    If m_FormMain.APanel.Controls.Count > 0 Then
                        curControl = m_FormMain.APanel.Controls(0)
                        ' The first control in the panel decides the mode. A "Report" tag means a
                        ' generated manual is on screen, so only the export question is asked.
                        If curControl.Tag = "Report" Then 'Before deleting components, need to export 
                            bIsReportEdit = True
                            ' No simply continues; either answer sets bIsReportEdit, which skips
                            ' the worksheet and RTF save prompts below.
                            Select Case MessageBox.Show("Would you like to export the manual you have generated?", ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                Case Windows.Forms.DialogResult.Yes
                                    m_FormMain.ExportReportToolStripMenuItem.PerformClick()
                                Case Windows.Forms.DialogResult.No
                            End Select
                        End If
                    End If
                    If bIsReportEdit = False Then
                        ' NodeID 0 means no tree node is loaded, so there is nothing to save. The
                        ' node type is compared in upper case, so "ws" and "WS" match alike.
                        If m_FormMain.TreeNodeInfo.NodeID <> 0 Then
                            If m_FormMain.TreeNodeInfo.NodeType.ToUpper = "WS" Then
                                If m_FormMain.IsWorkbookModified = True Then
                                    Select Case MessageBox.Show("Would you like to save the changes in Spread Sheets?", ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                        Case Windows.Forms.DialogResult.Yes
                                            EasyInterfaceForm.IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                                            If EasyInterfaceForm.IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_FormMain.IsWorkbookModified = False
                                        Case Windows.Forms.DialogResult.No
                                    End Select
                                End If
                            ElseIf m_FormMain.TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                                'Save last edited RTF Content
                                If m_FormMain.APanel.Controls.Count > 0 Then
                                    curControl = m_FormMain.APanel.Controls(0)
                                    If curControl.Tag = "RTF" Then
                                        ' A change in either editor is enough to ask. Yes saves
                                        ' the node's content through clsRTF, and No drops nothing
                                        ' here and continues to the copy.
                                        If m_FormMain.MTern.TerIsModified = True Or m_FormMain.QTern.TerIsModified = True Then
                                            Select Case MessageBox.Show("Would you like to save the changes?", ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                                Case Windows.Forms.DialogResult.Yes
                                                    m_FormMain.TempTern.Data = String.Empty
                                                    Dim RTFInst As clsRTF = New clsRTF(EasyInterfaceForm.IMDFileInst)
                                                    RTFInst.ParentForm = m_FormMain
                                                    RTFInst.SaveRTFFromTernToString(m_FormMain.TreeNodeInfo.NodeID)
                                                Case Windows.Forms.DialogResult.No
                                            End Select
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The tree width is saved whenever frmMain is active, whatever the user
                    ' answered above, so the new copy carries the current layout.
                    EasyInterfaceForm.IMDFileInst.TreeViewInst.SaveTreeViewWindowWidth(EasyInterfaceForm.IMDFileInst.DatabaseInst)
                End If
            End If

            ' The dialog starts in the current plan's folder and only lists files with the product
            ' extension.
            SaveFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(EasyInterfaceForm.IMDFileInst.IMDFilePath)
            SaveFileDialog1.Filter = ProdTitle & " File (*" & ProdFileExt & ")|*" & ProdFileExt
            If (SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK) Then
                ' The file is copied in two steps through the system temp folder, using the
                ' target's file name, and overwrites are allowed each time. Example: for target
                ' D:\Plans\A plus the extension, the file is first written to Temp\A plus the
                ' extension, then to the target, and the temp copy is then deleted.
                File.Copy(EasyInterfaceForm.IMDFileInst.IMDFilePath, My.Computer.FileSystem.SpecialDirectories.Temp & "\" & IO.Path.GetFileName(SaveFileDialog1.FileName), True)
                File.Copy(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & IO.Path.GetFileName(SaveFileDialog1.FileName), SaveFileDialog1.FileName, True)
                If File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & IO.Path.GetFileName(SaveFileDialog1.FileName)) = True Then
                    Kill(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & IO.Path.GetFileName(SaveFileDialog1.FileName))
                End If
                ' The flag is set once the copy is stored; the Finally block reads it to decide
                ' whether to open the new file. A failed copy leaves the open plan as it is.
                bIsSaveAsPerformed = True
                If Not curControl Is Nothing Then
                    curControl.Tag = ""
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveAsToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If bIsSaveAsPerformed = True Then
                ' Opening the saved file switches every form over to the new path, so further
                ' edits go to the copy and not to the original.
                OpenSavedAsTemplateFile(SaveFileDialog1.FileName)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A one-shot tick: the evaluation message box is shown modally, and only once for each Save As
    ''' attempt in a demo version.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False
        Dim m_EvalMsgBox As New frmEvalMsgBox
        m_EvalMsgBox.MDIParent1Form = Me
        m_EvalMsgBox.ShowDialog()
    End Sub
    Private Sub AssumptionForm_LaunchSaveAs() Handles AssumptionForm.LaunchSaveAs
        ' The assumption form's save request goes through the same handler, so demo checks and
        ' save prompts apply there too.
        SaveAsToolStripMenuItem_Click(Me, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Returns whether a menu item should be visible, based on the module list. The first BtnModule
    ''' whose Name exactly equals the item text decides, and Show is compared without regard to
    ''' case. Example: Show "yes" gives True and "No" gives False. If no module matches, the
    ''' function reaches its end without a Return and gives Boolean's default, False.
    ''' </summary>
    Public Function CheckIfVisibleOrNot(ByVal ItemText As String) As Boolean
        Dim BtnModule As BtnModule
        For i As Integer = 0 To m_ModulesArr.Count - 1
            BtnModule = m_ModulesArr(i)
            If BtnModule.Name = ItemText Then
                If BtnModule.Show.ToUpper = "YES" Then
                    Return True
                Else
                    Return False
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Disabled first so the check runs once. The result does not come back here: it arrives later
    ''' through the DblCheckActStatusComplete event. Only errors raised while starting the check are
    ''' shown here.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try
            Timer4.Enabled = False
            m_ActivationInst.DblCheckActivationStatus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Timer2_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub m_ActivationInst_DblCheckActStatusComplete(ByVal ActivationResult As clsActivation.ActivationResultStatus, ByVal rtnMsg As String) Handles m_ActivationInst.DblCheckActStatusComplete
        ' BeginInvoke queues the handler on the form's UI thread and returns at once. The object
        ' array must list the arguments in the handler's parameter order.
        Me.BeginInvoke(New DblChkHandler(AddressOf DblChkActStatusHandler), New Object() {ActivationResult, rtnMsg})
    End Sub
    ''' <summary>
    ''' Any result other than Activated shows its message, if there is one, and then ends the
    ''' program. Activated only shows a non-empty message and lets work go on.
    ''' </summary>
    Public Sub DblChkActStatusHandler(ByVal ActivationResult As clsActivation.ActivationResultStatus, ByVal rtnMsg As String)
        Select Case ActivationResult
            Case clsActivation.ActivationResultStatus.Activated
                If Not String.IsNullOrEmpty(rtnMsg) Then
                    MessageBox.Show(rtnMsg, m_ActivationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            Case Else
                If Not String.IsNullOrEmpty(rtnMsg) Then
                    MessageBox.Show(rtnMsg, m_ActivationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                End
        End Select
    End Sub
    Private Sub ProductActivationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductActivationToolStripMenuItem.Click
        ' The click only enables Timer5; nothing else is done in this handler.
        Timer5.Enabled = True
    End Sub
End Class
