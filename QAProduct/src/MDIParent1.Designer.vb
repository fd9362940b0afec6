Partial Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParent1))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NavigationWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreliminarySetupWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.CustomiseSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultantDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserGuideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipOfTheDayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadTemplatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProductRegistrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductActivationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiModuleSubscriptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NavigationToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ProfileListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NavigationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EasyInterfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssumptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BusinessPlanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MilestonesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinancialsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StrategicOverviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Module1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Module2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Module3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenNewPlanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ProfileListToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.NavigationToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.EasyInterfaceToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssumptionToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BusinessPlanToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.MilestonesToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.FinancialsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.StrategicOverviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.Module1ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.Module2ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.Module3ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenNewPlanToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.TmpMainPanel = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ProgressBarPanel = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBarLabel = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.ModificationHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TmpMainPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProgressBarPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.ToolsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(35, 20)
        Me.FileMenu.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.NewToolStripMenuItem.Text = "&New..."
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.OpenToolStripMenuItem.Text = "&Open..."
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As..."
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.PrintSetupToolStripMenuItem.Text = "Print S&etup"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(124, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(37, 20)
        Me.EditMenu.Text = "&Edit"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem, Me.NavigationWindowToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(41, 20)
        Me.ViewMenu.Text = "&View"
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ToolBarToolStripMenuItem.Text = "&Toolbar"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.StatusBarToolStripMenuItem.Text = "&Status Bar"
        '
        'NavigationWindowToolStripMenuItem
        '
        Me.NavigationWindowToolStripMenuItem.Name = "NavigationWindowToolStripMenuItem"
        Me.NavigationWindowToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.NavigationWindowToolStripMenuItem.Text = "&Navigation Window"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreliminarySetupWizardToolStripMenuItem, Me.ToolStripSeparator19, Me.CustomiseSoftwareToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(44, 20)
        Me.ToolsMenu.Text = "&Tools"
        '
        'PreliminarySetupWizardToolStripMenuItem
        '
        Me.PreliminarySetupWizardToolStripMenuItem.Name = "PreliminarySetupWizardToolStripMenuItem"
        Me.PreliminarySetupWizardToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.PreliminarySetupWizardToolStripMenuItem.Text = "&Preliminary Setup Wizard..."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(202, 6)
        '
        'CustomiseSoftwareToolStripMenuItem
        '
        Me.CustomiseSoftwareToolStripMenuItem.Name = "CustomiseSoftwareToolStripMenuItem"
        Me.CustomiseSoftwareToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CustomiseSoftwareToolStripMenuItem.Text = "&Customise Software"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompanyDetailsToolStripMenuItem, Me.ClientDetailsToolStripMenuItem, Me.ConsultantDetailsToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'CompanyDetailsToolStripMenuItem
        '
        Me.CompanyDetailsToolStripMenuItem.Name = "CompanyDetailsToolStripMenuItem"
        Me.CompanyDetailsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.CompanyDetailsToolStripMenuItem.Text = "C&ompany Details..."
        '
        'ClientDetailsToolStripMenuItem
        '
        Me.ClientDetailsToolStripMenuItem.Name = "ClientDetailsToolStripMenuItem"
        Me.ClientDetailsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ClientDetailsToolStripMenuItem.Text = "Cl&ient Details..."
        '
        'ConsultantDetailsToolStripMenuItem
        '
        Me.ConsultantDetailsToolStripMenuItem.Name = "ConsultantDetailsToolStripMenuItem"
        Me.ConsultantDetailsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ConsultantDetailsToolStripMenuItem.Text = "Consult&ant Details..."
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(62, 20)
        Me.WindowsMenu.Text = "&Windows"
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.NewWindowToolStripMenuItem.Text = "&New Window"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.CascadeToolStripMenuItem.Text = "&Cascade"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.TileVerticalToolStripMenuItem.Text = "Tile &Vertical"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "Tile &Horizontal"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.CloseAllToolStripMenuItem.Text = "C&lose All"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ArrangeIconsToolStripMenuItem.Text = "&Arrange Icons"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserGuideToolStripMenuItem, Me.TipOfTheDayToolStripMenuItem, Me.HelpToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem, Me.ModificationHistoryToolStripMenuItem, Me.ToolStripSeparator7, Me.DownloadTemplatesToolStripMenuItem, Me.ToolStripSeparator10, Me.ProductRegistrationToolStripMenuItem, Me.ProductActivationToolStripMenuItem, Me.MultiModuleSubscriptionToolStripMenuItem, Me.ToolStripSeparator9, Me.CheckForUpdatesToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(40, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'UserGuideToolStripMenuItem
        '
        Me.UserGuideToolStripMenuItem.Name = "UserGuideToolStripMenuItem"
        Me.UserGuideToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.UserGuideToolStripMenuItem.Text = "User &Guide..."
        '
        'TipOfTheDayToolStripMenuItem
        '
        Me.TipOfTheDayToolStripMenuItem.Name = "TipOfTheDayToolStripMenuItem"
        Me.TipOfTheDayToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.TipOfTheDayToolStripMenuItem.Text = "Tip of the Day..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = CType(resources.GetObject("HelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.HelpToolStripMenuItem.Text = "&Help..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(204, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(204, 6)
        '
        'DownloadTemplatesToolStripMenuItem
        '
        Me.DownloadTemplatesToolStripMenuItem.Name = "DownloadTemplatesToolStripMenuItem"
        Me.DownloadTemplatesToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.DownloadTemplatesToolStripMenuItem.Text = "Download &Templates..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(204, 6)
        '
        'ProductRegistrationToolStripMenuItem
        '
        Me.ProductRegistrationToolStripMenuItem.Name = "ProductRegistrationToolStripMenuItem"
        Me.ProductRegistrationToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.ProductRegistrationToolStripMenuItem.Text = "Product &Registration..."
        '
        'ProductActivationToolStripMenuItem
        '
        Me.ProductActivationToolStripMenuItem.Name = "ProductActivationToolStripMenuItem"
        Me.ProductActivationToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.ProductActivationToolStripMenuItem.Text = "&Product Activation..."
        '
        'MultiModuleSubscriptionToolStripMenuItem
        '
        Me.MultiModuleSubscriptionToolStripMenuItem.Name = "MultiModuleSubscriptionToolStripMenuItem"
        Me.MultiModuleSubscriptionToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.MultiModuleSubscriptionToolStripMenuItem.Text = "Multi-Module Subscription..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(204, 6)
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "&Check for Updates..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NavigationToolStripDropDownButton, Me.ToolStripSeparator1})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1016, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NavigationToolStripDropDownButton
        '
        Me.NavigationToolStripDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NavigationToolStripDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfileListToolStripMenuItem, Me.NavigationToolStripMenuItem, Me.EasyInterfaceToolStripMenuItem, Me.AssumptionToolStripMenuItem, Me.BusinessPlanToolStripMenuItem, Me.MilestonesToolStripMenuItem, Me.FinancialsToolStripMenuItem, Me.StrategicOverviewToolStripMenuItem, Me.Module1ToolStripMenuItem, Me.Module2ToolStripMenuItem, Me.Module3ToolStripMenuItem, Me.OpenNewPlanToolStripMenuItem})
        Me.NavigationToolStripDropDownButton.Image = CType(resources.GetObject("NavigationToolStripDropDownButton.Image"), System.Drawing.Image)
        Me.NavigationToolStripDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NavigationToolStripDropDownButton.Name = "NavigationToolStripDropDownButton"
        Me.NavigationToolStripDropDownButton.Size = New System.Drawing.Size(29, 22)
        Me.NavigationToolStripDropDownButton.Text = "ToolStripDropDownButton1"
        Me.NavigationToolStripDropDownButton.ToolTipText = "Navigate"
        '
        'ProfileListToolStripMenuItem
        '
        Me.ProfileListToolStripMenuItem.Image = CType(resources.GetObject("ProfileListToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProfileListToolStripMenuItem.Name = "ProfileListToolStripMenuItem"
        Me.ProfileListToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ProfileListToolStripMenuItem.Text = "Profiles"
        '
        'NavigationToolStripMenuItem
        '
        Me.NavigationToolStripMenuItem.Image = CType(resources.GetObject("NavigationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NavigationToolStripMenuItem.Name = "NavigationToolStripMenuItem"
        Me.NavigationToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.NavigationToolStripMenuItem.Text = "Navigation"
        '
        'EasyInterfaceToolStripMenuItem
        '
        Me.EasyInterfaceToolStripMenuItem.Image = CType(resources.GetObject("EasyInterfaceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EasyInterfaceToolStripMenuItem.Name = "EasyInterfaceToolStripMenuItem"
        Me.EasyInterfaceToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.EasyInterfaceToolStripMenuItem.Text = "Easy Interface"
        '
        'AssumptionToolStripMenuItem
        '
        Me.AssumptionToolStripMenuItem.Image = CType(resources.GetObject("AssumptionToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AssumptionToolStripMenuItem.Name = "AssumptionToolStripMenuItem"
        Me.AssumptionToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AssumptionToolStripMenuItem.Text = "Write the Plan"
        '
        'BusinessPlanToolStripMenuItem
        '
        Me.BusinessPlanToolStripMenuItem.Image = CType(resources.GetObject("BusinessPlanToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BusinessPlanToolStripMenuItem.Name = "BusinessPlanToolStripMenuItem"
        Me.BusinessPlanToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.BusinessPlanToolStripMenuItem.Text = "Business Plan"
        '
        'MilestonesToolStripMenuItem
        '
        Me.MilestonesToolStripMenuItem.Image = CType(resources.GetObject("MilestonesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MilestonesToolStripMenuItem.Name = "MilestonesToolStripMenuItem"
        Me.MilestonesToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.MilestonesToolStripMenuItem.Text = "Milestones"
        '
        'FinancialsToolStripMenuItem
        '
        Me.FinancialsToolStripMenuItem.Image = CType(resources.GetObject("FinancialsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FinancialsToolStripMenuItem.Name = "FinancialsToolStripMenuItem"
        Me.FinancialsToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.FinancialsToolStripMenuItem.Text = "Financials"
        '
        'StrategicOverviewToolStripMenuItem
        '
        Me.StrategicOverviewToolStripMenuItem.Image = CType(resources.GetObject("StrategicOverviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StrategicOverviewToolStripMenuItem.Name = "StrategicOverviewToolStripMenuItem"
        Me.StrategicOverviewToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.StrategicOverviewToolStripMenuItem.Text = "Strategic Overview"
        '
        'Module1ToolStripMenuItem
        '
        Me.Module1ToolStripMenuItem.Image = CType(resources.GetObject("Module1ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Module1ToolStripMenuItem.Name = "Module1ToolStripMenuItem"
        Me.Module1ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.Module1ToolStripMenuItem.Text = "Module 1"
        '
        'Module2ToolStripMenuItem
        '
        Me.Module2ToolStripMenuItem.Image = CType(resources.GetObject("Module2ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Module2ToolStripMenuItem.Name = "Module2ToolStripMenuItem"
        Me.Module2ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.Module2ToolStripMenuItem.Text = "Module 2"
        '
        'Module3ToolStripMenuItem
        '
        Me.Module3ToolStripMenuItem.Image = CType(resources.GetObject("Module3ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Module3ToolStripMenuItem.Name = "Module3ToolStripMenuItem"
        Me.Module3ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.Module3ToolStripMenuItem.Text = "Module 3"
        '
        'OpenNewPlanToolStripMenuItem
        '
        Me.OpenNewPlanToolStripMenuItem.Image = CType(resources.GetObject("OpenNewPlanToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenNewPlanToolStripMenuItem.Name = "OpenNewPlanToolStripMenuItem"
        Me.OpenNewPlanToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.OpenNewPlanToolStripMenuItem.Text = "Open/New Plan"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1})
        Me.StatusStrip.AutoSize = False
        Me.StatusStrip.Location = New System.Drawing.Point(0, 712)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusStrip.Size = New System.Drawing.Size(1016, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(150, 16)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfileListToolStripButton, Me.ToolStripSeparator4, Me.NavigationToolStripButton, Me.ToolStripSeparator6, Me.EasyInterfaceToolStripButton, Me.ToolStripSeparator2, Me.AssumptionToolStripButton, Me.ToolStripSeparator3, Me.BusinessPlanToolStripButton, Me.ToolStripSeparator15, Me.MilestonesToolStripButton, Me.ToolStripSeparator16, Me.FinancialsToolStripButton, Me.ToolStripSeparator17, Me.StrategicOverviewToolStripButton, Me.ToolStripSeparator18, Me.Module1ToolStripButton, Me.ToolStripSeparator12, Me.Module2ToolStripButton, Me.ToolStripSeparator13, Me.Module3ToolStripButton, Me.ToolStripSeparator14, Me.OpenNewPlanToolStripButton, Me.ToolStripSeparator11})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 49)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1016, 25)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ProfileListToolStripButton
        '
        Me.ProfileListToolStripButton.Image = CType(resources.GetObject("ProfileListToolStripButton.Image"), System.Drawing.Image)
        Me.ProfileListToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfileListToolStripButton.Name = "ProfileListToolStripButton"
        Me.ProfileListToolStripButton.Size = New System.Drawing.Size(62, 22)
        Me.ProfileListToolStripButton.Text = "Profiles"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'NavigationToolStripButton
        '
        Me.NavigationToolStripButton.Image = CType(resources.GetObject("NavigationToolStripButton.Image"), System.Drawing.Image)
        Me.NavigationToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NavigationToolStripButton.Name = "NavigationToolStripButton"
        Me.NavigationToolStripButton.Size = New System.Drawing.Size(78, 22)
        Me.NavigationToolStripButton.Text = "Navigation"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'EasyInterfaceToolStripButton
        '
        Me.EasyInterfaceToolStripButton.Image = CType(resources.GetObject("EasyInterfaceToolStripButton.Image"), System.Drawing.Image)
        Me.EasyInterfaceToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EasyInterfaceToolStripButton.Name = "EasyInterfaceToolStripButton"
        Me.EasyInterfaceToolStripButton.Size = New System.Drawing.Size(98, 22)
        Me.EasyInterfaceToolStripButton.Text = "Easy Interface"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'AssumptionToolStripButton
        '
        Me.AssumptionToolStripButton.Image = CType(resources.GetObject("AssumptionToolStripButton.Image"), System.Drawing.Image)
        Me.AssumptionToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AssumptionToolStripButton.Name = "AssumptionToolStripButton"
        Me.AssumptionToolStripButton.Size = New System.Drawing.Size(95, 22)
        Me.AssumptionToolStripButton.Text = "Write the Plan"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'BusinessPlanToolStripButton
        '
        Me.BusinessPlanToolStripButton.Image = CType(resources.GetObject("BusinessPlanToolStripButton.Image"), System.Drawing.Image)
        Me.BusinessPlanToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BusinessPlanToolStripButton.Name = "BusinessPlanToolStripButton"
        Me.BusinessPlanToolStripButton.Size = New System.Drawing.Size(91, 22)
        Me.BusinessPlanToolStripButton.Text = "Business Plan"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'MilestonesToolStripButton
        '
        Me.MilestonesToolStripButton.Image = CType(resources.GetObject("MilestonesToolStripButton.Image"), System.Drawing.Image)
        Me.MilestonesToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MilestonesToolStripButton.Name = "MilestonesToolStripButton"
        Me.MilestonesToolStripButton.Size = New System.Drawing.Size(77, 22)
        Me.MilestonesToolStripButton.Text = "Milestones"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'FinancialsToolStripButton
        '
        Me.FinancialsToolStripButton.Image = CType(resources.GetObject("FinancialsToolStripButton.Image"), System.Drawing.Image)
        Me.FinancialsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FinancialsToolStripButton.Name = "FinancialsToolStripButton"
        Me.FinancialsToolStripButton.Size = New System.Drawing.Size(73, 22)
        Me.FinancialsToolStripButton.Text = "Financials"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'StrategicOverviewToolStripButton
        '
        Me.StrategicOverviewToolStripButton.Image = CType(resources.GetObject("StrategicOverviewToolStripButton.Image"), System.Drawing.Image)
        Me.StrategicOverviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StrategicOverviewToolStripButton.Name = "StrategicOverviewToolStripButton"
        Me.StrategicOverviewToolStripButton.Size = New System.Drawing.Size(119, 22)
        Me.StrategicOverviewToolStripButton.Text = "Strategic Overview"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'Module1ToolStripButton
        '
        Me.Module1ToolStripButton.Image = CType(resources.GetObject("Module1ToolStripButton.Image"), System.Drawing.Image)
        Me.Module1ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Module1ToolStripButton.Name = "Module1ToolStripButton"
        Me.Module1ToolStripButton.Size = New System.Drawing.Size(70, 22)
        Me.Module1ToolStripButton.Text = "Module 1"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'Module2ToolStripButton
        '
        Me.Module2ToolStripButton.Image = CType(resources.GetObject("Module2ToolStripButton.Image"), System.Drawing.Image)
        Me.Module2ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Module2ToolStripButton.Name = "Module2ToolStripButton"
        Me.Module2ToolStripButton.Size = New System.Drawing.Size(70, 22)
        Me.Module2ToolStripButton.Text = "Module 2"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'Module3ToolStripButton
        '
        Me.Module3ToolStripButton.Image = CType(resources.GetObject("Module3ToolStripButton.Image"), System.Drawing.Image)
        Me.Module3ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Module3ToolStripButton.Name = "Module3ToolStripButton"
        Me.Module3ToolStripButton.Size = New System.Drawing.Size(70, 22)
        Me.Module3ToolStripButton.Text = "Module 3"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'OpenNewPlanToolStripButton
        '
        Me.OpenNewPlanToolStripButton.Image = CType(resources.GetObject("OpenNewPlanToolStripButton.Image"), System.Drawing.Image)
        Me.OpenNewPlanToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenNewPlanToolStripButton.Name = "OpenNewPlanToolStripButton"
        Me.OpenNewPlanToolStripButton.Size = New System.Drawing.Size(101, 20)
        Me.OpenNewPlanToolStripButton.Text = "Open/New Plan"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'TmpMainPanel
        '
        Me.TmpMainPanel.BackColor = System.Drawing.Color.White
        Me.TmpMainPanel.Controls.Add(Me.PictureBox1)
        Me.TmpMainPanel.Controls.Add(Me.ProgressBarPanel)
        Me.TmpMainPanel.Location = New System.Drawing.Point(288, 206)
        Me.TmpMainPanel.Name = "TmpMainPanel"
        Me.TmpMainPanel.Size = New System.Drawing.Size(490, 263)
        Me.TmpMainPanel.TabIndex = 11
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(226, 98)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(25, 25)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'ProgressBarPanel
        '
        Me.ProgressBarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressBarPanel.Controls.Add(Me.Label1)
        Me.ProgressBarPanel.Controls.Add(Me.ProgressBarLabel)
        Me.ProgressBarPanel.Location = New System.Drawing.Point(116, 129)
        Me.ProgressBarPanel.Name = "ProgressBarPanel"
        Me.ProgressBarPanel.Size = New System.Drawing.Size(290, 52)
        Me.ProgressBarPanel.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(285, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Loading data..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBarLabel
        '
        Me.ProgressBarLabel.AutoSize = True
        Me.ProgressBarLabel.Location = New System.Drawing.Point(106, 10)
        Me.ProgressBarLabel.Name = "ProgressBarLabel"
        Me.ProgressBarLabel.Size = New System.Drawing.Size(78, 13)
        Me.ProgressBarLabel.TabIndex = 2
        Me.ProgressBarLabel.Text = "Loading data..."
        '
        'ModificationHistoryToolStripMenuItem
        '
        Me.ModificationHistoryToolStripMenuItem.Name = "ModificationHistoryToolStripMenuItem"
        Me.ModificationHistoryToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.ModificationHistoryToolStripMenuItem.Text = "Modification History"
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.TmpMainPanel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIParent1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MDIParent1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TmpMainPanel.ResumeLayout(False)
        Me.TmpMainPanel.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProgressBarPanel.ResumeLayout(False)
        Me.ProgressBarPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
