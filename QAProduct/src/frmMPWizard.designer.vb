<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMPWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMPWizard))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.AbbNameTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.FormalNameTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.NoofProdComboBox = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.StartYearTextBox = New System.Windows.Forms.TextBox
        Me.StartMonthComboBox = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Prod4RevenueTextBox = New System.Windows.Forms.TextBox
        Me.Prod4NameTextBox = New System.Windows.Forms.TextBox
        Me.Prod3RevenueTextBox = New System.Windows.Forms.TextBox
        Me.Prod3NameTextBox = New System.Windows.Forms.TextBox
        Me.Prod2RevenueTextBox = New System.Windows.Forms.TextBox
        Me.Prod2NameTextBox = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Prod1RevenueTextBox = New System.Windows.Forms.TextBox
        Me.Prod1NameTextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage4 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Competitor4TextBox = New System.Windows.Forms.TextBox
        Me.Competitor3TextBox = New System.Windows.Forms.TextBox
        Me.Competitor2TextBox = New System.Windows.Forms.TextBox
        Me.Competitor1TextBox = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.BestSellProdTextBox = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.TabPage5 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.FYLabel = New System.Windows.Forms.Label
        Me.ProfitTextBox = New System.Windows.Forms.TextBox
        Me.GrossProfitTextBox = New System.Windows.Forms.TextBox
        Me.RevenueTextBox = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.TabPage7 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Label32 = New System.Windows.Forms.Label
        Me.TabPage6 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl
        Me.Label31 = New System.Windows.Forms.Label
        Me.TabPage8 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CancelButton = New System.Windows.Forms.Button
        Me.NextButton = New System.Windows.Forms.Button
        Me.BackButton = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.StepTitleLabel = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(509, 331)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(509, 331)
        Me.ToolStripContainer1.TabIndex = 1
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 74)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 4
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(509, 217)
        Me.TabControl1.TabIndex = 5
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2, Me.TabPage3, Me.TabPage4, Me.TabPage5, Me.TabPage7, Me.TabPage6, Me.TabPage8})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.AbbNameTextBox)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.FormalNameTextBox)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.Selected = False
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(507, 192)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "Business Name"
        Me.TabPage1.ToolTip = "Page"
        '
        'AbbNameTextBox
        '
        Me.AbbNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AbbNameTextBox.Location = New System.Drawing.Point(200, 76)
        Me.AbbNameTextBox.Name = "AbbNameTextBox"
        Me.AbbNameTextBox.Size = New System.Drawing.Size(164, 21)
        Me.AbbNameTextBox.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(87, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Abbreviated Name :"
        '
        'FormalNameTextBox
        '
        Me.FormalNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FormalNameTextBox.Location = New System.Drawing.Point(200, 42)
        Me.FormalNameTextBox.Name = "FormalNameTextBox"
        Me.FormalNameTextBox.Size = New System.Drawing.Size(164, 21)
        Me.FormalNameTextBox.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(114, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Formal Name :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "What is the name of your business?"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.NoofProdComboBox)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.StartYearTextBox)
        Me.TabPage2.Controls.Add(Me.StartMonthComboBox)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(507, 192)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "Product Names (1)"
        Me.TabPage2.ToolTip = "Page"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(389, 46)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 13)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "month"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(310, 46)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(29, 13)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "year"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(67, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Number of Products and Services :"
        '
        'NoofProdComboBox
        '
        Me.NoofProdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NoofProdComboBox.FormattingEnabled = True
        Me.NoofProdComboBox.Location = New System.Drawing.Point(260, 126)
        Me.NoofProdComboBox.Name = "NoofProdComboBox"
        Me.NoofProdComboBox.Size = New System.Drawing.Size(38, 21)
        Me.NoofProdComboBox.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(425, 32)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "How many products/services or major product/service areas do you wish to forecast" & _
            " for?"
        '
        'StartYearTextBox
        '
        Me.StartYearTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StartYearTextBox.Location = New System.Drawing.Point(260, 43)
        Me.StartYearTextBox.Name = "StartYearTextBox"
        Me.StartYearTextBox.Size = New System.Drawing.Size(44, 21)
        Me.StartYearTextBox.TabIndex = 3
        Me.StartYearTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StartMonthComboBox
        '
        Me.StartMonthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StartMonthComboBox.FormattingEnabled = True
        Me.StartMonthComboBox.Location = New System.Drawing.Point(345, 42)
        Me.StartMonthComboBox.Name = "StartMonthComboBox"
        Me.StartMonthComboBox.Size = New System.Drawing.Size(38, 21)
        Me.StartMonthComboBox.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(261, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "What is the starting year and month of the forecast?"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Prod4RevenueTextBox)
        Me.TabPage3.Controls.Add(Me.Prod4NameTextBox)
        Me.TabPage3.Controls.Add(Me.Prod3RevenueTextBox)
        Me.TabPage3.Controls.Add(Me.Prod3NameTextBox)
        Me.TabPage3.Controls.Add(Me.Prod2RevenueTextBox)
        Me.TabPage3.Controls.Add(Me.Prod2NameTextBox)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Prod1RevenueTextBox)
        Me.TabPage3.Controls.Add(Me.Prod1NameTextBox)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.Selected = False
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(507, 192)
        Me.TabPage3.TabIndex = 6
        Me.TabPage3.Title = "Product Names (2)"
        Me.TabPage3.ToolTip = "Page"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(284, 154)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(11, 13)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "-"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(284, 121)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(11, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "-"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(284, 94)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(11, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "-"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(284, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(11, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "-"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(55, 149)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "4."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(55, 121)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "3."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(55, 94)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(17, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "2."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(55, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "1."
        '
        'Prod4RevenueTextBox
        '
        Me.Prod4RevenueTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod4RevenueTextBox.Location = New System.Drawing.Point(301, 147)
        Me.Prod4RevenueTextBox.Name = "Prod4RevenueTextBox"
        Me.Prod4RevenueTextBox.Size = New System.Drawing.Size(90, 21)
        Me.Prod4RevenueTextBox.TabIndex = 10
        Me.Prod4RevenueTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Prod4NameTextBox
        '
        Me.Prod4NameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod4NameTextBox.Location = New System.Drawing.Point(78, 146)
        Me.Prod4NameTextBox.Name = "Prod4NameTextBox"
        Me.Prod4NameTextBox.Size = New System.Drawing.Size(200, 21)
        Me.Prod4NameTextBox.TabIndex = 9
        '
        'Prod3RevenueTextBox
        '
        Me.Prod3RevenueTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod3RevenueTextBox.Location = New System.Drawing.Point(301, 119)
        Me.Prod3RevenueTextBox.Name = "Prod3RevenueTextBox"
        Me.Prod3RevenueTextBox.Size = New System.Drawing.Size(90, 21)
        Me.Prod3RevenueTextBox.TabIndex = 8
        Me.Prod3RevenueTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Prod3NameTextBox
        '
        Me.Prod3NameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod3NameTextBox.Location = New System.Drawing.Point(78, 119)
        Me.Prod3NameTextBox.Name = "Prod3NameTextBox"
        Me.Prod3NameTextBox.Size = New System.Drawing.Size(200, 21)
        Me.Prod3NameTextBox.TabIndex = 7
        '
        'Prod2RevenueTextBox
        '
        Me.Prod2RevenueTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod2RevenueTextBox.Location = New System.Drawing.Point(301, 92)
        Me.Prod2RevenueTextBox.Name = "Prod2RevenueTextBox"
        Me.Prod2RevenueTextBox.Size = New System.Drawing.Size(90, 21)
        Me.Prod2RevenueTextBox.TabIndex = 6
        Me.Prod2RevenueTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Prod2NameTextBox
        '
        Me.Prod2NameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod2NameTextBox.Location = New System.Drawing.Point(78, 92)
        Me.Prod2NameTextBox.Name = "Prod2NameTextBox"
        Me.Prod2NameTextBox.Size = New System.Drawing.Size(200, 21)
        Me.Prod2NameTextBox.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(295, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "[Revenue Last Year]"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(131, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "[Product Name]"
        '
        'Prod1RevenueTextBox
        '
        Me.Prod1RevenueTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod1RevenueTextBox.Location = New System.Drawing.Point(301, 65)
        Me.Prod1RevenueTextBox.Name = "Prod1RevenueTextBox"
        Me.Prod1RevenueTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Prod1RevenueTextBox.Size = New System.Drawing.Size(90, 21)
        Me.Prod1RevenueTextBox.TabIndex = 2
        Me.Prod1RevenueTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Prod1NameTextBox
        '
        Me.Prod1NameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prod1NameTextBox.Location = New System.Drawing.Point(78, 65)
        Me.Prod1NameTextBox.Name = "Prod1NameTextBox"
        Me.Prod1NameTextBox.Size = New System.Drawing.Size(200, 21)
        Me.Prod1NameTextBox.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(428, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "What are the names and approximate revenue of your 4 best selling products/servic" & _
            "es?"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Competitor4TextBox)
        Me.TabPage4.Controls.Add(Me.Competitor3TextBox)
        Me.TabPage4.Controls.Add(Me.Competitor2TextBox)
        Me.TabPage4.Controls.Add(Me.Competitor1TextBox)
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.BestSellProdTextBox)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Location = New System.Drawing.Point(1, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage4.Selected = False
        Me.TabPage4.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage4.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage4.Size = New System.Drawing.Size(507, 192)
        Me.TabPage4.TabIndex = 7
        Me.TabPage4.Title = "Competitor Name"
        Me.TabPage4.ToolTip = "Page"
        '
        'Competitor4TextBox
        '
        Me.Competitor4TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Competitor4TextBox.Location = New System.Drawing.Point(177, 158)
        Me.Competitor4TextBox.Name = "Competitor4TextBox"
        Me.Competitor4TextBox.Size = New System.Drawing.Size(200, 21)
        Me.Competitor4TextBox.TabIndex = 10
        '
        'Competitor3TextBox
        '
        Me.Competitor3TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Competitor3TextBox.Location = New System.Drawing.Point(177, 131)
        Me.Competitor3TextBox.Name = "Competitor3TextBox"
        Me.Competitor3TextBox.Size = New System.Drawing.Size(200, 21)
        Me.Competitor3TextBox.TabIndex = 9
        '
        'Competitor2TextBox
        '
        Me.Competitor2TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Competitor2TextBox.Location = New System.Drawing.Point(177, 104)
        Me.Competitor2TextBox.Name = "Competitor2TextBox"
        Me.Competitor2TextBox.Size = New System.Drawing.Size(200, 21)
        Me.Competitor2TextBox.TabIndex = 8
        '
        'Competitor1TextBox
        '
        Me.Competitor1TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Competitor1TextBox.Location = New System.Drawing.Point(177, 77)
        Me.Competitor1TextBox.Name = "Competitor1TextBox"
        Me.Competitor1TextBox.Size = New System.Drawing.Size(200, 21)
        Me.Competitor1TextBox.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(93, 160)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Competitor 4 :"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(93, 133)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 13)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "Competitor 3 :"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(93, 106)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "Competitor 2 :"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(93, 79)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 13)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "Competitor 1 :"
        '
        'BestSellProdTextBox
        '
        Me.BestSellProdTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BestSellProdTextBox.Location = New System.Drawing.Point(177, 41)
        Me.BestSellProdTextBox.Name = "BestSellProdTextBox"
        Me.BestSellProdTextBox.Size = New System.Drawing.Size(200, 21)
        Me.BestSellProdTextBox.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(64, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(105, 13)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Your product name :"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(417, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "What is the name of your bestselling product/service and your 3 biggest competitor" & _
            "s?"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.FYLabel)
        Me.TabPage5.Controls.Add(Me.ProfitTextBox)
        Me.TabPage5.Controls.Add(Me.GrossProfitTextBox)
        Me.TabPage5.Controls.Add(Me.RevenueTextBox)
        Me.TabPage5.Controls.Add(Me.Label28)
        Me.TabPage5.Controls.Add(Me.Label27)
        Me.TabPage5.Controls.Add(Me.Label26)
        Me.TabPage5.Controls.Add(Me.Label25)
        Me.TabPage5.Controls.Add(Me.Label24)
        Me.TabPage5.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Location = New System.Drawing.Point(1, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage5.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage5.Size = New System.Drawing.Size(507, 192)
        Me.TabPage5.TabIndex = 8
        Me.TabPage5.Title = "Past Revenue"
        Me.TabPage5.ToolTip = "Page"
        '
        'FYLabel
        '
        Me.FYLabel.AutoSize = True
        Me.FYLabel.Location = New System.Drawing.Point(226, 40)
        Me.FYLabel.Name = "FYLabel"
        Me.FYLabel.Size = New System.Drawing.Size(44, 13)
        Me.FYLabel.TabIndex = 9
        Me.FYLabel.Text = "Label31"
        '
        'ProfitTextBox
        '
        Me.ProfitTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProfitTextBox.Location = New System.Drawing.Point(225, 127)
        Me.ProfitTextBox.Name = "ProfitTextBox"
        Me.ProfitTextBox.Size = New System.Drawing.Size(90, 21)
        Me.ProfitTextBox.TabIndex = 8
        Me.ProfitTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GrossProfitTextBox
        '
        Me.GrossProfitTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GrossProfitTextBox.Location = New System.Drawing.Point(225, 100)
        Me.GrossProfitTextBox.Name = "GrossProfitTextBox"
        Me.GrossProfitTextBox.Size = New System.Drawing.Size(90, 21)
        Me.GrossProfitTextBox.TabIndex = 7
        Me.GrossProfitTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RevenueTextBox
        '
        Me.RevenueTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RevenueTextBox.Location = New System.Drawing.Point(225, 73)
        Me.RevenueTextBox.Name = "RevenueTextBox"
        Me.RevenueTextBox.Size = New System.Drawing.Size(90, 21)
        Me.RevenueTextBox.TabIndex = 6
        Me.RevenueTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(175, 129)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(40, 13)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Profit :"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(146, 102)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Gross Profit :"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(158, 75)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(57, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "Revenue :"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(136, 40)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Financial Year :"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(16, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(168, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Enter your approximate revenue."
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label32)
        Me.TabPage7.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Location = New System.Drawing.Point(1, 24)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage7.Selected = False
        Me.TabPage7.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage7.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage7.Size = New System.Drawing.Size(507, 192)
        Me.TabPage7.TabIndex = 10
        Me.TabPage7.Title = "Finish"
        Me.TabPage7.ToolTip = "Page"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(16, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(440, 154)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = resources.GetString("Label32.Text")
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Controls.Add(Me.TreeControl1)
        Me.TabPage6.Controls.Add(Me.Label31)
        Me.TabPage6.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Location = New System.Drawing.Point(1, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage6.Selected = False
        Me.TabPage6.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage6.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage6.Size = New System.Drawing.Size(507, 192)
        Me.TabPage6.TabIndex = 9
        Me.TabPage6.Title = "Profiles"
        Me.TabPage6.ToolTip = "Page"
        '
        'TreeControl1
        '
        Me.TreeControl1.FocusNode = Nothing
        Me.TreeControl1.HotBackColor = System.Drawing.Color.Empty
        Me.TreeControl1.HotForeColor = System.Drawing.Color.Empty
        Me.TreeControl1.Location = New System.Drawing.Point(96, 55)
        Me.TreeControl1.Name = "TreeControl1"
        Me.TreeControl1.SelectedNode = Nothing
        Me.TreeControl1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
        Me.TreeControl1.Size = New System.Drawing.Size(261, 86)
        Me.TreeControl1.TabIndex = 2
        Me.TreeControl1.Text = "TreeControl1"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(16, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 13)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "Please, select profile."
        '
        'TabPage8
        '
        Me.TabPage8.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage8.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage8.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage8.Location = New System.Drawing.Point(1, 24)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage8.Selected = False
        Me.TabPage8.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage8.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage8.Size = New System.Drawing.Size(507, 192)
        Me.TabPage8.TabIndex = 11
        Me.TabPage8.ToolTip = "Page"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.CancelButton)
        Me.Panel2.Controls.Add(Me.NextButton)
        Me.Panel2.Controls.Add(Me.BackButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 291)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(509, 40)
        Me.Panel2.TabIndex = 4
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.Location = New System.Drawing.Point(62, 9)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(62, 24)
        Me.CancelButton.TabIndex = 6
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NextButton.BackColor = System.Drawing.SystemColors.Control
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NextButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.Location = New System.Drawing.Point(391, 9)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(106, 24)
        Me.NextButton.TabIndex = 5
        Me.NextButton.Text = "Next"
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'BackButton
        '
        Me.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackButton.BackColor = System.Drawing.SystemColors.Control
        Me.BackButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BackButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackButton.Location = New System.Drawing.Point(279, 9)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(106, 24)
        Me.BackButton.TabIndex = 4
        Me.BackButton.Text = "Back"
        Me.BackButton.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.StepTitleLabel)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.TitleLabel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(509, 74)
        Me.Panel1.TabIndex = 3
        '
        'StepTitleLabel
        '
        Me.StepTitleLabel.AutoSize = True
        Me.StepTitleLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StepTitleLabel.Location = New System.Drawing.Point(12, 47)
        Me.StepTitleLabel.Name = "StepTitleLabel"
        Me.StepTitleLabel.Size = New System.Drawing.Size(44, 13)
        Me.StepTitleLabel.TabIndex = 3
        Me.StepTitleLabel.Text = "Label1"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(392, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 9)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(59, 18)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Label1"
        '
        'frmMPWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 331)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMPWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMPWizard"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage4 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage5 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage6 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AbbNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FormalNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents StartYearTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartMonthComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NoofProdComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Prod1RevenueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Prod1NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Prod4RevenueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Prod4NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Prod3RevenueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Prod3NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Prod2RevenueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Prod2NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents BestSellProdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Competitor4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Competitor3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Competitor2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Competitor1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProfitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GrossProfitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RevenueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents StepTitleLabel As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents FYLabel As System.Windows.Forms.Label
    Friend WithEvents TabPage7 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents TabPage8 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Label32 As System.Windows.Forms.Label
End Class
