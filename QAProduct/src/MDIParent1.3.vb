Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Data.DataSet
Imports System.Data.OleDb
Imports System.Reflection
Imports QAProduct.ImportExcelSheet

Partial Public Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


#Region "Variable declaration"

    '------------------------------------------------------------------'
    'Description:   Holds an instance of the classs clsactivation
    '               class. Used for obtaining Activation
    '------------------------------------------------------------------'

    '------------------------------------------------------------------'
    'Description:   Hold the module child forms
    '------------------------------------------------------------------'


#End Region

#Region "MDI Form Events"

    '------------------------------------------------------------------'
    'Description:   This method creates the MDI main window form
    'Params:        PSettingsINIFileName - name of Settings INI file
    '               in the Startup folder
    'Returns:       N/A
    'Date:          N/A
    'Modified:      5/10/2007
    'Remarks:       None
    '------------------------------------------------------------------'
    Public Sub New(ByVal PSettingsINIFileName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If IsNewPiracy Then
            ' The activation object is built only when IsNewPiracy is True; otherwise
            ' m_ActivationInst stays Nothing for the life of the form, so any later use of it has
            ' to allow for that. It gets the application startup folder together with the settings
            ' INI file name passed in. InitializeComponent has already run above, so the designer
            ' controls exist before activation setup starts.
            m_ActivationInst = New BRADANOR_Product_Activation.clsActivation(Application.StartupPath, PSettingsINIFileName)

            ' Only ProductType.CN sets GbProdType here; for any other gbProdType value the
            ' activation object keeps whatever GbProdType it had when it was constructed.
            If gbProdType = ProductType.CN Then
                ' Enum.GetName turns the enum member into its declared name as text, so GbProdType
                ' receives the string "CN" rather than the numeric value of ProductType.CN.
                m_ActivationInst.GbProdType = System.Enum.GetName(GetType(ProductType), ProductType.CN)
            End If
        End If
    End Sub


    '------------------------------------------------------------------'
    'Description:   Handles a change to a MDI child form.
    '               Checks the state of any menu items by checking the
    '               name of the current active child form
    'Params:        sender - object that raised the event
    '               e - events arguments
    'Returns:       N/A
    'Date:          N/A
    'Modified:      22/5/2012
    'Remarks:       None
    '------------------------------------------------------------------'
    Private Sub MDIParent1_MdiChildActivate(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles Me.MdiChildActivate

        'Check the new active form
        Dim frmMod1 As frmModule
        ' Only the local that matches the Case that runs is assigned. frmMod1 is reused for all
        ' three module windows because they share the frmModule type.
        Dim frmMainWindow As frmMain
        Dim frmEasyInterface As frmEasyInterface

        'this keeps the menu and toolbar details the same for both screens
        Try
            ToolStripManager.RevertMerge(ToolStrip)
        Catch ex As ArgumentNullException
            ' Mono throws this while no child's toolbar is merged (the first activation); .NET returns False.
        End Try

        ' RevertMerge has just removed the items merged from the previous child, so each branch
        ' below starts from the base toolbar and adds only the new child's ToolStrip1; without
        ' that revert, switching windows would pile up items from every child. Windows Forms also
        ' raises this event with ActiveMdiChild set to Nothing when the last child closes, which
        ' sends control to the Else branch that resets the shell.
        If Not Me.ActiveMdiChild Is Nothing Then

            'Changed for optimisation
            Select Case ActiveMdiChild.Name

                ' Dispatch is on the child's Name string, not its type. A child whose Name matches
                ' no Case gets only the reverted toolbar, and every menu check and visibility
                ' state stays as the previous activation left it.
                Case "frmEasyInterface"

                    'Hide the progress bar in case it is left showing
                    If frmWebPageProgress.IsDisposed = False Then
                        ' Because of the IsDisposed guard, a progress form that has already been
                        ' disposed is never touched. Every child branch repeats this check before
                        ' it merges toolbars.
                        frmWebPageProgress.Hide()
                    End If


                    'set the form variable
                    frmEasyInterface = DirectCast(ActiveMdiChild, frmEasyInterface)

                    'add the specific toolstrip items to the main tool strip
                    ToolStripManager.Merge(frmEasyInterface.ToolStrip1, Me.ToolStrip)

                    'check the specific sub-menu items
                    If frmEasyInterface.ProfileMode = True And _
                        frmEasyInterface.NavigationMode = False Then

                        'profile mode active
                        ProfileListToolStripMenuItem.CheckState = CheckState.Checked
                        ' Each client view has both a menu item and a toolbar button, and the two
                        ' are always set together so menu and toolbar agree. Example: ProfileMode
                        ' True with NavigationMode False checks only the profile pair and clears
                        ' the navigation and easy interface pairs.
                        ProfileListToolStripButton.CheckState = CheckState.Checked

                        'other sub-menu items
                        NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                        NavigationToolStripButton.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked

                    ElseIf frmEasyInterface.ProfileMode = False And _
                        frmEasyInterface.NavigationMode = True Then

                        ' Example: NavigationMode True with ProfileMode False checks only
                        ' NavigationToolStripMenuItem and NavigationToolStripButton, and clears
                        ' the profile and easy interface pairs.
                        ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                        ProfileListToolStripButton.CheckState = CheckState.Unchecked
                        NavigationToolStripMenuItem.CheckState = CheckState.Checked
                        NavigationToolStripButton.CheckState = CheckState.Checked
                        EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked

                    ElseIf frmEasyInterface.ProfileMode = False And _
                        frmEasyInterface.NavigationMode = False Then

                        'other sub-menu items
                        ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                        ' Both flags False selects the plain easy interface view, so its pair is
                        ' the one checked. When both flags are True no branch of this If runs, and
                        ' the three client pairs keep the check states they had before this
                        ' activation.
                        ProfileListToolStripButton.CheckState = CheckState.Unchecked
                        NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                        NavigationToolStripButton.CheckState = CheckState.Unchecked
                        EasyInterfaceToolStripMenuItem.CheckState = CheckState.Checked
                        EasyInterfaceToolStripButton.CheckState = CheckState.Checked

                    End If

                    ' Section items, module items and the new plan pair belong to other views, so
                    ' all of them are cleared while the client window is active. After this, only
                    ' client view pairs can show a check.
                    AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                    AssumptionToolStripButton.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                    MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                    MilestonesToolStripButton.CheckState = CheckState.Unchecked
                    FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                    FinancialsToolStripButton.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked
                    Module1ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module2ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module3ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module1ToolStripButton.CheckState = CheckState.Unchecked
                    Module2ToolStripButton.CheckState = CheckState.Unchecked
                    Module3ToolStripButton.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripButton.CheckState = CheckState.Unchecked

                    ' The client window gets the file commands New, Open and Save As, while the
                    ' Edit menu and ToolStripSeparator5 are hidden. Section and module windows
                    ' invert all five of these settings. MultiModuleSubscriptionToolStripMenuItem
                    ' is not touched in this branch, so it keeps whatever visibility it had.
                    FileMenu.Visible = True
                    NewToolStripMenuItem.Visible = True
                    OpenToolStripMenuItem.Visible = True
                    SaveAsToolStripMenuItem.Visible = True
                    ToolStripSeparator5.Visible = False
                    ' EditMenu is hidden for the client window and when no child is open, and
                    ' shown only for section and module windows.
                    EditMenu.Visible = False
                    ViewMenu.Visible = True
                    WindowsMenu.Visible = True
                    HelpMenu.Visible = True
                    ' The status bar progress bar is hidden in every branch of this handler,
                    ' including the state with no child open.
                    ToolStripProgressBar1.Visible = False

                ' For a section window, the window's ModuleName string decides which of the five
                ' section pairs is checked, while all client pairs and module pairs are cleared.
                Case "frmMain"

                    'Hide the progress bar in case it is left showing
                    If frmWebPageProgress.IsDisposed = False Then
                        ' This is the same disposed check as in the client branch. The section and
                        ' module branches each repeat it before their toolbar merge.
                        frmWebPageProgress.Hide()
                    End If
                    'set the form variable
                    frmMainWindow = DirectCast(ActiveMdiChild, frmMain)

                    'add the specific toolstrip items to the main tool strip
                    ToolStripManager.Merge(frmMainWindow.ToolStrip1, Me.ToolStrip)

                    'reset the state of the ClientMenu items
                    ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                    ProfileListToolStripButton.CheckState = CheckState.Unchecked
                    NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                    NavigationToolStripButton.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked

                    'for frmMain the modulename holds the module that should be checked
                    Select Case frmMainWindow.ModuleName

                        'check only the selected sub-menu item
                        Case "AssumptionToolStripMenuItem", "AssumptionToolStripButton"

                            ' ModuleName is matched against control names, and for each section
                            ' both the menu item name and the button name are accepted. If
                            ' ModuleName holds any other string, no case runs and the ten section
                            ' items keep their previous checks.
                            AssumptionToolStripMenuItem.CheckState = CheckState.Checked
                            AssumptionToolStripButton.CheckState = CheckState.Checked
                            BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                            MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                            MilestonesToolStripButton.CheckState = CheckState.Unchecked
                            FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                            FinancialsToolStripButton.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                        ' Each case writes all ten section items, not just the chosen pair, so a
                        ' check left over from a previously active section window is always
                        ' cleared.
                        Case "BusinessPlanToolStripMenuItem", "BusinessPlanToolStripButton"

                            AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                            AssumptionToolStripButton.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripMenuItem.CheckState = CheckState.Checked
                            BusinessPlanToolStripButton.CheckState = CheckState.Checked
                            MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                            MilestonesToolStripButton.CheckState = CheckState.Unchecked
                            FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                            FinancialsToolStripButton.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                        Case "MilestonesToolStripMenuItem", "MilestonesToolStripButton"

                            AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                            AssumptionToolStripButton.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                            MilestonesToolStripMenuItem.CheckState = CheckState.Checked
                            MilestonesToolStripButton.CheckState = CheckState.Checked
                            FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                            FinancialsToolStripButton.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                        ' Example: a window whose ModuleName is "FinancialsToolStripButton" lands
                        ' here. It checks FinancialsToolStripMenuItem and
                        ' FinancialsToolStripButton and clears the other eight section items.
                        Case "FinancialsToolStripMenuItem", "FinancialsToolStripButton"

                            AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                            AssumptionToolStripButton.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                            MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                            MilestonesToolStripButton.CheckState = CheckState.Unchecked
                            FinancialsToolStripMenuItem.CheckState = CheckState.Checked
                            FinancialsToolStripButton.CheckState = CheckState.Checked
                            StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                        Case "StrategicOverviewToolStripMenuItem", "StrategicOverviewToolStripButton"

                            AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                            AssumptionToolStripButton.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                            BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                            MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                            MilestonesToolStripButton.CheckState = CheckState.Unchecked
                            FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                            FinancialsToolStripButton.CheckState = CheckState.Unchecked
                            StrategicOverviewToolStripMenuItem.CheckState = CheckState.Checked
                            StrategicOverviewToolStripButton.CheckState = CheckState.Checked

                    End Select

                    'reset the state of the Module toolbar items
                    Module1ToolStripMenuItem.CheckState = CheckState.Unchecked
                    ' A section window is never a module window, so all six module items and the
                    ' new plan pair are cleared here, whichever section case ran.
                    Module2ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module3ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module1ToolStripButton.CheckState = CheckState.Unchecked
                    Module2ToolStripButton.CheckState = CheckState.Unchecked
                    Module3ToolStripButton.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripButton.CheckState = CheckState.Unchecked

                    'added for optimisation
                    FileMenu.Visible = True
                    ' Section windows hide New, Open and Save As and show the Edit menu with
                    ' ToolStripSeparator5, the reverse of the client window layout. The three
                    ' module branches below repeat this block word for word, so a change here
                    ' usually belongs there too.
                    NewToolStripMenuItem.Visible = False
                    OpenToolStripMenuItem.Visible = False
                    SaveAsToolStripMenuItem.Visible = False
                    ToolStripSeparator5.Visible = True
                    EditMenu.Visible = True
                    Dim x As Boolean = CustomiseSoftwareToolStripMenuItem.Visible
                    ViewMenu.Visible = True
                    WindowsMenu.Visible = True
                    HelpMenu.Visible = True
                    ' MultiModuleSubscriptionToolStripMenuItem is hidden for section windows,
                    ' module windows and the state with no child open. Only the client branch
                    ' leaves it as it was.
                    MultiModuleSubscriptionToolStripMenuItem.Visible = False
                    ToolStripProgressBar1.Visible = False

                ' Module windows share the frmModule class, so the cast is the same in all three
                ' cases and only the Name string says which module is active. frmMod1 holds the
                ' cast result in each case.
                Case "frmModule1"

                    'Hide the progress bar in case it is left showing
                    If frmWebPageProgress.IsDisposed = False Then
                        frmWebPageProgress.Hide()
                    End If

                    'set the form variable
                    frmMod1 = DirectCast(ActiveMdiChild, frmModule)

                    'add the specific toolstrip items to the main tool strip
                    ToolStripManager.Merge(frmMod1.ToolStrip1, Me.ToolStrip)

                    'reset the state of the menu items
                    ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                    ' Module windows clear every client and section pair. The only checks left
                    ' afterwards are those for the module pair set just below.
                    ProfileListToolStripButton.CheckState = CheckState.Unchecked
                    NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                    NavigationToolStripButton.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked
                    AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                    AssumptionToolStripButton.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                    MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                    MilestonesToolStripButton.CheckState = CheckState.Unchecked
                    FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                    FinancialsToolStripButton.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                    'check the Module 1 item and uncheck the other modules
                    Module1ToolStripMenuItem.CheckState = CheckState.Checked
                    ' Example: activating the window named "frmModule1" checks
                    ' Module1ToolStripMenuItem and Module1ToolStripButton and clears the Module2
                    ' and Module3 pairs, so the menu and toolbar point at the same module.
                    Module2ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module3ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module1ToolStripButton.CheckState = CheckState.Checked
                    Module2ToolStripButton.CheckState = CheckState.Unchecked
                    Module3ToolStripButton.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripButton.CheckState = CheckState.Unchecked

                    'added for optimisation
                    FileMenu.Visible = True
                    NewToolStripMenuItem.Visible = False
                    OpenToolStripMenuItem.Visible = False
                    SaveAsToolStripMenuItem.Visible = False
                    ToolStripSeparator5.Visible = True
                    EditMenu.Visible = True
                    Dim x As Boolean = CustomiseSoftwareToolStripMenuItem.Visible
                    ViewMenu.Visible = True
                    WindowsMenu.Visible = True
                    HelpMenu.Visible = True
                    MultiModuleSubscriptionToolStripMenuItem.Visible = False
                    ToolStripProgressBar1.Visible = False

                ' This case runs the same steps as frmModule1 with Module2 as the checked pair.
                ' The three module cases differ only in which pair is set to Checked, so a change
                ' to one usually needs the same change in the other two.
                Case "frmModule2"

                    'Hide the progress bar in case it is left showing
                    If frmWebPageProgress.IsDisposed = False Then
                        frmWebPageProgress.Hide()
                    End If

                    'set the form variable
                    frmMod1 = DirectCast(ActiveMdiChild, frmModule)

                    'add the specific toolstrip items to the main tool strip
                    ToolStripManager.Merge(frmMod1.ToolStrip1, Me.ToolStrip)

                    'reset the state of the menu items
                    ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                    ProfileListToolStripButton.CheckState = CheckState.Unchecked
                    NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                    NavigationToolStripButton.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked
                    AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                    AssumptionToolStripButton.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                    MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                    MilestonesToolStripButton.CheckState = CheckState.Unchecked
                    FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                    FinancialsToolStripButton.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                    'check the Module 2 item and uncheck the other modules
                    Module1ToolStripMenuItem.CheckState = CheckState.Unchecked
                    ' Example for this case: Module2ToolStripMenuItem and Module2ToolStripButton
                    ' end Checked, and the other four module items end Unchecked.
                    Module2ToolStripMenuItem.CheckState = CheckState.Checked
                    Module3ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module1ToolStripButton.CheckState = CheckState.Unchecked
                    Module2ToolStripButton.CheckState = CheckState.Checked
                    Module3ToolStripButton.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripButton.CheckState = CheckState.Unchecked

                    'added for optimisation
                    FileMenu.Visible = True
                    NewToolStripMenuItem.Visible = False
                    OpenToolStripMenuItem.Visible = False
                    SaveAsToolStripMenuItem.Visible = False
                    ToolStripSeparator5.Visible = True
                    EditMenu.Visible = True
                    Dim x As Boolean = CustomiseSoftwareToolStripMenuItem.Visible
                    ViewMenu.Visible = True
                    WindowsMenu.Visible = True
                    HelpMenu.Visible = True
                    MultiModuleSubscriptionToolStripMenuItem.Visible = False
                    ToolStripProgressBar1.Visible = False

                ' This case runs the same steps again with the Module3 pair checked.
                Case "frmModule3"

                    'Hide the progress bar in case it is left showing
                    If frmWebPageProgress.IsDisposed = False Then
                        frmWebPageProgress.Hide()
                    End If

                    'set the form variable
                    frmMod1 = DirectCast(ActiveMdiChild, frmModule)

                    'add the specific toolstrip items to the main tool strip
                    ToolStripManager.Merge(frmMod1.ToolStrip1, Me.ToolStrip)

                    'reset the state of the menu items
                    ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
                    ProfileListToolStripButton.CheckState = CheckState.Unchecked
                    NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
                    NavigationToolStripButton.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
                    EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked
                    AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
                    AssumptionToolStripButton.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
                    MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
                    MilestonesToolStripButton.CheckState = CheckState.Unchecked
                    FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
                    FinancialsToolStripButton.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
                    StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

                    'check the Module 3 item and uncheck the other modules
                    Module1ToolStripMenuItem.CheckState = CheckState.Unchecked
                    Module2ToolStripMenuItem.CheckState = CheckState.Unchecked
                    ' Module3 is checked on both the menu item and the toolbar button, matching
                    ' the Module1 and Module2 cases above.
                    Module3ToolStripMenuItem.CheckState = CheckState.Checked
                    Module1ToolStripButton.CheckState = CheckState.Unchecked
                    Module2ToolStripButton.CheckState = CheckState.Unchecked
                    Module3ToolStripButton.CheckState = CheckState.Checked
                    OpenNewPlanToolStripMenuItem.CheckState = CheckState.Unchecked
                    OpenNewPlanToolStripButton.CheckState = CheckState.Unchecked

                    'added for optimisation
                    FileMenu.Visible = True
                    NewToolStripMenuItem.Visible = False
                    OpenToolStripMenuItem.Visible = False
                    SaveAsToolStripMenuItem.Visible = False
                    ToolStripSeparator5.Visible = True
                    EditMenu.Visible = True
                    Dim x As Boolean = CustomiseSoftwareToolStripMenuItem.Visible
                    ViewMenu.Visible = True
                    WindowsMenu.Visible = True
                    HelpMenu.Visible = True
                    MultiModuleSubscriptionToolStripMenuItem.Visible = False
                    ToolStripProgressBar1.Visible = False

            End Select

        Else

            ' With no child open, TmpMainPanel is shown in place of a child window, and every view
            ' pair is cleared because no window is left to reflect.
            TmpMainPanel.Visible = True

            'reset the state of the menu items
            ProfileListToolStripMenuItem.CheckState = CheckState.Unchecked
            ' All 24 check items are cleared across this branch: 6 client, 10 section, 6 module
            ' and the 2 new plan items. The next child activation checks the right ones again.
            ProfileListToolStripButton.CheckState = CheckState.Unchecked
            NavigationToolStripMenuItem.CheckState = CheckState.Unchecked
            NavigationToolStripButton.CheckState = CheckState.Unchecked
            EasyInterfaceToolStripMenuItem.CheckState = CheckState.Unchecked
            EasyInterfaceToolStripButton.CheckState = CheckState.Unchecked
            AssumptionToolStripMenuItem.CheckState = CheckState.Unchecked
            AssumptionToolStripButton.CheckState = CheckState.Unchecked
            BusinessPlanToolStripMenuItem.CheckState = CheckState.Unchecked
            BusinessPlanToolStripButton.CheckState = CheckState.Unchecked
            MilestonesToolStripMenuItem.CheckState = CheckState.Unchecked
            MilestonesToolStripButton.CheckState = CheckState.Unchecked
            FinancialsToolStripMenuItem.CheckState = CheckState.Unchecked
            FinancialsToolStripButton.CheckState = CheckState.Unchecked
            StrategicOverviewToolStripMenuItem.CheckState = CheckState.Unchecked
            StrategicOverviewToolStripButton.CheckState = CheckState.Unchecked

            ' The module and new plan pairs are cleared too, so after this branch no view item in
            ' the menus or toolbar shows a check.
            Module1ToolStripMenuItem.CheckState = CheckState.Unchecked
            Module2ToolStripMenuItem.CheckState = CheckState.Unchecked
            Module3ToolStripMenuItem.CheckState = CheckState.Unchecked
            Module1ToolStripButton.CheckState = CheckState.Unchecked
            Module2ToolStripButton.CheckState = CheckState.Unchecked
            Module3ToolStripButton.CheckState = CheckState.Unchecked
            OpenNewPlanToolStripMenuItem.CheckState = CheckState.Unchecked
            OpenNewPlanToolStripButton.CheckState = CheckState.Unchecked

            ' The empty shell keeps File with New and Open, plus the View and Help menus. It hides
            ' Save As, the Edit menu, ToolStripSeparator5 and the Windows menu.
            FileMenu.Visible = True
            NewToolStripMenuItem.Visible = True
            OpenToolStripMenuItem.Visible = True
            SaveAsToolStripMenuItem.Visible = False
            ToolStripSeparator5.Visible = False
            EditMenu.Visible = False
            ViewMenu.Visible = True
            ' Besides the menus the child branches manage, this branch also hides the client
            ' details entry, the setup wizard entry and ToolStripSeparator19. No child branch of
            ' this handler sets these back to visible.
            ClientDetailsToolStripMenuItem.Visible = False
            PreliminarySetupWizardToolStripMenuItem.Visible = False
            ToolStripSeparator19.Visible = False
            ' WindowsMenu is hidden only here; every child branch above makes it visible again.
            WindowsMenu.Visible = False
            HelpMenu.Visible = True
            MultiModuleSubscriptionToolStripMenuItem.Visible = False
            ProfileListToolStripMenuItem.Visible = False
            NavigationToolStripMenuItem.Visible = False
            EasyInterfaceToolStripMenuItem.Visible = False

            ' The view items are hidden here, not just unchecked, and ToolStrip1 is hidden as
            ' well. No Case above sets Visible back to True on any of them, so reshowing them does
            ' not happen in this handler.
            AssumptionToolStripMenuItem.Visible = False
            BusinessPlanToolStripMenuItem.Visible = False
            MilestonesToolStripMenuItem.Visible = False
            FinancialsToolStripMenuItem.Visible = False
            StrategicOverviewToolStripMenuItem.Visible = False
            Module1ToolStripMenuItem.Visible = False
            Module2ToolStripMenuItem.Visible = False
            Module3ToolStripMenuItem.Visible = False
            ToolStrip1.Visible = False
            ToolStripProgressBar1.Visible = False

        End If

    End Sub

#End Region

#Region "Menu and Toolbar Events"



    '------------------------------------------------------------------'
    'Description:   Handles the about menu item.
    '               Displays a copyright information form
    'Params:        sender - object that raised the event
    '               e - protected and friend items of the object that raised the event
    'Returns:       N/A
    'Date:          N/A
    'Modified:      N/A
    'Remarks:       None
    '------------------------------------------------------------------'
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click


        ' The reference to this main window is assigned to AboutBox before ShowDialog, so it is in
        ' place when the dialog opens. ShowDialog then blocks this handler until the about box
        ' closes.
        AboutBox.MDIParent1Form = Me

        'launch the copyright information form
        AboutBox.ShowDialog()

    End Sub

    '------------------------------------------------------------------'
    'Params:        sender - object that raised the event
    '               e - protected and friend items of the object that raised the event
    'Returns:       N/A
    'Date:          N/A
    'Modified:      N/A
    'Remarks:       None
    '------------------------------------------------------------------'
    Private Sub CustomiseSoftwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomiseSoftwareToolStripMenuItem.Click

    End Sub

    '------------------------------------------------------------------'
    'Description:   Displays the help PDF
    'Params:        sender - object that raised the event
    '               e - protected and friend items of the object that raised the event
    'Returns:       N/A
    'Date:          11/09/2007
    'Modified:      N/A
    'Remarks:       None
    '------------------------------------------------------------------'
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click

        'display the help PDF
        LaunchHelpPDF()

    End Sub

    '------------------------------------------------------------------'
    'Description:   Handles the menu option and toolbar button
    '               and create a new open plan
    'Params:        sender - object that raised the event
    '               e - protected and friend items of the object that raised the event
    'Returns:       N/A
    'Date:          30/08/2006
    'Modified:      
    '   03/06/2008: Pass the ShowNewOpenPlan function an integer indicating which toolbar opened this form
    '
    'Remarks:       None
    '------------------------------------------------------------------'
    Private Sub OpenNewPlanToolStripMenuItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles OpenNewPlanToolStripMenuItem.Click, _
               OpenNewPlanToolStripButton.Click


        ' The menu item and the toolbar button both run this handler, and sender is not inspected.
        ' ShowNewOpenPlan therefore receives the same argument 1 whichever control was clicked.
        ShowNewOpenPlan(1)

    End Sub


#End Region

End Class
