<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewStyle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewStyle))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.NewStyleTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.NewStyleRadioButton = New System.Windows.Forms.RadioButton
        Me.ExistingStyleRadioButton = New System.Windows.Forms.RadioButton
        Me.AlignmentGroupBox = New System.Windows.Forms.GroupBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.LeftAlignToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.CenterAlignToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.RightAlignToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel
        Me.JustifyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel
        Me.FontGroupBox = New System.Windows.Forms.GroupBox
        Me.FontDiagButton = New System.Windows.Forms.Button
        Me.FontLabel = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.InsSecCheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.OtherSetsGroupBox = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TOCTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TOCFontDiagButton = New System.Windows.Forms.Button
        Me.TOCFontLabel = New System.Windows.Forms.Label
        Me.TOCHTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TOCHFontDiagButton = New System.Windows.Forms.Button
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel
        Me.TOCHLeftToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel
        Me.TOCHCenterToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel
        Me.TOCHRightToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel
        Me.TOCHJustifyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel10 = New System.Windows.Forms.ToolStripLabel
        Me.TOCHFontLabel = New System.Windows.Forms.Label
        Me.IncTOCCheckBox = New System.Windows.Forms.CheckBox
        Me.HTMLOptGroupBox = New System.Windows.Forms.GroupBox
        Me.HNormalRadioButton = New System.Windows.Forms.RadioButton
        Me.FramesRadioButton = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PageBreaksComboBox = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.AllQRadioButton = New System.Windows.Forms.RadioButton
        Me.QDRadioButton = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.HTMLRadioButton = New System.Windows.Forms.RadioButton
        Me.NormalRadioButton = New System.Windows.Forms.RadioButton
        Me.PreviewGroupBox = New System.Windows.Forms.GroupBox
        Me.Tern1 = New SubSystems.TE.Tern
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.OptionsButton = New System.Windows.Forms.Button
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.NewStyleTabPage.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.AlignmentGroupBox.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.FontGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.OtherSetsGroupBox.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TOCTabPage.SuspendLayout()
        Me.TOCHTabPage.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.HTMLOptGroupBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.PreviewGroupBox.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(534, 365)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        '
        'ToolStripContainer1.RightToolStripPanel
        '
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(534, 365)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(534, 365)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(528, 319)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.NewStyleTabPage})
        Me.TabControl1.TextTips = True
        '
        'NewStyleTabPage
        '
        Me.NewStyleTabPage.BackColor = System.Drawing.Color.White
        Me.NewStyleTabPage.Controls.Add(Me.TableLayoutPanel2)
        Me.NewStyleTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.NewStyleTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.NewStyleTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.NewStyleTabPage.Location = New System.Drawing.Point(1, 24)
        Me.NewStyleTabPage.Name = "NewStyleTabPage"
        Me.NewStyleTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.NewStyleTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.NewStyleTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.NewStyleTabPage.Size = New System.Drawing.Size(526, 294)
        Me.NewStyleTabPage.TabIndex = 4
        Me.NewStyleTabPage.Title = "New Plan Style"
        Me.NewStyleTabPage.ToolTip = "NewStyle"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel3, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(526, 294)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(257, 288)
        Me.Panel2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NewStyleRadioButton)
        Me.GroupBox1.Controls.Add(Me.ExistingStyleRadioButton)
        Me.GroupBox1.Controls.Add(Me.AlignmentGroupBox)
        Me.GroupBox1.Controls.Add(Me.FontGroupBox)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 106)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(257, 182)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Display Settings"
        '
        'NewStyleRadioButton
        '
        Me.NewStyleRadioButton.AutoSize = True
        Me.NewStyleRadioButton.Location = New System.Drawing.Point(12, 43)
        Me.NewStyleRadioButton.Name = "NewStyleRadioButton"
        Me.NewStyleRadioButton.Size = New System.Drawing.Size(157, 17)
        Me.NewStyleRadioButton.TabIndex = 3
        Me.NewStyleRadioButton.TabStop = True
        Me.NewStyleRadioButton.Text = "Use the font settings below"
        Me.NewStyleRadioButton.UseVisualStyleBackColor = True
        '
        'ExistingStyleRadioButton
        '
        Me.ExistingStyleRadioButton.AutoSize = True
        Me.ExistingStyleRadioButton.Location = New System.Drawing.Point(12, 20)
        Me.ExistingStyleRadioButton.Name = "ExistingStyleRadioButton"
        Me.ExistingStyleRadioButton.Size = New System.Drawing.Size(120, 17)
        Me.ExistingStyleRadioButton.TabIndex = 3
        Me.ExistingStyleRadioButton.TabStop = True
        Me.ExistingStyleRadioButton.Text = "Show text As typed"
        Me.ExistingStyleRadioButton.UseVisualStyleBackColor = True
        '
        'AlignmentGroupBox
        '
        Me.AlignmentGroupBox.Controls.Add(Me.ToolStrip1)
        Me.AlignmentGroupBox.Location = New System.Drawing.Point(6, 124)
        Me.AlignmentGroupBox.Name = "AlignmentGroupBox"
        Me.AlignmentGroupBox.Size = New System.Drawing.Size(245, 52)
        Me.AlignmentGroupBox.TabIndex = 2
        Me.AlignmentGroupBox.TabStop = False
        Me.AlignmentGroupBox.Text = "Alignment"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.White
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.LeftAlignToolStripButton, Me.ToolStripLabel1, Me.CenterAlignToolStripButton, Me.ToolStripLabel2, Me.RightAlignToolStripButton, Me.ToolStripLabel3, Me.JustifyToolStripButton, Me.ToolStripLabel5})
        Me.ToolStrip1.Location = New System.Drawing.Point(14, 17)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(220, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel4.Text = "  "
        '
        'LeftAlignToolStripButton
        '
        Me.LeftAlignToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LeftAlignToolStripButton.Image = CType(resources.GetObject("LeftAlignToolStripButton.Image"), System.Drawing.Image)
        Me.LeftAlignToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LeftAlignToolStripButton.Name = "LeftAlignToolStripButton"
        Me.LeftAlignToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.LeftAlignToolStripButton.Text = "ToolStripButton1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel1.Text = "       "
        '
        'CenterAlignToolStripButton
        '
        Me.CenterAlignToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CenterAlignToolStripButton.Image = CType(resources.GetObject("CenterAlignToolStripButton.Image"), System.Drawing.Image)
        Me.CenterAlignToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CenterAlignToolStripButton.Name = "CenterAlignToolStripButton"
        Me.CenterAlignToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CenterAlignToolStripButton.Text = "ToolStripButton2"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel2.Text = "       "
        '
        'RightAlignToolStripButton
        '
        Me.RightAlignToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RightAlignToolStripButton.Image = CType(resources.GetObject("RightAlignToolStripButton.Image"), System.Drawing.Image)
        Me.RightAlignToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RightAlignToolStripButton.Name = "RightAlignToolStripButton"
        Me.RightAlignToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.RightAlignToolStripButton.Text = "ToolStripButton3"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel3.Text = "       "
        '
        'JustifyToolStripButton
        '
        Me.JustifyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.JustifyToolStripButton.Image = CType(resources.GetObject("JustifyToolStripButton.Image"), System.Drawing.Image)
        Me.JustifyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.JustifyToolStripButton.Name = "JustifyToolStripButton"
        Me.JustifyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.JustifyToolStripButton.Text = "ToolStripButton4"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel5.Text = "  "
        '
        'FontGroupBox
        '
        Me.FontGroupBox.Controls.Add(Me.FontDiagButton)
        Me.FontGroupBox.Controls.Add(Me.FontLabel)
        Me.FontGroupBox.Location = New System.Drawing.Point(6, 66)
        Me.FontGroupBox.Name = "FontGroupBox"
        Me.FontGroupBox.Size = New System.Drawing.Size(245, 52)
        Me.FontGroupBox.TabIndex = 1
        Me.FontGroupBox.TabStop = False
        Me.FontGroupBox.Text = "Font"
        '
        'FontDiagButton
        '
        Me.FontDiagButton.Location = New System.Drawing.Point(189, 20)
        Me.FontDiagButton.Name = "FontDiagButton"
        Me.FontDiagButton.Size = New System.Drawing.Size(35, 20)
        Me.FontDiagButton.TabIndex = 1
        Me.FontDiagButton.Text = "..."
        Me.FontDiagButton.UseVisualStyleBackColor = True
        '
        'FontLabel
        '
        Me.FontLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FontLabel.Location = New System.Drawing.Point(6, 18)
        Me.FontLabel.Name = "FontLabel"
        Me.FontLabel.Size = New System.Drawing.Size(166, 24)
        Me.FontLabel.TabIndex = 0
        Me.FontLabel.Text = "Label1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.InsSecCheckedListBox)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(257, 106)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sections"
        '
        'InsSecCheckedListBox
        '
        Me.InsSecCheckedListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.InsSecCheckedListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InsSecCheckedListBox.FormattingEnabled = True
        Me.InsSecCheckedListBox.Location = New System.Drawing.Point(3, 17)
        Me.InsSecCheckedListBox.Name = "InsSecCheckedListBox"
        Me.InsSecCheckedListBox.Size = New System.Drawing.Size(251, 80)
        Me.InsSecCheckedListBox.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.OtherSetsGroupBox)
        Me.Panel3.Controls.Add(Me.PreviewGroupBox)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(266, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(257, 288)
        Me.Panel3.TabIndex = 1
        '
        'OtherSetsGroupBox
        '
        Me.OtherSetsGroupBox.Controls.Add(Me.GroupBox7)
        Me.OtherSetsGroupBox.Controls.Add(Me.HTMLOptGroupBox)
        Me.OtherSetsGroupBox.Controls.Add(Me.GroupBox5)
        Me.OtherSetsGroupBox.Controls.Add(Me.GroupBox4)
        Me.OtherSetsGroupBox.Controls.Add(Me.GroupBox3)
        Me.OtherSetsGroupBox.Location = New System.Drawing.Point(0, 106)
        Me.OtherSetsGroupBox.Name = "OtherSetsGroupBox"
        Me.OtherSetsGroupBox.Size = New System.Drawing.Size(251, 166)
        Me.OtherSetsGroupBox.TabIndex = 4
        Me.OtherSetsGroupBox.TabStop = False
        Me.OtherSetsGroupBox.Text = "Other Settings"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TabControl2)
        Me.GroupBox7.Controls.Add(Me.IncTOCCheckBox)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 131)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(245, 151)
        Me.GroupBox7.TabIndex = 4
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Table of Contents"
        '
        'TabControl2
        '
        Me.TabControl2.Location = New System.Drawing.Point(6, 43)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 1
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(233, 102)
        Me.TabControl2.TabIndex = 1
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TOCTabPage, Me.TOCHTabPage})
        Me.TabControl2.TextTips = True
        '
        'TOCTabPage
        '
        Me.TOCTabPage.BackColor = System.Drawing.Color.White
        Me.TOCTabPage.Controls.Add(Me.TOCFontDiagButton)
        Me.TOCTabPage.Controls.Add(Me.TOCFontLabel)
        Me.TOCTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.TOCTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TOCTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.TOCTabPage.Location = New System.Drawing.Point(1, 24)
        Me.TOCTabPage.Name = "TOCTabPage"
        Me.TOCTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.TOCTabPage.Selected = False
        Me.TOCTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TOCTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.TOCTabPage.Size = New System.Drawing.Size(231, 77)
        Me.TOCTabPage.TabIndex = 4
        Me.TOCTabPage.Title = "Table of Contents"
        Me.TOCTabPage.ToolTip = "Page"
        '
        'TOCFontDiagButton
        '
        Me.TOCFontDiagButton.Location = New System.Drawing.Point(186, 9)
        Me.TOCFontDiagButton.Name = "TOCFontDiagButton"
        Me.TOCFontDiagButton.Size = New System.Drawing.Size(35, 20)
        Me.TOCFontDiagButton.TabIndex = 2
        Me.TOCFontDiagButton.Text = "..."
        Me.TOCFontDiagButton.UseVisualStyleBackColor = True
        '
        'TOCFontLabel
        '
        Me.TOCFontLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TOCFontLabel.Location = New System.Drawing.Point(7, 9)
        Me.TOCFontLabel.Name = "TOCFontLabel"
        Me.TOCFontLabel.Size = New System.Drawing.Size(166, 24)
        Me.TOCFontLabel.TabIndex = 1
        Me.TOCFontLabel.Text = "Label1"
        '
        'TOCHTabPage
        '
        Me.TOCHTabPage.BackColor = System.Drawing.Color.White
        Me.TOCHTabPage.Controls.Add(Me.TOCHFontDiagButton)
        Me.TOCHTabPage.Controls.Add(Me.ToolStrip2)
        Me.TOCHTabPage.Controls.Add(Me.TOCHFontLabel)
        Me.TOCHTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.TOCHTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TOCHTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.TOCHTabPage.Location = New System.Drawing.Point(1, 24)
        Me.TOCHTabPage.Name = "TOCHTabPage"
        Me.TOCHTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.TOCHTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TOCHTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.TOCHTabPage.Size = New System.Drawing.Size(231, 77)
        Me.TOCHTabPage.TabIndex = 5
        Me.TOCHTabPage.Title = "Header Line"
        Me.TOCHTabPage.ToolTip = "Page"
        '
        'TOCHFontDiagButton
        '
        Me.TOCHFontDiagButton.Location = New System.Drawing.Point(186, 9)
        Me.TOCHFontDiagButton.Name = "TOCHFontDiagButton"
        Me.TOCHFontDiagButton.Size = New System.Drawing.Size(35, 20)
        Me.TOCHFontDiagButton.TabIndex = 3
        Me.TOCHFontDiagButton.Text = "..."
        Me.TOCHFontDiagButton.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.BackColor = System.Drawing.Color.White
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel6, Me.TOCHLeftToolStripButton, Me.ToolStripLabel7, Me.TOCHCenterToolStripButton, Me.ToolStripLabel8, Me.TOCHRightToolStripButton, Me.ToolStripLabel9, Me.TOCHJustifyToolStripButton, Me.ToolStripLabel10})
        Me.ToolStrip2.Location = New System.Drawing.Point(7, 44)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(214, 25)
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel6.Text = "  "
        '
        'TOCHLeftToolStripButton
        '
        Me.TOCHLeftToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TOCHLeftToolStripButton.Image = CType(resources.GetObject("TOCHLeftToolStripButton.Image"), System.Drawing.Image)
        Me.TOCHLeftToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TOCHLeftToolStripButton.Name = "TOCHLeftToolStripButton"
        Me.TOCHLeftToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TOCHLeftToolStripButton.Text = "ToolStripButton1"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel7.Text = "       "
        '
        'TOCHCenterToolStripButton
        '
        Me.TOCHCenterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TOCHCenterToolStripButton.Image = CType(resources.GetObject("TOCHCenterToolStripButton.Image"), System.Drawing.Image)
        Me.TOCHCenterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TOCHCenterToolStripButton.Name = "TOCHCenterToolStripButton"
        Me.TOCHCenterToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TOCHCenterToolStripButton.Text = "ToolStripButton2"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel8.Text = "       "
        '
        'TOCHRightToolStripButton
        '
        Me.TOCHRightToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TOCHRightToolStripButton.Image = CType(resources.GetObject("TOCHRightToolStripButton.Image"), System.Drawing.Image)
        Me.TOCHRightToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TOCHRightToolStripButton.Name = "TOCHRightToolStripButton"
        Me.TOCHRightToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TOCHRightToolStripButton.Text = "ToolStripButton3"
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripLabel9.Text = "       "
        '
        'TOCHJustifyToolStripButton
        '
        Me.TOCHJustifyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TOCHJustifyToolStripButton.Image = CType(resources.GetObject("TOCHJustifyToolStripButton.Image"), System.Drawing.Image)
        Me.TOCHJustifyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TOCHJustifyToolStripButton.Name = "TOCHJustifyToolStripButton"
        Me.TOCHJustifyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.TOCHJustifyToolStripButton.Text = "ToolStripButton4"
        '
        'ToolStripLabel10
        '
        Me.ToolStripLabel10.Name = "ToolStripLabel10"
        Me.ToolStripLabel10.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripLabel10.Text = "  "
        '
        'TOCHFontLabel
        '
        Me.TOCHFontLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TOCHFontLabel.Location = New System.Drawing.Point(7, 9)
        Me.TOCHFontLabel.Name = "TOCHFontLabel"
        Me.TOCHFontLabel.Size = New System.Drawing.Size(166, 24)
        Me.TOCHFontLabel.TabIndex = 1
        Me.TOCHFontLabel.Text = "Label1"
        '
        'IncTOCCheckBox
        '
        Me.IncTOCCheckBox.AutoSize = True
        Me.IncTOCCheckBox.Location = New System.Drawing.Point(6, 20)
        Me.IncTOCCheckBox.Name = "IncTOCCheckBox"
        Me.IncTOCCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.IncTOCCheckBox.TabIndex = 0
        Me.IncTOCCheckBox.Text = "Include Table of Contents"
        Me.IncTOCCheckBox.UseVisualStyleBackColor = True
        '
        'HTMLOptGroupBox
        '
        Me.HTMLOptGroupBox.Controls.Add(Me.HNormalRadioButton)
        Me.HTMLOptGroupBox.Controls.Add(Me.FramesRadioButton)
        Me.HTMLOptGroupBox.Location = New System.Drawing.Point(131, 73)
        Me.HTMLOptGroupBox.Name = "HTMLOptGroupBox"
        Me.HTMLOptGroupBox.Size = New System.Drawing.Size(120, 58)
        Me.HTMLOptGroupBox.TabIndex = 3
        Me.HTMLOptGroupBox.TabStop = False
        Me.HTMLOptGroupBox.Text = "HTML Options"
        '
        'HNormalRadioButton
        '
        Me.HNormalRadioButton.AutoSize = True
        Me.HNormalRadioButton.Location = New System.Drawing.Point(6, 35)
        Me.HNormalRadioButton.Name = "HNormalRadioButton"
        Me.HNormalRadioButton.Size = New System.Drawing.Size(58, 17)
        Me.HNormalRadioButton.TabIndex = 1
        Me.HNormalRadioButton.TabStop = True
        Me.HNormalRadioButton.Text = "Normal"
        Me.HNormalRadioButton.UseVisualStyleBackColor = True
        '
        'FramesRadioButton
        '
        Me.FramesRadioButton.AutoSize = True
        Me.FramesRadioButton.Location = New System.Drawing.Point(6, 16)
        Me.FramesRadioButton.Name = "FramesRadioButton"
        Me.FramesRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.FramesRadioButton.TabIndex = 0
        Me.FramesRadioButton.TabStop = True
        Me.FramesRadioButton.Text = "Frames"
        Me.FramesRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.PageBreaksComboBox)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 73)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(120, 58)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Page Breaks"
        '
        'PageBreaksComboBox
        '
        Me.PageBreaksComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PageBreaksComboBox.FormattingEnabled = True
        Me.PageBreaksComboBox.Location = New System.Drawing.Point(6, 23)
        Me.PageBreaksComboBox.Name = "PageBreaksComboBox"
        Me.PageBreaksComboBox.Size = New System.Drawing.Size(108, 21)
        Me.PageBreaksComboBox.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.AllQRadioButton)
        Me.GroupBox4.Controls.Add(Me.QDRadioButton)
        Me.GroupBox4.Location = New System.Drawing.Point(131, 15)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(120, 58)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Questions to Show"
        '
        'AllQRadioButton
        '
        Me.AllQRadioButton.AutoSize = True
        Me.AllQRadioButton.Location = New System.Drawing.Point(6, 35)
        Me.AllQRadioButton.Name = "AllQRadioButton"
        Me.AllQRadioButton.Size = New System.Drawing.Size(87, 17)
        Me.AllQRadioButton.TabIndex = 1
        Me.AllQRadioButton.TabStop = True
        Me.AllQRadioButton.Text = "All Questions"
        Me.AllQRadioButton.UseVisualStyleBackColor = True
        '
        'QDRadioButton
        '
        Me.QDRadioButton.AutoSize = True
        Me.QDRadioButton.Location = New System.Drawing.Point(6, 16)
        Me.QDRadioButton.Name = "QDRadioButton"
        Me.QDRadioButton.Size = New System.Drawing.Size(101, 17)
        Me.QDRadioButton.TabIndex = 0
        Me.QDRadioButton.TabStop = True
        Me.QDRadioButton.Text = "Questions Done"
        Me.QDRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.HTMLRadioButton)
        Me.GroupBox3.Controls.Add(Me.NormalRadioButton)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 15)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(120, 58)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Save Format"
        '
        'HTMLRadioButton
        '
        Me.HTMLRadioButton.AutoSize = True
        Me.HTMLRadioButton.Location = New System.Drawing.Point(6, 35)
        Me.HTMLRadioButton.Name = "HTMLRadioButton"
        Me.HTMLRadioButton.Size = New System.Drawing.Size(51, 17)
        Me.HTMLRadioButton.TabIndex = 1
        Me.HTMLRadioButton.TabStop = True
        Me.HTMLRadioButton.Text = "HTML"
        Me.HTMLRadioButton.UseVisualStyleBackColor = True
        '
        'NormalRadioButton
        '
        Me.NormalRadioButton.AutoSize = True
        Me.NormalRadioButton.Location = New System.Drawing.Point(6, 16)
        Me.NormalRadioButton.Name = "NormalRadioButton"
        Me.NormalRadioButton.Size = New System.Drawing.Size(58, 17)
        Me.NormalRadioButton.TabIndex = 0
        Me.NormalRadioButton.TabStop = True
        Me.NormalRadioButton.Text = "Normal"
        Me.NormalRadioButton.UseVisualStyleBackColor = True
        '
        'PreviewGroupBox
        '
        Me.PreviewGroupBox.Controls.Add(Me.Tern1)
        Me.PreviewGroupBox.Location = New System.Drawing.Point(87, 0)
        Me.PreviewGroupBox.Name = "PreviewGroupBox"
        Me.PreviewGroupBox.Size = New System.Drawing.Size(170, 92)
        Me.PreviewGroupBox.TabIndex = 3
        Me.PreviewGroupBox.TabStop = False
        Me.PreviewGroupBox.Text = "Preview"
        '
        'Tern1
        '
        Me.Tern1.BorderMargin = True
        Me.Tern1.Command = 0
        Me.Tern1.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Tern1.Data = ""
        Me.Tern1.DictPath = ""
        Me.Tern1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tern1.DoClassCleanup = False
        Me.Tern1.DocX = Nothing
        Me.Tern1.FittedView = True
        Me.Tern1.HorzScrollBar = False
        Me.Tern1.HtmlAddOnKey = ""
        Me.Tern1.InServer = False
        Me.Tern1.InWebPage = False
        Me.Tern1.Location = New System.Drawing.Point(3, 17)
        Me.Tern1.Name = "Tern1"
        Me.Tern1.PageMode = True
        Me.Tern1.PrintViewMode = True
        Me.Tern1.ReadOnlyMode = False
        Me.Tern1.RTFOutput = True
        Me.Tern1.ShowRuler = False
        Me.Tern1.ShowStatusBar = False
        Me.Tern1.ShowToolBar = False
        Me.Tern1.ShowVertRuler = False
        Me.Tern1.Size = New System.Drawing.Size(164, 72)
        Me.Tern1.SpellTimeKey = ""
        Me.Tern1.TabIndex = 1
        Me.Tern1.TernKey = ""
        Me.Tern1.UseWindow = True
        Me.Tern1.VertScrollBar = False
        Me.Tern1.WordWrap = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CloseButton)
        Me.Panel1.Controls.Add(Me.SaveButton)
        Me.Panel1.Controls.Add(Me.OptionsButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 328)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 34)
        Me.Panel1.TabIndex = 2
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CloseButton.Location = New System.Drawing.Point(466, 5)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(53, 24)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SaveButton.Location = New System.Drawing.Point(407, 5)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(53, 24)
        Me.SaveButton.TabIndex = 0
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'OptionsButton
        '
        Me.OptionsButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OptionsButton.Location = New System.Drawing.Point(238, 5)
        Me.OptionsButton.Name = "OptionsButton"
        Me.OptionsButton.Size = New System.Drawing.Size(53, 24)
        Me.OptionsButton.TabIndex = 2
        Me.OptionsButton.Text = "Options"
        Me.OptionsButton.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmNewStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(534, 365)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewStyle"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmNewStyle"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.NewStyleTabPage.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.AlignmentGroupBox.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.FontGroupBox.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.OtherSetsGroupBox.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TOCTabPage.ResumeLayout(False)
        Me.TOCHTabPage.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.HTMLOptGroupBox.ResumeLayout(False)
        Me.HTMLOptGroupBox.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.PreviewGroupBox.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents NewStyleTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents OptionsButton As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents NewStyleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ExistingStyleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AlignmentGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents LeftAlignToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CenterAlignToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents RightAlignToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents JustifyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FontGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FontDiagButton As System.Windows.Forms.Button
    Friend WithEvents FontLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents InsSecCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents PreviewGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Tern1 As SubSystems.TE.Tern
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OtherSetsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents HTMLOptGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents IncTOCCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AllQRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents QDRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents HTMLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents NormalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents HNormalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FramesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PageBreaksComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TOCTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TOCFontLabel As System.Windows.Forms.Label
    Friend WithEvents TOCHTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TOCHFontLabel As System.Windows.Forms.Label
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TOCHLeftToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel7 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TOCHCenterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel8 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TOCHRightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel9 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TOCHJustifyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel10 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TOCFontDiagButton As System.Windows.Forms.Button
    Friend WithEvents TOCHFontDiagButton As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
