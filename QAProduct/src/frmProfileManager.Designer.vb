<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfileManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProfileManager))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.skipEzyIntCheckBox = New System.Windows.Forms.CheckBox
        Me.profileHiddenCheckBox = New System.Windows.Forms.CheckBox
        Me.DefaultCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.DownProfButton = New System.Windows.Forms.Button
        Me.UpProfButton = New System.Windows.Forms.Button
        Me.ProfileListView = New System.Windows.Forms.ListView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ExistingProfTextBox = New System.Windows.Forms.TextBox
        Me.EditNewProfButton = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.NewProfTextBox = New System.Windows.Forms.TextBox
        Me.AddNewProfButton = New System.Windows.Forms.Button
        Me.RemoveProfButton = New System.Windows.Forms.Button
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.NdDownButton = New System.Windows.Forms.Button
        Me.NdUpButton = New System.Windows.Forms.Button
        Me.GrpDownButton = New System.Windows.Forms.Button
        Me.GrpUpButton = New System.Windows.Forms.Button
        Me.NdVeryHiddenCheckBox = New System.Windows.Forms.CheckBox
        Me.GrpVeryHiddenCheckBox = New System.Windows.Forms.CheckBox
        Me.NodesListView = New System.Windows.Forms.ListView
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupListView = New System.Windows.Forms.ListView
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.SelectedCheckBox = New System.Windows.Forms.CheckBox
        Me.MRTFDownButton = New System.Windows.Forms.Button
        Me.MRTFUpButton = New System.Windows.Forms.Button
        Me.MRTFVeryHiddenCheckBox = New System.Windows.Forms.CheckBox
        Me.MRTFListView = New System.Windows.Forms.ListView
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabPage6 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.PgNumCheckBox = New System.Windows.Forms.CheckBox
        Me.FooterComboBox = New System.Windows.Forms.ComboBox
        Me.FTRCheckBox = New System.Windows.Forms.CheckBox
        Me.FTRTextBox = New System.Windows.Forms.TextBox
        Me.HeaderComboBox = New System.Windows.Forms.ComboBox
        Me.HDRCheckBox = New System.Windows.Forms.CheckBox
        Me.HDRTextBox = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.ProfileComboBox = New System.Windows.Forms.ComboBox
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.CloseButton = New System.Windows.Forms.Button
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ProfileToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.DetailsToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabPage7 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.saveDescButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(557, 298)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'ToolStripContainer1.LeftToolStripPanel
        '
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        '
        'ToolStripContainer1.RightToolStripPanel
        '
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(557, 323)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(557, 298)
        Me.TableLayoutPanel1.TabIndex = 0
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
        Me.TabControl1.Size = New System.Drawing.Size(551, 260)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage5})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.skipEzyIntCheckBox)
        Me.TabPage1.Controls.Add(Me.profileHiddenCheckBox)
        Me.TabPage1.Controls.Add(Me.DefaultCheckBox)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.RemoveProfButton)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.Selected = False
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(549, 235)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "Profile"
        Me.TabPage1.ToolTip = "Page"
        '
        'skipEzyIntCheckBox
        '
        Me.skipEzyIntCheckBox.AutoSize = True
        Me.skipEzyIntCheckBox.Location = New System.Drawing.Point(281, 230)
        Me.skipEzyIntCheckBox.Name = "skipEzyIntCheckBox"
        Me.skipEzyIntCheckBox.Size = New System.Drawing.Size(138, 17)
        Me.skipEzyIntCheckBox.TabIndex = 27
        Me.skipEzyIntCheckBox.Text = "Skip the Easy Interface"
        Me.skipEzyIntCheckBox.UseVisualStyleBackColor = True
        '
        'profileHiddenCheckBox
        '
        Me.profileHiddenCheckBox.AutoSize = True
        Me.profileHiddenCheckBox.Location = New System.Drawing.Point(201, 230)
        Me.profileHiddenCheckBox.Name = "profileHiddenCheckBox"
        Me.profileHiddenCheckBox.Size = New System.Drawing.Size(59, 17)
        Me.profileHiddenCheckBox.TabIndex = 26
        Me.profileHiddenCheckBox.Text = "Hidden"
        Me.profileHiddenCheckBox.UseVisualStyleBackColor = True
        '
        'DefaultCheckBox
        '
        Me.DefaultCheckBox.AutoSize = True
        Me.DefaultCheckBox.Location = New System.Drawing.Point(24, 230)
        Me.DefaultCheckBox.Name = "DefaultCheckBox"
        Me.DefaultCheckBox.Size = New System.Drawing.Size(94, 17)
        Me.DefaultCheckBox.TabIndex = 25
        Me.DefaultCheckBox.Text = "Default Profile"
        Me.DefaultCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DownProfButton)
        Me.GroupBox3.Controls.Add(Me.UpProfButton)
        Me.GroupBox3.Controls.Add(Me.ProfileListView)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(249, 219)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Existing Profiles"
        '
        'DownProfButton
        '
        Me.DownProfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DownProfButton.Location = New System.Drawing.Point(190, 192)
        Me.DownProfButton.Name = "DownProfButton"
        Me.DownProfButton.Size = New System.Drawing.Size(45, 21)
        Me.DownProfButton.TabIndex = 20
        Me.DownProfButton.Text = "Down"
        Me.DownProfButton.UseVisualStyleBackColor = True
        '
        'UpProfButton
        '
        Me.UpProfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.UpProfButton.Location = New System.Drawing.Point(139, 192)
        Me.UpProfButton.Name = "UpProfButton"
        Me.UpProfButton.Size = New System.Drawing.Size(45, 21)
        Me.UpProfButton.TabIndex = 19
        Me.UpProfButton.Text = "Up"
        Me.UpProfButton.UseVisualStyleBackColor = True
        '
        'ProfileListView
        '
        Me.ProfileListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProfileListView.Location = New System.Drawing.Point(13, 20)
        Me.ProfileListView.Name = "ProfileListView"
        Me.ProfileListView.Size = New System.Drawing.Size(222, 166)
        Me.ProfileListView.TabIndex = 14
        Me.ProfileListView.UseCompatibleStateImageBehavior = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ExistingProfTextBox)
        Me.GroupBox2.Controls.Add(Me.EditNewProfButton)
        Me.GroupBox2.Location = New System.Drawing.Point(270, 89)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(274, 79)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Edit Existing Profile"
        '
        'ExistingProfTextBox
        '
        Me.ExistingProfTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ExistingProfTextBox.Location = New System.Drawing.Point(11, 20)
        Me.ExistingProfTextBox.Name = "ExistingProfTextBox"
        Me.ExistingProfTextBox.Size = New System.Drawing.Size(250, 21)
        Me.ExistingProfTextBox.TabIndex = 22
        '
        'EditNewProfButton
        '
        Me.EditNewProfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.EditNewProfButton.Location = New System.Drawing.Point(174, 47)
        Me.EditNewProfButton.Name = "EditNewProfButton"
        Me.EditNewProfButton.Size = New System.Drawing.Size(87, 21)
        Me.EditNewProfButton.TabIndex = 21
        Me.EditNewProfButton.Text = "Edit"
        Me.EditNewProfButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NewProfTextBox)
        Me.GroupBox1.Controls.Add(Me.AddNewProfButton)
        Me.GroupBox1.Location = New System.Drawing.Point(270, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(274, 80)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Add New Profile"
        '
        'NewProfTextBox
        '
        Me.NewProfTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NewProfTextBox.Location = New System.Drawing.Point(11, 20)
        Me.NewProfTextBox.Name = "NewProfTextBox"
        Me.NewProfTextBox.Size = New System.Drawing.Size(250, 21)
        Me.NewProfTextBox.TabIndex = 21
        '
        'AddNewProfButton
        '
        Me.AddNewProfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AddNewProfButton.Location = New System.Drawing.Point(174, 47)
        Me.AddNewProfButton.Name = "AddNewProfButton"
        Me.AddNewProfButton.Size = New System.Drawing.Size(87, 21)
        Me.AddNewProfButton.TabIndex = 20
        Me.AddNewProfButton.Text = "Add"
        Me.AddNewProfButton.UseVisualStyleBackColor = True
        '
        'RemoveProfButton
        '
        Me.RemoveProfButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RemoveProfButton.Location = New System.Drawing.Point(444, 174)
        Me.RemoveProfButton.Name = "RemoveProfButton"
        Me.RemoveProfButton.Size = New System.Drawing.Size(87, 21)
        Me.RemoveProfButton.TabIndex = 16
        Me.RemoveProfButton.Text = "Remove"
        Me.RemoveProfButton.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.TabControl2)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(549, 235)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "Details"
        Me.TabPage2.ToolTip = "Page"
        '
        'TabControl2
        '
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 35)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 3
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(549, 200)
        Me.TabControl2.TabIndex = 1
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage3, Me.TabPage4, Me.TabPage6, Me.TabPage7})
        Me.TabControl2.TextTips = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.NdDownButton)
        Me.TabPage3.Controls.Add(Me.NdUpButton)
        Me.TabPage3.Controls.Add(Me.GrpDownButton)
        Me.TabPage3.Controls.Add(Me.GrpUpButton)
        Me.TabPage3.Controls.Add(Me.NdVeryHiddenCheckBox)
        Me.TabPage3.Controls.Add(Me.GrpVeryHiddenCheckBox)
        Me.TabPage3.Controls.Add(Me.NodesListView)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.GroupListView)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(547, 175)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Title = "TreeView"
        Me.TabPage3.ToolTip = "Page"
        '
        'NdDownButton
        '
        Me.NdDownButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NdDownButton.Location = New System.Drawing.Point(491, 165)
        Me.NdDownButton.Name = "NdDownButton"
        Me.NdDownButton.Size = New System.Drawing.Size(45, 21)
        Me.NdDownButton.TabIndex = 9
        Me.NdDownButton.Text = "Down"
        Me.NdDownButton.UseVisualStyleBackColor = True
        '
        'NdUpButton
        '
        Me.NdUpButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NdUpButton.Location = New System.Drawing.Point(440, 165)
        Me.NdUpButton.Name = "NdUpButton"
        Me.NdUpButton.Size = New System.Drawing.Size(45, 21)
        Me.NdUpButton.TabIndex = 8
        Me.NdUpButton.Text = "Up"
        Me.NdUpButton.UseVisualStyleBackColor = True
        '
        'GrpDownButton
        '
        Me.GrpDownButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GrpDownButton.Location = New System.Drawing.Point(215, 165)
        Me.GrpDownButton.Name = "GrpDownButton"
        Me.GrpDownButton.Size = New System.Drawing.Size(45, 21)
        Me.GrpDownButton.TabIndex = 7
        Me.GrpDownButton.Text = "Down"
        Me.GrpDownButton.UseVisualStyleBackColor = True
        '
        'GrpUpButton
        '
        Me.GrpUpButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GrpUpButton.Location = New System.Drawing.Point(164, 165)
        Me.GrpUpButton.Name = "GrpUpButton"
        Me.GrpUpButton.Size = New System.Drawing.Size(45, 21)
        Me.GrpUpButton.TabIndex = 6
        Me.GrpUpButton.Text = "Up"
        Me.GrpUpButton.UseVisualStyleBackColor = True
        '
        'NdVeryHiddenCheckBox
        '
        Me.NdVeryHiddenCheckBox.AutoSize = True
        Me.NdVeryHiddenCheckBox.Location = New System.Drawing.Point(286, 168)
        Me.NdVeryHiddenCheckBox.Name = "NdVeryHiddenCheckBox"
        Me.NdVeryHiddenCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.NdVeryHiddenCheckBox.TabIndex = 5
        Me.NdVeryHiddenCheckBox.Text = "VeryHidden"
        Me.NdVeryHiddenCheckBox.UseVisualStyleBackColor = True
        '
        'GrpVeryHiddenCheckBox
        '
        Me.GrpVeryHiddenCheckBox.AutoSize = True
        Me.GrpVeryHiddenCheckBox.Location = New System.Drawing.Point(10, 168)
        Me.GrpVeryHiddenCheckBox.Name = "GrpVeryHiddenCheckBox"
        Me.GrpVeryHiddenCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.GrpVeryHiddenCheckBox.TabIndex = 4
        Me.GrpVeryHiddenCheckBox.Text = "VeryHidden"
        Me.GrpVeryHiddenCheckBox.UseVisualStyleBackColor = True
        '
        'NodesListView
        '
        Me.NodesListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NodesListView.Location = New System.Drawing.Point(286, 25)
        Me.NodesListView.Name = "NodesListView"
        Me.NodesListView.Size = New System.Drawing.Size(250, 134)
        Me.NodesListView.TabIndex = 3
        Me.NodesListView.UseCompatibleStateImageBehavior = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(283, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Nodes:"
        '
        'GroupListView
        '
        Me.GroupListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GroupListView.Location = New System.Drawing.Point(10, 25)
        Me.GroupListView.Name = "GroupListView"
        Me.GroupListView.Size = New System.Drawing.Size(250, 134)
        Me.GroupListView.TabIndex = 1
        Me.GroupListView.UseCompatibleStateImageBehavior = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Groups:"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.SelectedCheckBox)
        Me.TabPage4.Controls.Add(Me.MRTFDownButton)
        Me.TabPage4.Controls.Add(Me.MRTFUpButton)
        Me.TabPage4.Controls.Add(Me.MRTFVeryHiddenCheckBox)
        Me.TabPage4.Controls.Add(Me.MRTFListView)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(1, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(547, 175)
        Me.TabPage4.TabIndex = 5
        Me.TabPage4.Title = "MasterRTF"
        Me.TabPage4.ToolTip = "Page"
        '
        'SelectedCheckBox
        '
        Me.SelectedCheckBox.AutoSize = True
        Me.SelectedCheckBox.Location = New System.Drawing.Point(113, 168)
        Me.SelectedCheckBox.Name = "SelectedCheckBox"
        Me.SelectedCheckBox.Size = New System.Drawing.Size(67, 17)
        Me.SelectedCheckBox.TabIndex = 5
        Me.SelectedCheckBox.Text = "Selected"
        Me.SelectedCheckBox.UseVisualStyleBackColor = True
        '
        'MRTFDownButton
        '
        Me.MRTFDownButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.MRTFDownButton.Location = New System.Drawing.Point(495, 165)
        Me.MRTFDownButton.Name = "MRTFDownButton"
        Me.MRTFDownButton.Size = New System.Drawing.Size(45, 21)
        Me.MRTFDownButton.TabIndex = 4
        Me.MRTFDownButton.Text = "Down"
        Me.MRTFDownButton.UseVisualStyleBackColor = True
        '
        'MRTFUpButton
        '
        Me.MRTFUpButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.MRTFUpButton.Location = New System.Drawing.Point(444, 165)
        Me.MRTFUpButton.Name = "MRTFUpButton"
        Me.MRTFUpButton.Size = New System.Drawing.Size(45, 21)
        Me.MRTFUpButton.TabIndex = 3
        Me.MRTFUpButton.Text = "Up"
        Me.MRTFUpButton.UseVisualStyleBackColor = True
        '
        'MRTFVeryHiddenCheckBox
        '
        Me.MRTFVeryHiddenCheckBox.AutoSize = True
        Me.MRTFVeryHiddenCheckBox.Location = New System.Drawing.Point(10, 168)
        Me.MRTFVeryHiddenCheckBox.Name = "MRTFVeryHiddenCheckBox"
        Me.MRTFVeryHiddenCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.MRTFVeryHiddenCheckBox.TabIndex = 2
        Me.MRTFVeryHiddenCheckBox.Text = "VeryHidden"
        Me.MRTFVeryHiddenCheckBox.UseVisualStyleBackColor = True
        '
        'MRTFListView
        '
        Me.MRTFListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MRTFListView.Location = New System.Drawing.Point(10, 25)
        Me.MRTFListView.Name = "MRTFListView"
        Me.MRTFListView.Size = New System.Drawing.Size(530, 134)
        Me.MRTFListView.TabIndex = 1
        Me.MRTFListView.UseCompatibleStateImageBehavior = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Sections:"
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.Controls.Add(Me.PgNumCheckBox)
        Me.TabPage6.Controls.Add(Me.FooterComboBox)
        Me.TabPage6.Controls.Add(Me.FTRCheckBox)
        Me.TabPage6.Controls.Add(Me.FTRTextBox)
        Me.TabPage6.Controls.Add(Me.HeaderComboBox)
        Me.TabPage6.Controls.Add(Me.HDRCheckBox)
        Me.TabPage6.Controls.Add(Me.HDRTextBox)
        Me.TabPage6.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Location = New System.Drawing.Point(1, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage6.Selected = False
        Me.TabPage6.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Size = New System.Drawing.Size(547, 175)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Title = "Header/Footer"
        Me.TabPage6.ToolTip = "Page"
        '
        'PgNumCheckBox
        '
        Me.PgNumCheckBox.AutoSize = True
        Me.PgNumCheckBox.Location = New System.Drawing.Point(10, 149)
        Me.PgNumCheckBox.Name = "PgNumCheckBox"
        Me.PgNumCheckBox.Size = New System.Drawing.Size(90, 17)
        Me.PgNumCheckBox.TabIndex = 18
        Me.PgNumCheckBox.Text = "Page Number"
        Me.PgNumCheckBox.UseVisualStyleBackColor = True
        '
        'FooterComboBox
        '
        Me.FooterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FooterComboBox.FormattingEnabled = True
        Me.FooterComboBox.Location = New System.Drawing.Point(401, 104)
        Me.FooterComboBox.Name = "FooterComboBox"
        Me.FooterComboBox.Size = New System.Drawing.Size(139, 21)
        Me.FooterComboBox.TabIndex = 17
        '
        'FTRCheckBox
        '
        Me.FTRCheckBox.AutoSize = True
        Me.FTRCheckBox.Location = New System.Drawing.Point(10, 81)
        Me.FTRCheckBox.Name = "FTRCheckBox"
        Me.FTRCheckBox.Size = New System.Drawing.Size(58, 17)
        Me.FTRCheckBox.TabIndex = 16
        Me.FTRCheckBox.Text = "Footer"
        Me.FTRCheckBox.UseVisualStyleBackColor = True
        '
        'FTRTextBox
        '
        Me.FTRTextBox.Location = New System.Drawing.Point(10, 104)
        Me.FTRTextBox.Name = "FTRTextBox"
        Me.FTRTextBox.Size = New System.Drawing.Size(385, 21)
        Me.FTRTextBox.TabIndex = 15
        '
        'HeaderComboBox
        '
        Me.HeaderComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HeaderComboBox.FormattingEnabled = True
        Me.HeaderComboBox.Location = New System.Drawing.Point(401, 36)
        Me.HeaderComboBox.Name = "HeaderComboBox"
        Me.HeaderComboBox.Size = New System.Drawing.Size(139, 21)
        Me.HeaderComboBox.TabIndex = 14
        '
        'HDRCheckBox
        '
        Me.HDRCheckBox.AutoSize = True
        Me.HDRCheckBox.Location = New System.Drawing.Point(10, 13)
        Me.HDRCheckBox.Name = "HDRCheckBox"
        Me.HDRCheckBox.Size = New System.Drawing.Size(61, 17)
        Me.HDRCheckBox.TabIndex = 13
        Me.HDRCheckBox.Text = "Header"
        Me.HDRCheckBox.UseVisualStyleBackColor = True
        '
        'HDRTextBox
        '
        Me.HDRTextBox.Location = New System.Drawing.Point(10, 36)
        Me.HDRTextBox.Name = "HDRTextBox"
        Me.HDRTextBox.Size = New System.Drawing.Size(385, 21)
        Me.HDRTextBox.TabIndex = 12
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.ProfileComboBox)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(549, 35)
        Me.Panel2.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Profile:"
        '
        'ProfileComboBox
        '
        Me.ProfileComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfileComboBox.FormattingEnabled = True
        Me.ProfileComboBox.Location = New System.Drawing.Point(55, 8)
        Me.ProfileComboBox.Name = "ProfileComboBox"
        Me.ProfileComboBox.Size = New System.Drawing.Size(206, 21)
        Me.ProfileComboBox.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(1, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.Selected = False
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(549, 235)
        Me.TabPage5.TabIndex = 6
        Me.TabPage5.ToolTip = "Page"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.CloseButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 269)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(551, 26)
        Me.Panel1.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 9)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(250, 8)
        Me.ProgressBar1.TabIndex = 1
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CloseButton.Location = New System.Drawing.Point(495, 2)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(51, 22)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ProfileToolStripButton, Me.ToolStripSeparator1, Me.DetailsToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(557, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 0
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(10, 22)
        Me.ToolStripLabel1.Text = " "
        '
        'ProfileToolStripButton
        '
        Me.ProfileToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ProfileToolStripButton.Image = CType(resources.GetObject("ProfileToolStripButton.Image"), System.Drawing.Image)
        Me.ProfileToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfileToolStripButton.Name = "ProfileToolStripButton"
        Me.ProfileToolStripButton.Size = New System.Drawing.Size(41, 22)
        Me.ProfileToolStripButton.Text = "Profile"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'DetailsToolStripButton
        '
        Me.DetailsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DetailsToolStripButton.Image = CType(resources.GetObject("DetailsToolStripButton.Image"), System.Drawing.Image)
        Me.DetailsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DetailsToolStripButton.Name = "DetailsToolStripButton"
        Me.DetailsToolStripButton.Size = New System.Drawing.Size(43, 22)
        Me.DetailsToolStripButton.Text = "Details"
        '
        'Timer1
        '
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.White
        Me.TabPage7.Controls.Add(Me.Label1)
        Me.TabPage7.Controls.Add(Me.saveDescButton)
        Me.TabPage7.Controls.Add(Me.RichTextBox1)
        Me.TabPage7.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Location = New System.Drawing.Point(1, 24)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage7.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Size = New System.Drawing.Size(547, 175)
        Me.TabPage7.TabIndex = 7
        Me.TabPage7.Title = "Description"
        Me.TabPage7.ToolTip = "Page"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(10, 37)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(443, 135)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'saveDescButton
        '
        Me.saveDescButton.Location = New System.Drawing.Point(471, 148)
        Me.saveDescButton.Name = "saveDescButton"
        Me.saveDescButton.Size = New System.Drawing.Size(66, 24)
        Me.saveDescButton.TabIndex = 1
        Me.saveDescButton.Text = "Save"
        Me.saveDescButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please type in description for this profile."
        '
        'frmProfileManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(557, 323)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfileManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmProfileManager"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ProfileToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DetailsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RemoveProfButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ExistingProfTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EditNewProfButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents NewProfTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddNewProfButton As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ProfileListView As System.Windows.Forms.ListView
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents DefaultCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents NdDownButton As System.Windows.Forms.Button
    Friend WithEvents NdUpButton As System.Windows.Forms.Button
    Friend WithEvents GrpDownButton As System.Windows.Forms.Button
    Friend WithEvents GrpUpButton As System.Windows.Forms.Button
    Friend WithEvents NdVeryHiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GrpVeryHiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NodesListView As System.Windows.Forms.ListView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupListView As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents SelectedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MRTFDownButton As System.Windows.Forms.Button
    Friend WithEvents MRTFUpButton As System.Windows.Forms.Button
    Friend WithEvents MRTFVeryHiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MRTFListView As System.Windows.Forms.ListView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents PgNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FooterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FTRCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FTRTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HDRCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HDRTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProfileComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents profileHiddenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DownProfButton As System.Windows.Forms.Button
    Friend WithEvents UpProfButton As System.Windows.Forms.Button
    Friend WithEvents skipEzyIntCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage7 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents saveDescButton As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
End Class
