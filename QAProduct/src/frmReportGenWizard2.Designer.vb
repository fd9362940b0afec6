<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportGenWizard2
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportGenWizard2))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.PgNumCheckBox = New System.Windows.Forms.CheckBox
        Me.FooterComboBox = New System.Windows.Forms.ComboBox
        Me.FTRCheckBox = New System.Windows.Forms.CheckBox
        Me.FTRTextBox = New System.Windows.Forms.TextBox
        Me.HeaderComboBox = New System.Windows.Forms.ComboBox
        Me.HDRCheckBox = New System.Windows.Forms.CheckBox
        Me.HDRTextBox = New System.Windows.Forms.TextBox
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.SaveAsButton = New System.Windows.Forms.Button
        Me.DownButton = New System.Windows.Forms.Button
        Me.UpButton = New System.Windows.Forms.Button
        Me.MasterRTFListView = New System.Windows.Forms.ListView
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.DelButton = New System.Windows.Forms.Button
        Me.MRTFTemplComboBox = New System.Windows.Forms.ComboBox
        Me.SelectAllCheckBox = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.AdvancedRadioButton = New System.Windows.Forms.RadioButton
        Me.DefaultRadioButton = New System.Windows.Forms.RadioButton
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.StylesLabel = New System.Windows.Forms.Label
        Me.HDRFTRLabel = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblProcess = New System.Windows.Forms.Label
        Me.NextButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.GenButton = New System.Windows.Forms.Button
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.HDRFTRToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.RptConToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.StylesToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.NewStyleToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.EditStyleToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pb = New System.Windows.Forms.ProgressBar
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(457, 273)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(457, 298)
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
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(457, 273)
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
        Me.TabControl1.Size = New System.Drawing.Size(451, 185)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.PgNumCheckBox)
        Me.TabPage1.Controls.Add(Me.FooterComboBox)
        Me.TabPage1.Controls.Add(Me.FTRCheckBox)
        Me.TabPage1.Controls.Add(Me.FTRTextBox)
        Me.TabPage1.Controls.Add(Me.HeaderComboBox)
        Me.TabPage1.Controls.Add(Me.HDRCheckBox)
        Me.TabPage1.Controls.Add(Me.HDRTextBox)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(449, 160)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "Header/Footer"
        Me.TabPage1.ToolTip = "Page"
        '
        'PgNumCheckBox
        '
        Me.PgNumCheckBox.AutoSize = True
        Me.PgNumCheckBox.Location = New System.Drawing.Point(8, 145)
        Me.PgNumCheckBox.Name = "PgNumCheckBox"
        Me.PgNumCheckBox.Size = New System.Drawing.Size(90, 17)
        Me.PgNumCheckBox.TabIndex = 11
        Me.PgNumCheckBox.Text = "Page Number"
        Me.PgNumCheckBox.UseVisualStyleBackColor = True
        '
        'FooterComboBox
        '
        Me.FooterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FooterComboBox.FormattingEnabled = True
        Me.FooterComboBox.Location = New System.Drawing.Point(302, 100)
        Me.FooterComboBox.Name = "FooterComboBox"
        Me.FooterComboBox.Size = New System.Drawing.Size(139, 21)
        Me.FooterComboBox.TabIndex = 10
        '
        'FTRCheckBox
        '
        Me.FTRCheckBox.AutoSize = True
        Me.FTRCheckBox.Location = New System.Drawing.Point(8, 77)
        Me.FTRCheckBox.Name = "FTRCheckBox"
        Me.FTRCheckBox.Size = New System.Drawing.Size(58, 17)
        Me.FTRCheckBox.TabIndex = 9
        Me.FTRCheckBox.Text = "Footer"
        Me.FTRCheckBox.UseVisualStyleBackColor = True
        '
        'FTRTextBox
        '
        Me.FTRTextBox.Location = New System.Drawing.Point(8, 100)
        Me.FTRTextBox.Name = "FTRTextBox"
        Me.FTRTextBox.Size = New System.Drawing.Size(288, 21)
        Me.FTRTextBox.TabIndex = 8
        '
        'HeaderComboBox
        '
        Me.HeaderComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HeaderComboBox.FormattingEnabled = True
        Me.HeaderComboBox.Location = New System.Drawing.Point(302, 32)
        Me.HeaderComboBox.Name = "HeaderComboBox"
        Me.HeaderComboBox.Size = New System.Drawing.Size(139, 21)
        Me.HeaderComboBox.TabIndex = 7
        '
        'HDRCheckBox
        '
        Me.HDRCheckBox.AutoSize = True
        Me.HDRCheckBox.Location = New System.Drawing.Point(8, 9)
        Me.HDRCheckBox.Name = "HDRCheckBox"
        Me.HDRCheckBox.Size = New System.Drawing.Size(61, 17)
        Me.HDRCheckBox.TabIndex = 6
        Me.HDRCheckBox.Text = "Header"
        Me.HDRCheckBox.UseVisualStyleBackColor = True
        '
        'HDRTextBox
        '
        Me.HDRTextBox.Location = New System.Drawing.Point(8, 32)
        Me.HDRTextBox.Name = "HDRTextBox"
        Me.HDRTextBox.Size = New System.Drawing.Size(288, 21)
        Me.HDRTextBox.TabIndex = 5
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.MasterRTFListView)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(449, 160)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "Report Contents"
        Me.TabPage2.ToolTip = "Page"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.SaveAsButton)
        Me.Panel5.Controls.Add(Me.DownButton)
        Me.Panel5.Controls.Add(Me.UpButton)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(375, 33)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(74, 127)
        Me.Panel5.TabIndex = 81
        '
        'SaveAsButton
        '
        Me.SaveAsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveAsButton.BackColor = System.Drawing.Color.Transparent
        Me.SaveAsButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.SaveAsButton.Location = New System.Drawing.Point(6, 100)
        Me.SaveAsButton.Name = "SaveAsButton"
        Me.SaveAsButton.Size = New System.Drawing.Size(60, 21)
        Me.SaveAsButton.TabIndex = 81
        Me.SaveAsButton.Text = "Save As"
        Me.SaveAsButton.UseVisualStyleBackColor = False
        '
        'DownButton
        '
        Me.DownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DownButton.BackColor = System.Drawing.Color.Transparent
        Me.DownButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DownButton.Location = New System.Drawing.Point(6, 30)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(60, 21)
        Me.DownButton.TabIndex = 80
        Me.DownButton.Text = "Down"
        Me.DownButton.UseVisualStyleBackColor = False
        '
        'UpButton
        '
        Me.UpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UpButton.BackColor = System.Drawing.Color.Transparent
        Me.UpButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.UpButton.Location = New System.Drawing.Point(6, 3)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.Size = New System.Drawing.Size(60, 21)
        Me.UpButton.TabIndex = 79
        Me.UpButton.Text = "Up"
        Me.UpButton.UseVisualStyleBackColor = False
        '
        'MasterRTFListView
        '
        Me.MasterRTFListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MasterRTFListView.Dock = System.Windows.Forms.DockStyle.Left
        Me.MasterRTFListView.Location = New System.Drawing.Point(5, 33)
        Me.MasterRTFListView.Name = "MasterRTFListView"
        Me.MasterRTFListView.Size = New System.Drawing.Size(370, 127)
        Me.MasterRTFListView.TabIndex = 80
        Me.MasterRTFListView.UseCompatibleStateImageBehavior = False
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 33)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(5, 127)
        Me.Panel4.TabIndex = 79
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Panel3.Controls.Add(Me.DelButton)
        Me.Panel3.Controls.Add(Me.MRTFTemplComboBox)
        Me.Panel3.Controls.Add(Me.SelectAllCheckBox)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(449, 33)
        Me.Panel3.TabIndex = 75
        '
        'DelButton
        '
        Me.DelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelButton.BackColor = System.Drawing.Color.Transparent
        Me.DelButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DelButton.Location = New System.Drawing.Point(381, 5)
        Me.DelButton.Name = "DelButton"
        Me.DelButton.Size = New System.Drawing.Size(60, 21)
        Me.DelButton.TabIndex = 81
        Me.DelButton.Text = "Delete"
        Me.DelButton.UseVisualStyleBackColor = False
        '
        'MRTFTemplComboBox
        '
        Me.MRTFTemplComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MRTFTemplComboBox.FormattingEnabled = True
        Me.MRTFTemplComboBox.Location = New System.Drawing.Point(209, 5)
        Me.MRTFTemplComboBox.Name = "MRTFTemplComboBox"
        Me.MRTFTemplComboBox.Size = New System.Drawing.Size(166, 21)
        Me.MRTFTemplComboBox.TabIndex = 1
        '
        'SelectAllCheckBox
        '
        Me.SelectAllCheckBox.AutoSize = True
        Me.SelectAllCheckBox.Location = New System.Drawing.Point(9, 9)
        Me.SelectAllCheckBox.Name = "SelectAllCheckBox"
        Me.SelectAllCheckBox.Size = New System.Drawing.Size(69, 17)
        Me.SelectAllCheckBox.TabIndex = 0
        Me.SelectAllCheckBox.Text = "Select All"
        Me.SelectAllCheckBox.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.TabControl2)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.Selected = False
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(449, 160)
        Me.TabPage3.TabIndex = 6
        Me.TabPage3.Title = "Styles"
        Me.TabPage3.ToolTip = "Page"
        '
        'TabControl2
        '
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(449, 160)
        Me.TabControl2.TabIndex = 0
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage5})
        Me.TabControl2.TextTips = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.AdvancedRadioButton)
        Me.TabPage5.Controls.Add(Me.DefaultRadioButton)
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(1, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(447, 135)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Title = "Standard"
        Me.TabPage5.ToolTip = "Page"
        '
        'AdvancedRadioButton
        '
        Me.AdvancedRadioButton.AutoSize = True
        Me.AdvancedRadioButton.Location = New System.Drawing.Point(20, 45)
        Me.AdvancedRadioButton.Name = "AdvancedRadioButton"
        Me.AdvancedRadioButton.Size = New System.Drawing.Size(99, 17)
        Me.AdvancedRadioButton.TabIndex = 1
        Me.AdvancedRadioButton.TabStop = True
        Me.AdvancedRadioButton.Text = "Advanced style"
        Me.AdvancedRadioButton.UseVisualStyleBackColor = True
        '
        'DefaultRadioButton
        '
        Me.DefaultRadioButton.AutoSize = True
        Me.DefaultRadioButton.Location = New System.Drawing.Point(20, 22)
        Me.DefaultRadioButton.Name = "DefaultRadioButton"
        Me.DefaultRadioButton.Size = New System.Drawing.Size(86, 17)
        Me.DefaultRadioButton.TabIndex = 0
        Me.DefaultRadioButton.TabStop = True
        Me.DefaultRadioButton.Text = "Default style"
        Me.DefaultRadioButton.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(1, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(449, 160)
        Me.TabPage4.TabIndex = 7
        Me.TabPage4.ToolTip = "Page"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pb)
        Me.Panel1.Controls.Add(Me.StylesLabel)
        Me.Panel1.Controls.Add(Me.HDRFTRLabel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 194)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(451, 44)
        Me.Panel1.TabIndex = 1
        '
        'StylesLabel
        '
        Me.StylesLabel.BackColor = System.Drawing.SystemColors.Control
        Me.StylesLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StylesLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StylesLabel.Location = New System.Drawing.Point(232, 0)
        Me.StylesLabel.Name = "StylesLabel"
        Me.StylesLabel.Size = New System.Drawing.Size(219, 44)
        Me.StylesLabel.TabIndex = 1
        Me.StylesLabel.Text = "Label2"
        '
        'HDRFTRLabel
        '
        Me.HDRFTRLabel.BackColor = System.Drawing.SystemColors.Control
        Me.HDRFTRLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.HDRFTRLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HDRFTRLabel.Location = New System.Drawing.Point(0, 0)
        Me.HDRFTRLabel.Name = "HDRFTRLabel"
        Me.HDRFTRLabel.Size = New System.Drawing.Size(232, 44)
        Me.HDRFTRLabel.TabIndex = 0
        Me.HDRFTRLabel.Text = "Label1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblProcess)
        Me.Panel2.Controls.Add(Me.NextButton)
        Me.Panel2.Controls.Add(Me.BackButton)
        Me.Panel2.Controls.Add(Me.CancelButton)
        Me.Panel2.Controls.Add(Me.GenButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 244)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(451, 26)
        Me.Panel2.TabIndex = 2
        '
        'lblProcess
        '
        Me.lblProcess.AutoSize = True
        Me.lblProcess.Location = New System.Drawing.Point(135, 7)
        Me.lblProcess.Name = "lblProcess"
        Me.lblProcess.Size = New System.Drawing.Size(39, 13)
        Me.lblProcess.TabIndex = 6
        Me.lblProcess.Text = "Label1"
        '
        'NextButton
        '
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Location = New System.Drawing.Point(64, 1)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(55, 22)
        Me.NextButton.TabIndex = 5
        Me.NextButton.Text = "Next"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'BackButton
        '
        Me.BackButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BackButton.Location = New System.Drawing.Point(3, 1)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(55, 22)
        Me.BackButton.TabIndex = 4
        Me.BackButton.Text = "Back"
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelButton.Location = New System.Drawing.Point(384, 1)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(62, 22)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'GenButton
        '
        Me.GenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GenButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GenButton.Location = New System.Drawing.Point(316, 1)
        Me.GenButton.Name = "GenButton"
        Me.GenButton.Size = New System.Drawing.Size(62, 22)
        Me.GenButton.TabIndex = 0
        Me.GenButton.Text = "Generate"
        Me.GenButton.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HDRFTRToolStripButton, Me.ToolStripSeparator1, Me.RptConToolStripButton, Me.ToolStripSeparator2, Me.StylesToolStripButton, Me.ToolStripLabel1, Me.NewStyleToolStripButton, Me.ToolStripSeparator3, Me.EditStyleToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(457, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 0
        '
        'HDRFTRToolStripButton
        '
        Me.HDRFTRToolStripButton.AutoToolTip = False
        Me.HDRFTRToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HDRFTRToolStripButton.Image = CType(resources.GetObject("HDRFTRToolStripButton.Image"), System.Drawing.Image)
        Me.HDRFTRToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HDRFTRToolStripButton.Name = "HDRFTRToolStripButton"
        Me.HDRFTRToolStripButton.Size = New System.Drawing.Size(82, 22)
        Me.HDRFTRToolStripButton.Text = "Header/Footer"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'RptConToolStripButton
        '
        Me.RptConToolStripButton.AutoToolTip = False
        Me.RptConToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.RptConToolStripButton.Image = CType(resources.GetObject("RptConToolStripButton.Image"), System.Drawing.Image)
        Me.RptConToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RptConToolStripButton.Name = "RptConToolStripButton"
        Me.RptConToolStripButton.Size = New System.Drawing.Size(91, 22)
        Me.RptConToolStripButton.Text = "Report Contents"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'StylesToolStripButton
        '
        Me.StylesToolStripButton.AutoToolTip = False
        Me.StylesToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StylesToolStripButton.Image = CType(resources.GetObject("StylesToolStripButton.Image"), System.Drawing.Image)
        Me.StylesToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StylesToolStripButton.Name = "StylesToolStripButton"
        Me.StylesToolStripButton.Size = New System.Drawing.Size(40, 22)
        Me.StylesToolStripButton.Text = "Styles"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(88, 22)
        Me.ToolStripLabel1.Text = "                           "
        '
        'NewStyleToolStripButton
        '
        Me.NewStyleToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NewStyleToolStripButton.Image = CType(resources.GetObject("NewStyleToolStripButton.Image"), System.Drawing.Image)
        Me.NewStyleToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewStyleToolStripButton.Name = "NewStyleToolStripButton"
        Me.NewStyleToolStripButton.Size = New System.Drawing.Size(59, 22)
        Me.NewStyleToolStripButton.Text = "New Style"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'EditStyleToolStripButton
        '
        Me.EditStyleToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EditStyleToolStripButton.Image = CType(resources.GetObject("EditStyleToolStripButton.Image"), System.Drawing.Image)
        Me.EditStyleToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EditStyleToolStripButton.Name = "EditStyleToolStripButton"
        Me.EditStyleToolStripButton.Size = New System.Drawing.Size(56, 22)
        Me.EditStyleToolStripButton.Text = "Edit Style"
        '
        'Timer1
        '
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Style.ico")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(106, 26)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'pb
        '
        Me.pb.Location = New System.Drawing.Point(138, 18)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(175, 23)
        Me.pb.TabIndex = 3
        Me.pb.Visible = False
        '
        'frmReportGenWizard2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 298)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportGenWizard2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmReportGenWizard2"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents StylesLabel As System.Windows.Forms.Label
    Friend WithEvents HDRFTRLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HDRCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HDRTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FTRCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FTRTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PgNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents GenButton As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents HDRFTRToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RptConToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StylesToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SelectAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MasterRTFListView As System.Windows.Forms.ListView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents DownButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents NewStyleToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditStyleToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents AdvancedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DefaultRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SaveAsButton As System.Windows.Forms.Button
    Friend WithEvents MRTFTemplComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DelButton As System.Windows.Forms.Button
    Friend WithEvents lblProcess As System.Windows.Forms.Label
    Friend WithEvents pb As System.Windows.Forms.ProgressBar
End Class
