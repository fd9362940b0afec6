Option Strict Off
Option Explicit On

Imports Crownwood.DotNetMagic.Forms
Imports System.IO

Partial Public Class MDIParent1
    Inherits DotNetMagicForm

    Private WithEvents EasyInterfaceForm As frmEasyInterface
    Private WithEvents AssumptionForm As frmMain
    Private WithEvents m_UserGuideForm As frmUserGuide
    Private WithEvents m_TemplateWizardForm As frmTemplateWizard
    Private WithEvents m_ClientDetailsForm As frmClientDetails
    Private WithEvents m_ConsultantDetailsForm As frmConsultantDetails
    Private WithEvents m_MPWizardForm As frmMPWizard
    Private WithEvents m_UpdateClient As clsOnlineUpdateClient
    Private WithEvents m_ActivationInst As BRADANOR_Product_Activation.clsActivation

    Public ReadOnly Property IsFirstEntryEver() As Boolean
        Get
            IsFirstEntryEver = m_IsFirstEntryEver
        End Get
    End Property

    Public ReadOnly Property SelProfileID() As Integer
        Get
            SelProfileID = m_SelProfileID
        End Get
    End Property

    Public ReadOnly Property ProdTitle() As String
        Get
            ProdTitle = m_ProdTitle
        End Get
    End Property

    Public Property NodeID() As Integer
        Get
            NodeID = m_NodeID
        End Get
        Set(ByVal value As Integer)
            m_NodeID = value
        End Set
    End Property

    Public Property ModuleFormSelected() As String
        Get
            ModuleFormSelected = m_ModuleFormSelected
        End Get
        Set(ByVal Value As String)
            m_ModuleFormSelected = Value
        End Set
    End Property

    Public Property ModuleFormSelNodeText() As String
        Get
            ModuleFormSelNodeText = m_ModuleFormSelNodeText
        End Get
        Set(ByVal Value As String)
            m_ModuleFormSelNodeText = Value
        End Set
    End Property

    Public ReadOnly Property ActivationInst() As BRADANOR_Product_Activation.clsActivation
        Get
            ActivationInst = m_ActivationInst
        End Get
    End Property

    Public WriteOnly Property pForm() As Form
        Set(ByVal Value As Form)
            m_pForm = Value
        End Set
    End Property

    Public WriteOnly Property QuickStartGuideHTMPath() As String
        Set(ByVal value As String)
            m_QuickStartGuideHTMPath = value
        End Set
    End Property

    Public WriteOnly Property FilePathArg() As String
        Set(ByVal value As String)
            m_FilePathArg = value
        End Set
    End Property

    'Common dialog functions
    '-----------------------
    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'This function only called when user specifies file to be opened on diagnostic start

    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' ToolStrip always follows the check mark. ToolStrip1 follows it only when the active child is
    ''' not named frmEasyInterface; otherwise it is only ever hidden here, never shown. For example,
    ''' checking the item while frmEasyInterface is active shows ToolStrip but leaves ToolStrip1 as
    ''' it was.
    ''' </summary>
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked
        If Not Me.ActiveMdiChild Is Nothing Then
            If Me.ActiveMdiChild.Name = "frmEasyInterface" Then
                If ToolBarToolStripMenuItem.Checked = False Then
                    ToolStrip1.Visible = ToolBarToolStripMenuItem.Checked
                End If
            Else
                ToolStrip1.Visible = ToolBarToolStripMenuItem.Checked
            End If
        Else
            If ToolBarToolStripMenuItem.Checked = False Then
                ToolStrip1.Visible = ToolBarToolStripMenuItem.Checked
            End If
        End If
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' Mono activates the child chosen from the window list after this event and raises no
    ''' MdiChildActivate (nor the child's Activated when it is still the parent's active control), so
    ''' the shell raises it once the choice is done.
    ''' </summary>
    Private Sub WindowsMenu_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles WindowsMenu.DropDownItemClicked
        BeginInvoke(New MethodInvoker(Sub() OnMdiChildActivate(EventArgs.Empty)))
    End Sub

    ''' <summary>
    ''' Children are matched by their Name string. Each frmMain gets ClosedByFileOpen set before
    ''' Close, so its own closing logic runs with that flag already True.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        Dim MainForm As frmMain
        For Each ChildForm As Form In Me.MdiChildren
            If ChildForm.Name = "frmMain" Then
                MainForm = CType(ChildForm, frmMain)
                MainForm.ClosedByFileOpen = True
            End If
            ChildForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Closes every MDI child named frmMain and forces a garbage collection after each one. The For
    ''' Each walks the array that MdiChildren returned when the loop started, so closing forms
    ''' inside the loop does not change what is being iterated.
    ''' </summary>
    Private Sub Close_frmMain()
        Dim ChildForm As Form
        For Each ChildForm In Me.MdiChildren
            If ChildForm.Name = "frmMain" Then
                ChildForm.Close()
                GC.Collect()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs after the main window closes, whether through ExitToolStripMenuItem or any other path.
    ''' The temporary quick start guide file is deleted before control passes to the splash screen.
    ''' </summary>
    Private Sub MDIParent1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'If program closes, kill temp template html object

        If File.Exists(m_QuickStartGuideHTMPath) Then
            ' Kill is the Visual Basic file delete; the File.Exists check above keeps it from
            ' being called on a missing path.
            Kill(m_QuickStartGuideHTMPath)
        End If

        Dim frmSplash As SplashScreen
        ' m_pForm must have been set through pForm to a SplashScreen before the window closes.
        ' CType throws for any other form type, and a Nothing value fails on the ExitProgram call.
        frmSplash = CType(m_pForm, SplashScreen)
        frmSplash.ExitProgram()                     '--only returns to this form when completely done with app

    End Sub

    ''' <summary>
    ''' Sets up menus by product type, edition, demo and activation state, sets the title, then
    ''' applies the module settings file. Last of all it starts Timer1, so later setup runs from
    ''' that timer once Load has returned.
    ''' </summary>
    Private Sub MDIParent1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Initial run of app parameters
        '------------------------------
        Label1.Text = ""

        ' The icon file is loaded from the Icons folder under the startup path; constructing the
        ' Icon throws if that file is missing.
        Me.Icon = New Icon(Application.StartupPath & "\Icons\" & ProdMainIconFName)

        FileMenu.Visible = True
        EditMenu.Visible = False
        ViewMenu.Visible = True
        WindowsMenu.Visible = False
        HelpMenu.Visible = True

        MultiModuleSubscriptionToolStripMenuItem.Visible = False
        UserGuideToolStripMenuItem.Visible = True
        HelpToolStripMenuItem.Visible = True
        ToolStripSeparator8.Visible = True

        ' Tip of the Day stays visible only for the MP product type.
        If gbProdType <> ProductType.MP Then
            TipOfTheDayToolStripMenuItem.Visible = False
        End If

        If gbProdType = ProductType.BT Then
            OpenNewPlanToolStripMenuItem.Text = "Open/New Letter"
            OpenNewPlanToolStripButton.Text = "Open/New Letter"
        End If

        ' The registration item and separator stay visible only for a non-NewPiracy copy that is
        ' neither registered nor a demo.
        If Not IsNewPiracy Then
            ProductActivationToolStripMenuItem.Visible = False       'only visible to NewPiracy customers
            If IsAlreadyRegistered = True Or IsDemoVersion = True Then 'turn off software registration possibility
                ToolStripSeparator10.Visible = False
                ProductRegistrationToolStripMenuItem.Visible = False
            End If
        Else
            ProductRegistrationToolStripMenuItem.Visible = False    'always false; to use product activation instead
            ProductActivationToolStripMenuItem.Visible = True
        End If

        ' This overrides the activation visibility set just above: the item ends up shown exactly
        ' when the copy is not a demo, whatever IsNewPiracy is. For example, a non-NewPiracy full
        ' copy first hides the item and then shows it again here.
        ProductActivationToolStripMenuItem.Visible = Not IsDemoVersion
        ToolStripSeparator9.Visible = Not IsDemoVersion
        ClientDetailsToolStripMenuItem.Visible = False
        PreliminarySetupWizardToolStripMenuItem.Visible = False
        ToolStripSeparator19.Visible = False

        ' The edition comes from MyAppInfo for non-NewPiracy copies and from the activation
        ' object's product info otherwise. In that second case m_ActivationInst must already be
        ' assigned when Load runs. Consultant and ConsultantAuthor editions get Consultant
        ' Details; every other edition gets Company Details.
        If Not IsNewPiracy Then
            If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                CompanyDetailsToolStripMenuItem.Visible = False
                ConsultantDetailsToolStripMenuItem.Visible = True
            Else
                CompanyDetailsToolStripMenuItem.Visible = True
                ConsultantDetailsToolStripMenuItem.Visible = False
            End If
        Else
            If m_ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Or m_ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Then
                CompanyDetailsToolStripMenuItem.Visible = False
                ConsultantDetailsToolStripMenuItem.Visible = True
            Else
                CompanyDetailsToolStripMenuItem.Visible = True
                ConsultantDetailsToolStripMenuItem.Visible = False
            End If
        End If

        SaveAsToolStripMenuItem.Visible = False
        PrintSetupToolStripMenuItem.Visible = False
        ToolStripSeparator5.Visible = False
        NewWindowToolStripMenuItem.Visible = False
        ArrangeIconsToolStripMenuItem.Visible = False
        CustomiseSoftwareToolStripMenuItem.Visible = False
        ToolStripSeparator7.Visible = False
        DownloadTemplatesToolStripMenuItem.Visible = False

        ' Hides the progress panel, shows the picture box and starts Timer6, with TmpMainPanel
        ' filling the client area.
        ProgressBarPanel.Visible = False
        PictureBox1.Visible = True
        Timer6.Enabled = True
        TmpMainPanel.Visible = True
        TmpMainPanel.Dock = DockStyle.Fill
        ToolStripProgressBar1.Visible = False

        'After splash screen...
        '----------------------
        If Not IsNewPiracy Then
            Me.Text = MyAppInfo.AppTitle
            m_ProdTitle = MyAppInfo.AppTitle
        Else
            Me.Text = m_ActivationInst.MyProdInfo.ProductTitle
            m_ProdTitle = m_ActivationInst.MyProdInfo.ProductTitle
            ' For NewPiracy copies the activation title is replaced for CN and MP. A CN demo, for
            ' example, gets "Consultant Navigator - Evaluation". BT keeps the activation title
            ' unchanged.
            If gbProdType = ProductType.CN Then
                m_ProdTitle = "Consultant Navigator" & IIf(IsDemoVersion = True, " - Evaluation", "")
                Me.Text = m_ProdTitle
            ElseIf gbProdType = ProductType.MP Then
                m_ProdTitle = "Master Plan" & IIf(IsDemoVersion = True, " - Evaluation", "")
                Me.Text = m_ProdTitle
            ElseIf gbProdType = ProductType.BT Then
            End If
        End If


        'needs to come before first call to ApplySoftwareConfig:
        m_ModulesArr = New ArrayList

        'set visibility of TB buttons will vary from prod type (Single profile to Multi profile)
        SetToolstripItemsByProdType()
        'Changes name and visibility of toolbar and menu.
        ApplySoftwareConfig()


        ' The module toolbar is hidden after ApplySoftwareConfig has already set the visibility of
        ' its individual buttons, so those settings take effect once the strip itself is shown.
        ToolStrip1.Visible = False
        'Set visibility of everything to false - make visible later after successful profile hit
        ProfileListToolStripMenuItem.Visible = False
        NavigationToolStripMenuItem.Visible = False
        EasyInterfaceToolStripMenuItem.Visible = False
        AssumptionToolStripMenuItem.Visible = False
        BusinessPlanToolStripMenuItem.Visible = False
        MilestonesToolStripMenuItem.Visible = False
        FinancialsToolStripMenuItem.Visible = False
        StrategicOverviewToolStripMenuItem.Visible = False
        Module1ToolStripMenuItem.Visible = False
        Module2ToolStripMenuItem.Visible = False
        Module3ToolStripMenuItem.Visible = False

        Timer1.Enabled = True 'Go to load form event

    End Sub
    ''' <summary>
    ''' Hides the toolbar buttons and separators that do not belong to the current product type,
    ''' then builds the button index list. The hiding must come first, because hidden buttons are
    ''' left out of m_TSButtonIdxArr, and ApplySoftwareConfig maps modules onto that list.
    ''' </summary>
    Private Sub SetToolstripItemsByProdType()

        'Set visibility of toolstrip items by product type
        Select Case gbProdType
            Case ProductType.MP
                Me.AssumptionToolStripButton.Visible = False
                Me.ToolStripSeparator3.Visible = False
            Case Else
                Me.NavigationToolStripButton.Visible = False
                Me.ToolStripSeparator6.Visible = False
                Me.BusinessPlanToolStripButton.Visible = False
                Me.ToolStripSeparator15.Visible = False
                Me.MilestonesToolStripButton.Visible = False
                Me.ToolStripSeparator16.Visible = False
                Me.FinancialsToolStripButton.Visible = False
                Me.ToolStripSeparator17.Visible = False
                Me.StrategicOverviewToolStripButton.Visible = False
                Me.ToolStripSeparator18.Visible = False
        End Select

        'notes: tb button always precedes text matched toolbar button - for clickability
        '
        'the TB button idx and corresponding text arrays are used for ApplySoftwareConfig
        'they must be initialized in either the load or post-load event (ApplySoftwareConfig relies on them)
        GetToolStripButtonIdxArr()

    End Sub
    ''' <summary>
    ''' Decrypts the settings file to a temporary GUID-named ini and seeds it from the toolbar if
    ''' Module 1 has no name. It then reads Module 1, 2 and so on until a section has no Name. Each
    ''' module renames its toolbar button and the matching Navigation drop-down item, sets their
    ''' visibility and is recorded in m_ModulesArr. The ini is then encrypted back over the
    ''' original. Any failure is reported in a message box, and the temporary file is removed in
    ''' every case.
    ''' </summary>
    Sub ApplySoftwareConfig()
        'This sub will work so long as ModulesArr and TSBttnArr is initialized once somewhere at program launch

        ' PURPOSE: To perform file operations on software configuration file (ModuleSettings.ini)
        ' CONTENT: Used to change the menu tab names of the classic toolbar.

        Dim Obj_MDIclsOpenNEWPlan As BtnModule
        Dim MDIBtnModule As Boolean     'Boolean temporary to capture
        Dim RndNumFName As String       'name of encrypted file

        Dim IniModuleName As String
        Dim IniModuleShow As String
        Dim iModule As Integer          'usually in reference to ModulesArr, but can be the length of enabled plans in the ini file...

        Dim tsbutton As ToolStripItem
        Dim tsButtonNext As ToolStripItem
        Dim tsmnuitem As ToolStripItem

        Dim IDXCount As Integer

        RndNumFName = ""

        Try
            If File.Exists(Application.StartupPath & "\" & SettingsINIFileName) Then

                'Reads the software configuration file (changes are made here)
                '-------------------------------------------------------------
                RndNumFName = Guid.NewGuid.ToString
                ' If decryption reports failure, the thrown exception goes to the Catch message
                ' box, and Finally still removes any partial temporary file.
                If clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, Decrypted_FileDir & "\" & RndNumFName & ".ini") = False Then
                    Throw New Exception("File Decryption failed!")
                End If

                ' A missing section or key yields the empty default, which is what triggers the
                ' seeding below.
                IniModuleName = INIAcc.INIRead(Decrypted_FileDir & "\" & RndNumFName & ".ini", "Module 1", "Name", "")

                'write default ini data if does not exist -- invoked on file reset (removal)
                If String.IsNullOrEmpty(IniModuleName) Then
                    ' Seeding uses the same filter as GetToolStripButtonIdxArr: visible, non-empty
                    ' text, and no OPEN or NEW in the upper-cased text. That keeps Module N
                    ' aligned with list entry N-1. For example, the visible buttons "Open/New
                    ' Plan", "Navigation" and "Business Plan" become Module 1=Navigation and
                    ' Module 2=Business Plan, each with Show=Yes.
                    For IDXCount = 0 To ToolStrip1.Items.Count - 1

                        tsbutton = ToolStrip1.Items.Item(IDXCount)

                        If Not String.IsNullOrEmpty(tsbutton.Text) Then

                            If tsbutton.Visible = True Then
                                If Not tsbutton.Text.ToUpper.Contains("OPEN") And Not (tsbutton.Text.ToUpper.Contains("NEW")) Then
                                    iModule += 1
                                    INIAcc.INIWrite(Decrypted_FileDir & "\" & RndNumFName & ".ini", "Module " & iModule.ToString, "Name", tsbutton.Text)
                                    INIAcc.INIWrite(Decrypted_FileDir & "\" & RndNumFName & ".ini", "Module " & iModule.ToString, "Show", "Yes")
                                End If
                            End If

                        End If

                    Next
                End If

                ' Resetting the counter and the list lets repeated calls rebuild the modules from
                ' scratch instead of appending to earlier results.
                iModule = 0
                m_ModulesArr.Clear()      'ready array for re-assignment

                'Put of INI file in the Modules array (allows for changes to occur to button displays)
                '-------------------------------------------------------------------------------------
                Do
                    'get the appropriate TB button: TB button always precedes the text matched toolstripmenuitem
                    iModule += 1

                    ' Sections are read in strict sequence, so a gap ends reading: if Module 3 has
                    ' no Name, Module 4 and later are never read.
                    IniModuleName = INIAcc.INIRead(Decrypted_FileDir & "\" & RndNumFName & ".ini", "Module " & iModule.ToString, "Name", "")
                    IniModuleShow = INIAcc.INIRead(Decrypted_FileDir & "\" & RndNumFName & ".ini", "Module " & iModule.ToString, "Show", "")

                    If Not String.IsNullOrEmpty(IniModuleName) Then
                        ' A name containing OPEN or NEW is skipped, but iModule has already
                        ' advanced, so that module's index slot is skipped as well.
                        If Not IniModuleName.ToUpper.Contains("OPEN") And Not (IniModuleName.ToUpper.Contains("NEW")) Then

                            'if here, we must assume every toolstrip item will have proper characterisitics
                            tsbutton = ToolStrip1.Items.Item(m_TSButtonIdxArr(iModule - 1))             ' - 1 the iModule b/c the array is 0-based, whereas the TB buttons are 1-based...
                            ' The menu item is looked up by the button's current text, so this
                            ' lookup must come before the rename below. If the ini lists more
                            ' modules than m_TSButtonIdxArr has entries, the index lookup throws
                            ' and the Catch reports it.
                            tsmnuitem = GetToolStripMenuItem(tsbutton.Text)
                            tsbutton.Text = IniModuleName

                            ' The Navigation drop-down item is renamed to match the button, so
                            ' later lookups by the new text still pair the two.
                            tsmnuitem.Text = IniModuleName

                            ' A missing or empty Show value, or Show="No", hides the button; any
                            ' other value counts as shown.
                            If String.IsNullOrEmpty(IniModuleShow) OrElse String.Equals(IniModuleShow.Trim, "No", StringComparison.OrdinalIgnoreCase) Then
                                MDIBtnModule = False
                            Else
                                MDIBtnModule = True
                            End If
                            tsbutton.Visible = MDIBtnModule

                            'this step is essential, for one, to manage connected plans...maybe
                            If m_TSButtonIdxArr(iModule - 1) + 1 < ToolStrip1.Items.Count Then
                                ' The item directly after the module button gets the same
                                ' visibility. For a button at index 3 in a six-item strip, item 4
                                ' is toggled; for a button at the last index there is no next
                                ' item, and the bounds check skips it.
                                tsButtonNext = ToolStrip1.Items.Item(m_TSButtonIdxArr(iModule - 1) + 1)
                                tsButtonNext.Visible = MDIBtnModule
                            End If

                            'there is one instance of the module array...
                            Obj_MDIclsOpenNEWPlan.Name = IniModuleName
                            ' The raw Show string is stored, not the Boolean derived from it.
                            Obj_MDIclsOpenNEWPlan.Show = IniModuleShow
                            m_ModulesArr.Add(Obj_MDIclsOpenNEWPlan)

                        End If
                    End If

                    ' The loop ends only after a blank Name has been read, so exactly one empty
                    ' section is probed past the last module.
                    If String.IsNullOrEmpty(IniModuleName) Then
                        Exit Do
                    End If
                Loop

                ' The temporary ini is always re-encrypted over the original, so defaults seeded
                ' above are saved for the next run.
                If clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & RndNumFName & ".ini", Application.StartupPath & "\" & SettingsINIFileName) = False Then
                    Throw New Exception("File Encryption failed!")
                End If

            End If

            ' Leaving from inside the Try still runs the Finally block.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ApplySoftwareConfig", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Runs on success and on failure, so no decrypted copy of the settings file remains on
            ' disk.
            If File.Exists(Decrypted_FileDir & "\" & RndNumFName & ".ini") Then
                Kill(Decrypted_FileDir & "\" & RndNumFName & ".ini")
            End If
        End Try

    End Sub
    'Now retrieve the menuitem in the classic menus that refers to the corresponding item in the toolstrip
    Private Function GetToolStripMenuItem(ByVal ItemName As String) As ToolStripMenuItem
        'This Function only works for the Navigation Tab.
        Dim foundToolStripItem As ToolStripItem = Nothing

        ' Linear scan of the Navigation drop-down items, comparing their text with ItemName and
        ' stopping at the first match.
        For order As Integer = 0 To NavigationToolStripDropDownButton.DropDownItems.Count - 1
            foundToolStripItem = NavigationToolStripDropDownButton.DropDownItems.Item(order)
            If foundToolStripItem.Text = ItemName Then
                Exit For
            End If
        Next

        ' When nothing matches, the loop ends holding the last drop-down item, so that item is
        ' returned. The result is Nothing only for an empty drop-down, and the cast throws if the
        ' item found is not a ToolStripMenuItem.
        GetToolStripMenuItem = CType(foundToolStripItem, ToolStripMenuItem)
    End Function
    ''' <summary>
    ''' Records the ToolStrip1 positions of visible items that have text and no OPEN or NEW in upper
    ''' case. Entry k of the list belongs to Module k+1 in the settings file. For example, the items
    ''' [Open/New(0), separator(1), Navigation(2), separator(3), Business Plan(4)] give the list [2,
    ''' 4].
    ''' </summary>
    Private Sub GetToolStripButtonIdxArr()
        'to get the array of indices of the toolbar buttons; 
        'this array refers to a consolidated ModulesArray via Enumeration
        'the array - function tries to find a matching toolstrip item to each array item

        Dim foundToolStripItem As ToolStripItem
        foundToolStripItem = Nothing

        ' A new list on each call means positions from an earlier toolbar layout never carry over.
        m_TSButtonIdxArr = New ArrayList            'reset array

        For order As Integer = 0 To ToolStrip1.Items.Count - 1
            foundToolStripItem = ToolStrip1.Items.Item(order)
            If Not String.IsNullOrEmpty(foundToolStripItem.Text) Then
                If foundToolStripItem.Visible = True Then
                    If Not foundToolStripItem.Text.ToUpper.Contains("OPEN") And Not (foundToolStripItem.Text.ToUpper.Contains("NEW")) Then
                        m_TSButtonIdxArr.Add(order)
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True as soon as any MDI child has exactly this Name, whether or not that child is
    ''' the active one.
    ''' </summary>
    Private Function CheckMDIChildActivated(ByVal FormName As String) As Boolean
        'loop through opened forms and detect the form by name, return true if activated

        Dim TmpStr As String

        For Each ChildForm As Form In Me.MdiChildren
            TmpStr = ChildForm.Name
            If TmpStr = FormName Then
                CheckMDIChildActivated = True
                Exit Function
            End If
        Next

        ' Reached only when no child matched, including when there are no MDI children at all.
        CheckMDIChildActivated = False

    End Function

End Class
