<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustTree
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.CustomizationTabPage = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ReadOnlyTxCheckBox = New System.Windows.Forms.CheckBox()
        Me.SngleGrpListView = New System.Windows.Forms.ListView()
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.lstAvailSheets = New System.Windows.Forms.ListBox()
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.RTFListBox = New System.Windows.Forms.ListBox()
        Me.lblGrpTitle = New System.Windows.Forms.Label()
        Me.btnSgleDown = New System.Windows.Forms.Button()
        Me.btnSgleUp = New System.Windows.Forms.Button()
        Me.btnLeftArrow = New System.Windows.Forms.Button()
        Me.btnRightArrow = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupIDButton = New System.Windows.Forms.Button()
        Me.VeryHiddenCheckBox = New System.Windows.Forms.CheckBox()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnGrpDown = New System.Windows.Forms.Button()
        Me.btnGrpUp = New System.Windows.Forms.Button()
        Me.DatGrdViewGroups = New System.Windows.Forms.DataGridView()
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BackToMainButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RemoveBtnNameButton = New System.Windows.Forms.Button()
        Me.AddBtnNameButton = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.CustomizationTabPage.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DatGrdViewGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(582, 459)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(582, 459)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(582, 459)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 427)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(576, 29)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(268, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Label1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 12)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(250, 8)
        Me.ProgressBar1.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(507, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(61, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(440, 1)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(61, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 1
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(576, 418)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.CustomizationTabPage, Me.TabPage3})
        Me.TabControl1.TextTips = True
        '
        'CustomizationTabPage
        '
        Me.CustomizationTabPage.BackColor = System.Drawing.Color.Transparent
        Me.CustomizationTabPage.Controls.Add(Me.GroupBox2)
        Me.CustomizationTabPage.Controls.Add(Me.GroupBox1)
        Me.CustomizationTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.Location = New System.Drawing.Point(1, 24)
        Me.CustomizationTabPage.Name = "CustomizationTabPage"
        Me.CustomizationTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.Selected = False
        Me.CustomizationTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.Size = New System.Drawing.Size(574, 393)
        Me.CustomizationTabPage.TabIndex = 4
        Me.CustomizationTabPage.Title = "Grouping"
        Me.CustomizationTabPage.ToolTip = "Page"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ReadOnlyTxCheckBox)
        Me.GroupBox2.Controls.Add(Me.SngleGrpListView)
        Me.GroupBox2.Controls.Add(Me.TabControl2)
        Me.GroupBox2.Controls.Add(Me.lblGrpTitle)
        Me.GroupBox2.Controls.Add(Me.btnSgleDown)
        Me.GroupBox2.Controls.Add(Me.btnSgleUp)
        Me.GroupBox2.Controls.Add(Me.btnLeftArrow)
        Me.GroupBox2.Controls.Add(Me.btnRightArrow)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 201)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(559, 210)
        Me.GroupBox2.TabIndex = 51
        Me.GroupBox2.TabStop = False
        '
        'ReadOnlyTxCheckBox
        '
        Me.ReadOnlyTxCheckBox.AutoSize = True
        Me.ReadOnlyTxCheckBox.Location = New System.Drawing.Point(9, 177)
        Me.ReadOnlyTxCheckBox.Name = "ReadOnlyTxCheckBox"
        Me.ReadOnlyTxCheckBox.Size = New System.Drawing.Size(76, 17)
        Me.ReadOnlyTxCheckBox.TabIndex = 62
        Me.ReadOnlyTxCheckBox.Text = "Read Only"
        Me.ReadOnlyTxCheckBox.UseVisualStyleBackColor = True
        '
        'SngleGrpListView
        '
        Me.SngleGrpListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SngleGrpListView.Location = New System.Drawing.Point(9, 38)
        Me.SngleGrpListView.Name = "SngleGrpListView"
        Me.SngleGrpListView.Scrollable = False
        Me.SngleGrpListView.Size = New System.Drawing.Size(247, 133)
        Me.SngleGrpListView.TabIndex = 61
        Me.SngleGrpListView.UseCompatibleStateImageBehavior = False
        '
        'TabControl2
        '
        Me.TabControl2.BackColor = System.Drawing.Color.White
        Me.TabControl2.Location = New System.Drawing.Point(302, 14)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(247, 157)
        Me.TabControl2.TabIndex = 60
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2})
        Me.TabControl2.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.lstAvailSheets)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(245, 132)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "Available sheets"
        Me.TabPage1.ToolTip = "Page"
        '
        'lstAvailSheets
        '
        Me.lstAvailSheets.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstAvailSheets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAvailSheets.FormattingEnabled = True
        Me.lstAvailSheets.Location = New System.Drawing.Point(0, 0)
        Me.lstAvailSheets.Name = "lstAvailSheets"
        Me.lstAvailSheets.Size = New System.Drawing.Size(245, 130)
        Me.lstAvailSheets.TabIndex = 56
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.RTFListBox)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(245, 132)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "RTF"
        Me.TabPage2.ToolTip = "Page"
        '
        'RTFListBox
        '
        Me.RTFListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTFListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTFListBox.FormattingEnabled = True
        Me.RTFListBox.Location = New System.Drawing.Point(0, 0)
        Me.RTFListBox.Name = "RTFListBox"
        Me.RTFListBox.Size = New System.Drawing.Size(245, 130)
        Me.RTFListBox.TabIndex = 0
        '
        'lblGrpTitle
        '
        Me.lblGrpTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblGrpTitle.Location = New System.Drawing.Point(6, 14)
        Me.lblGrpTitle.Name = "lblGrpTitle"
        Me.lblGrpTitle.Size = New System.Drawing.Size(138, 13)
        Me.lblGrpTitle.TabIndex = 59
        '
        'btnSgleDown
        '
        Me.btnSgleDown.BackColor = System.Drawing.Color.Transparent
        Me.btnSgleDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSgleDown.Location = New System.Drawing.Point(213, 177)
        Me.btnSgleDown.Name = "btnSgleDown"
        Me.btnSgleDown.Size = New System.Drawing.Size(40, 24)
        Me.btnSgleDown.TabIndex = 58
        Me.btnSgleDown.Text = "Dn"
        Me.btnSgleDown.UseVisualStyleBackColor = False
        '
        'btnSgleUp
        '
        Me.btnSgleUp.BackColor = System.Drawing.Color.Transparent
        Me.btnSgleUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSgleUp.Location = New System.Drawing.Point(166, 177)
        Me.btnSgleUp.Name = "btnSgleUp"
        Me.btnSgleUp.Size = New System.Drawing.Size(41, 24)
        Me.btnSgleUp.TabIndex = 57
        Me.btnSgleUp.Text = "Up"
        Me.btnSgleUp.UseVisualStyleBackColor = False
        '
        'btnLeftArrow
        '
        Me.btnLeftArrow.BackColor = System.Drawing.Color.Transparent
        Me.btnLeftArrow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLeftArrow.Location = New System.Drawing.Point(262, 75)
        Me.btnLeftArrow.Name = "btnLeftArrow"
        Me.btnLeftArrow.Size = New System.Drawing.Size(34, 24)
        Me.btnLeftArrow.TabIndex = 56
        Me.btnLeftArrow.Text = "<<"
        Me.btnLeftArrow.UseVisualStyleBackColor = False
        '
        'btnRightArrow
        '
        Me.btnRightArrow.BackColor = System.Drawing.Color.Transparent
        Me.btnRightArrow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRightArrow.Location = New System.Drawing.Point(262, 105)
        Me.btnRightArrow.Name = "btnRightArrow"
        Me.btnRightArrow.Size = New System.Drawing.Size(34, 24)
        Me.btnRightArrow.TabIndex = 55
        Me.btnRightArrow.Text = ">>"
        Me.btnRightArrow.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(179, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Group 1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupIDButton)
        Me.GroupBox1.Controls.Add(Me.VeryHiddenCheckBox)
        Me.GroupBox1.Controls.Add(Me.btnRemove)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.btnGrpDown)
        Me.GroupBox1.Controls.Add(Me.btnGrpUp)
        Me.GroupBox1.Controls.Add(Me.DatGrdViewGroups)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(559, 192)
        Me.GroupBox1.TabIndex = 50
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Groups"
        '
        'GroupIDButton
        '
        Me.GroupIDButton.BackColor = System.Drawing.Color.Transparent
        Me.GroupIDButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupIDButton.Location = New System.Drawing.Point(454, 129)
        Me.GroupIDButton.Name = "GroupIDButton"
        Me.GroupIDButton.Size = New System.Drawing.Size(94, 24)
        Me.GroupIDButton.TabIndex = 56
        Me.GroupIDButton.Text = "Group ID >>"
        Me.GroupIDButton.UseVisualStyleBackColor = False
        '
        'VeryHiddenCheckBox
        '
        Me.VeryHiddenCheckBox.AutoSize = True
        Me.VeryHiddenCheckBox.Location = New System.Drawing.Point(6, 159)
        Me.VeryHiddenCheckBox.Name = "VeryHiddenCheckBox"
        Me.VeryHiddenCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.VeryHiddenCheckBox.TabIndex = 55
        Me.VeryHiddenCheckBox.Text = "VeryHidden"
        Me.VeryHiddenCheckBox.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.BackColor = System.Drawing.Color.Transparent
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRemove.Location = New System.Drawing.Point(454, 50)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(94, 24)
        Me.btnRemove.TabIndex = 54
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.Transparent
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAdd.Location = New System.Drawing.Point(454, 20)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(94, 24)
        Me.btnAdd.TabIndex = 53
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'btnGrpDown
        '
        Me.btnGrpDown.BackColor = System.Drawing.Color.Transparent
        Me.btnGrpDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGrpDown.Location = New System.Drawing.Point(405, 159)
        Me.btnGrpDown.Name = "btnGrpDown"
        Me.btnGrpDown.Size = New System.Drawing.Size(43, 24)
        Me.btnGrpDown.TabIndex = 52
        Me.btnGrpDown.Text = "Dn"
        Me.btnGrpDown.UseVisualStyleBackColor = False
        '
        'btnGrpUp
        '
        Me.btnGrpUp.BackColor = System.Drawing.Color.Transparent
        Me.btnGrpUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGrpUp.Location = New System.Drawing.Point(356, 159)
        Me.btnGrpUp.Name = "btnGrpUp"
        Me.btnGrpUp.Size = New System.Drawing.Size(43, 24)
        Me.btnGrpUp.TabIndex = 51
        Me.btnGrpUp.Text = "Up"
        Me.btnGrpUp.UseVisualStyleBackColor = False
        '
        'DatGrdViewGroups
        '
        Me.DatGrdViewGroups.AllowUserToAddRows = False
        Me.DatGrdViewGroups.BackgroundColor = System.Drawing.Color.White
        Me.DatGrdViewGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DatGrdViewGroups.ColumnHeadersVisible = False
        Me.DatGrdViewGroups.Location = New System.Drawing.Point(6, 20)
        Me.DatGrdViewGroups.MultiSelect = False
        Me.DatGrdViewGroups.Name = "DatGrdViewGroups"
        Me.DatGrdViewGroups.RowHeadersWidth = 10
        Me.DatGrdViewGroups.Size = New System.Drawing.Size(442, 133)
        Me.DatGrdViewGroups.TabIndex = 50
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.BackToMainButton)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(574, 393)
        Me.TabPage3.TabIndex = 5
        Me.TabPage3.ToolTip = "Page"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label2.Location = New System.Drawing.Point(29, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(514, 34)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Please, register a button name and set the unique number to each button."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BackToMainButton
        '
        Me.BackToMainButton.BackColor = System.Drawing.Color.Transparent
        Me.BackToMainButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BackToMainButton.Location = New System.Drawing.Point(432, 313)
        Me.BackToMainButton.Name = "BackToMainButton"
        Me.BackToMainButton.Size = New System.Drawing.Size(111, 24)
        Me.BackToMainButton.TabIndex = 57
        Me.BackToMainButton.Text = "<< Back to Main"
        Me.BackToMainButton.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RemoveBtnNameButton)
        Me.GroupBox3.Controls.Add(Me.AddBtnNameButton)
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Location = New System.Drawing.Point(29, 67)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(514, 240)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'RemoveBtnNameButton
        '
        Me.RemoveBtnNameButton.BackColor = System.Drawing.Color.Transparent
        Me.RemoveBtnNameButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RemoveBtnNameButton.Location = New System.Drawing.Point(404, 50)
        Me.RemoveBtnNameButton.Name = "RemoveBtnNameButton"
        Me.RemoveBtnNameButton.Size = New System.Drawing.Size(94, 24)
        Me.RemoveBtnNameButton.TabIndex = 56
        Me.RemoveBtnNameButton.Text = "Remove"
        Me.RemoveBtnNameButton.UseVisualStyleBackColor = False
        '
        'AddBtnNameButton
        '
        Me.AddBtnNameButton.BackColor = System.Drawing.Color.Transparent
        Me.AddBtnNameButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AddBtnNameButton.Location = New System.Drawing.Point(404, 20)
        Me.AddBtnNameButton.Name = "AddBtnNameButton"
        Me.AddBtnNameButton.Size = New System.Drawing.Size(94, 24)
        Me.AddBtnNameButton.TabIndex = 55
        Me.AddBtnNameButton.Text = "Add"
        Me.AddBtnNameButton.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Location = New System.Drawing.Point(16, 20)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidth = 10
        Me.DataGridView1.Size = New System.Drawing.Size(372, 206)
        Me.DataGridView1.TabIndex = 52
        '
        'frmCustTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(582, 459)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustTree"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCustTree2"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.CustomizationTabPage.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DatGrdViewGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents CustomizationTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents lstAvailSheets As System.Windows.Forms.ListBox
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents RTFListBox As System.Windows.Forms.ListBox
    Friend WithEvents lblGrpTitle As System.Windows.Forms.Label
    Friend WithEvents btnSgleDown As System.Windows.Forms.Button
    Friend WithEvents btnSgleUp As System.Windows.Forms.Button
    Friend WithEvents btnLeftArrow As System.Windows.Forms.Button
    Friend WithEvents btnRightArrow As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnGrpDown As System.Windows.Forms.Button
    Friend WithEvents btnGrpUp As System.Windows.Forms.Button
    Friend WithEvents DatGrdViewGroups As System.Windows.Forms.DataGridView
    Friend WithEvents SngleGrpListView As System.Windows.Forms.ListView
    Friend WithEvents VeryHiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupIDButton As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BackToMainButton As System.Windows.Forms.Button
    Friend WithEvents RemoveBtnNameButton As System.Windows.Forms.Button
    Friend WithEvents AddBtnNameButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ReadOnlyTxCheckBox As System.Windows.Forms.CheckBox

End Class
