<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportGenWizard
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
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.PgNumCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FooterComboBox = New System.Windows.Forms.ComboBox()
        Me.FTRCheckBox = New System.Windows.Forms.CheckBox()
        Me.FTRTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.HeaderComboBox = New System.Windows.Forms.ComboBox()
        Me.HDRCheckBox = New System.Windows.Forms.CheckBox()
        Me.HDRTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.DownButton = New System.Windows.Forms.Button()
        Me.UpButton = New System.Windows.Forms.Button()
        Me.TabControl3 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.MasterRTFListView = New System.Windows.Forms.ListView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.EdTitleButton = New System.Windows.Forms.Button()
        Me.GenRepButton = New System.Windows.Forms.Button()
        Me.CancellButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel2.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(498, 245)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(498, 245)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(498, 205)
        Me.TabControl1.TabIndex = 5
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1, Me.TabPage2})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.PgNumCheckBox)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Location = New System.Drawing.Point(1, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage1.Size = New System.Drawing.Size(496, 180)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Title = "HDRFTR"
        Me.TabPage1.ToolTip = "Page"
        '
        'PgNumCheckBox
        '
        Me.PgNumCheckBox.AutoSize = True
        Me.PgNumCheckBox.Location = New System.Drawing.Point(32, 175)
        Me.PgNumCheckBox.Name = "PgNumCheckBox"
        Me.PgNumCheckBox.Size = New System.Drawing.Size(90, 17)
        Me.PgNumCheckBox.TabIndex = 9
        Me.PgNumCheckBox.Text = "Page Number"
        Me.PgNumCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.FooterComboBox)
        Me.GroupBox2.Controls.Add(Me.FTRCheckBox)
        Me.GroupBox2.Controls.Add(Me.FTRTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(474, 76)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'FooterComboBox
        '
        Me.FooterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FooterComboBox.FormattingEnabled = True
        Me.FooterComboBox.Location = New System.Drawing.Point(315, 43)
        Me.FooterComboBox.Name = "FooterComboBox"
        Me.FooterComboBox.Size = New System.Drawing.Size(139, 21)
        Me.FooterComboBox.TabIndex = 6
        '
        'FTRCheckBox
        '
        Me.FTRCheckBox.AutoSize = True
        Me.FTRCheckBox.Location = New System.Drawing.Point(21, 20)
        Me.FTRCheckBox.Name = "FTRCheckBox"
        Me.FTRCheckBox.Size = New System.Drawing.Size(58, 17)
        Me.FTRCheckBox.TabIndex = 5
        Me.FTRCheckBox.Text = "Footer"
        Me.FTRCheckBox.UseVisualStyleBackColor = True
        '
        'FTRTextBox
        '
        Me.FTRTextBox.Location = New System.Drawing.Point(21, 43)
        Me.FTRTextBox.Name = "FTRTextBox"
        Me.FTRTextBox.Size = New System.Drawing.Size(288, 21)
        Me.FTRTextBox.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.HeaderComboBox)
        Me.GroupBox1.Controls.Add(Me.HDRCheckBox)
        Me.GroupBox1.Controls.Add(Me.HDRTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(474, 76)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'HeaderComboBox
        '
        Me.HeaderComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HeaderComboBox.FormattingEnabled = True
        Me.HeaderComboBox.Location = New System.Drawing.Point(315, 43)
        Me.HeaderComboBox.Name = "HeaderComboBox"
        Me.HeaderComboBox.Size = New System.Drawing.Size(139, 21)
        Me.HeaderComboBox.TabIndex = 4
        '
        'HDRCheckBox
        '
        Me.HDRCheckBox.AutoSize = True
        Me.HDRCheckBox.Location = New System.Drawing.Point(21, 20)
        Me.HDRCheckBox.Name = "HDRCheckBox"
        Me.HDRCheckBox.Size = New System.Drawing.Size(61, 17)
        Me.HDRCheckBox.TabIndex = 3
        Me.HDRCheckBox.Text = "Header"
        Me.HDRCheckBox.UseVisualStyleBackColor = True
        '
        'HDRTextBox
        '
        Me.HDRTextBox.Location = New System.Drawing.Point(21, 43)
        Me.HDRTextBox.Name = "HDRTextBox"
        Me.HDRTextBox.Size = New System.Drawing.Size(288, 21)
        Me.HDRTextBox.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.DownButton)
        Me.TabPage2.Controls.Add(Me.UpButton)
        Me.TabPage2.Controls.Add(Me.TabControl3)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.Selected = False
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(496, 180)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "Report Content"
        Me.TabPage2.ToolTip = "Page"
        '
        'DownButton
        '
        Me.DownButton.BackColor = System.Drawing.Color.Transparent
        Me.DownButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DownButton.Location = New System.Drawing.Point(428, 54)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(57, 21)
        Me.DownButton.TabIndex = 71
        Me.DownButton.Text = "Down"
        Me.DownButton.UseVisualStyleBackColor = False
        '
        'UpButton
        '
        Me.UpButton.BackColor = System.Drawing.Color.Transparent
        Me.UpButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.UpButton.Location = New System.Drawing.Point(428, 27)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.Size = New System.Drawing.Size(57, 21)
        Me.UpButton.TabIndex = 70
        Me.UpButton.Text = "Up"
        Me.UpButton.UseVisualStyleBackColor = False
        '
        'TabControl3
        '
        Me.TabControl3.BackColor = System.Drawing.Color.White
        Me.TabControl3.Location = New System.Drawing.Point(11, 3)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.OfficeDockSides = False
        Me.TabControl3.PositionTop = True
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.ShowDropSelect = False
        Me.TabControl3.Size = New System.Drawing.Size(411, 192)
        Me.TabControl3.TabIndex = 69
        Me.TabControl3.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage3})
        Me.TabControl3.TextTips = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.MasterRTFListView)
        Me.TabPage3.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Location = New System.Drawing.Point(1, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage3.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage3.Size = New System.Drawing.Size(409, 167)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Title = "Report Templates"
        Me.TabPage3.ToolTip = "Page"
        '
        'MasterRTFListView
        '
        Me.MasterRTFListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MasterRTFListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MasterRTFListView.Location = New System.Drawing.Point(0, 0)
        Me.MasterRTFListView.Name = "MasterRTFListView"
        Me.MasterRTFListView.Size = New System.Drawing.Size(409, 167)
        Me.MasterRTFListView.TabIndex = 62
        Me.MasterRTFListView.UseCompatibleStateImageBehavior = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.EdTitleButton)
        Me.Panel2.Controls.Add(Me.GenRepButton)
        Me.Panel2.Controls.Add(Me.CancellButton)
        Me.Panel2.Controls.Add(Me.BackButton)
        Me.Panel2.Controls.Add(Me.NextButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 205)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(498, 40)
        Me.Panel2.TabIndex = 4
        '
        'EdTitleButton
        '
        Me.EdTitleButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.EdTitleButton.Location = New System.Drawing.Point(208, 9)
        Me.EdTitleButton.Name = "EdTitleButton"
        Me.EdTitleButton.Size = New System.Drawing.Size(87, 24)
        Me.EdTitleButton.TabIndex = 4
        Me.EdTitleButton.Text = "Edit title page"
        Me.EdTitleButton.UseVisualStyleBackColor = True
        '
        'GenRepButton
        '
        Me.GenRepButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GenRepButton.Location = New System.Drawing.Point(348, 9)
        Me.GenRepButton.Name = "GenRepButton"
        Me.GenRepButton.Size = New System.Drawing.Size(66, 24)
        Me.GenRepButton.TabIndex = 3
        Me.GenRepButton.Text = "Generate"
        Me.GenRepButton.UseVisualStyleBackColor = True
        '
        'CancellButton
        '
        Me.CancellButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancellButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancellButton.Location = New System.Drawing.Point(420, 9)
        Me.CancellButton.Name = "CancellButton"
        Me.CancellButton.Size = New System.Drawing.Size(66, 24)
        Me.CancellButton.TabIndex = 2
        Me.CancellButton.Text = "Cancel"
        Me.CancellButton.UseVisualStyleBackColor = True
        '
        'BackButton
        '
        Me.BackButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BackButton.Location = New System.Drawing.Point(12, 9)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(66, 24)
        Me.BackButton.TabIndex = 1
        Me.BackButton.Text = "&Back"
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.NextButton.Location = New System.Drawing.Point(84, 9)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(66, 24)
        Me.NextButton.TabIndex = 0
        Me.NextButton.Text = "&Next"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'frmReportGenWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancellButton
        Me.ClientSize = New System.Drawing.Size(498, 245)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportGenWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmReportGenWizard"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CancellButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GenRepButton As System.Windows.Forms.Button
    Friend WithEvents PgNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FooterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FTRCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FTRTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents HeaderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HDRCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HDRTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TabControl3 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents MasterRTFListView As System.Windows.Forms.ListView
    Friend WithEvents EdTitleButton As System.Windows.Forms.Button
    Friend WithEvents UpButton As System.Windows.Forms.Button
    Friend WithEvents DownButton As System.Windows.Forms.Button
End Class
