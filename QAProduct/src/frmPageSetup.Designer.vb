<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPageSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPageSetup))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.LandscapePictureBox = New System.Windows.Forms.PictureBox
        Me.PortraitPictureBox = New System.Windows.Forms.PictureBox
        Me.ApplyToComboBox = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LandscapeButtonWithStyle = New Crownwood.DotNetMagic.Controls.ButtonWithStyle
        Me.PortraitButtonWithStyle = New Crownwood.DotNetMagic.Controls.ButtonWithStyle
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RightMNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.BottomMNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.LeftMNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.TopMNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.LandscapePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PortraitPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RightMNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomMNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftMNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopMNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(377, 341)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(377, 341)
        Me.ToolStripContainer1.TabIndex = 4
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(377, 341)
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
        Me.TabControl1.Size = New System.Drawing.Size(371, 300)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage1})
        Me.TabControl1.TextTips = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.GroupBox3)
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
        Me.TabPage1.Size = New System.Drawing.Size(369, 275)
        Me.TabPage1.TabIndex = 5
        Me.TabPage1.Title = "Margins"
        Me.TabPage1.ToolTip = "Page"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LandscapePictureBox)
        Me.GroupBox3.Controls.Add(Me.PortraitPictureBox)
        Me.GroupBox3.Controls.Add(Me.ApplyToComboBox)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 178)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(353, 92)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Preview"
        '
        'LandscapePictureBox
        '
        Me.LandscapePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LandscapePictureBox.Image = CType(resources.GetObject("LandscapePictureBox.Image"), System.Drawing.Image)
        Me.LandscapePictureBox.Location = New System.Drawing.Point(254, 24)
        Me.LandscapePictureBox.Name = "LandscapePictureBox"
        Me.LandscapePictureBox.Size = New System.Drawing.Size(74, 50)
        Me.LandscapePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LandscapePictureBox.TabIndex = 3
        Me.LandscapePictureBox.TabStop = False
        '
        'PortraitPictureBox
        '
        Me.PortraitPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PortraitPictureBox.Image = CType(resources.GetObject("PortraitPictureBox.Image"), System.Drawing.Image)
        Me.PortraitPictureBox.Location = New System.Drawing.Point(270, 17)
        Me.PortraitPictureBox.Name = "PortraitPictureBox"
        Me.PortraitPictureBox.Size = New System.Drawing.Size(58, 66)
        Me.PortraitPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PortraitPictureBox.TabIndex = 2
        Me.PortraitPictureBox.TabStop = False
        '
        'ApplyToComboBox
        '
        Me.ApplyToComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ApplyToComboBox.FormattingEnabled = True
        Me.ApplyToComboBox.Location = New System.Drawing.Point(25, 33)
        Me.ApplyToComboBox.Name = "ApplyToComboBox"
        Me.ApplyToComboBox.Size = New System.Drawing.Size(133, 21)
        Me.ApplyToComboBox.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(22, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Appl&y to:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.LandscapeButtonWithStyle)
        Me.GroupBox2.Controls.Add(Me.PortraitButtonWithStyle)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(353, 91)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Orientation"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(103, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Land&scape"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "&Portrait"
        '
        'LandscapeButtonWithStyle
        '
        Me.LandscapeButtonWithStyle.Image = CType(resources.GetObject("LandscapeButtonWithStyle.Image"), System.Drawing.Image)
        Me.LandscapeButtonWithStyle.Location = New System.Drawing.Point(102, 20)
        Me.LandscapeButtonWithStyle.Name = "LandscapeButtonWithStyle"
        Me.LandscapeButtonWithStyle.Size = New System.Drawing.Size(55, 43)
        Me.LandscapeButtonWithStyle.TabIndex = 1
        '
        'PortraitButtonWithStyle
        '
        Me.PortraitButtonWithStyle.Image = CType(resources.GetObject("PortraitButtonWithStyle.Image"), System.Drawing.Image)
        Me.PortraitButtonWithStyle.Location = New System.Drawing.Point(25, 20)
        Me.PortraitButtonWithStyle.Name = "PortraitButtonWithStyle"
        Me.PortraitButtonWithStyle.Size = New System.Drawing.Size(55, 43)
        Me.PortraitButtonWithStyle.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RightMNumericUpDown)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.BottomMNumericUpDown)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.LeftMNumericUpDown)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TopMNumericUpDown)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(353, 72)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Margins"
        '
        'RightMNumericUpDown
        '
        Me.RightMNumericUpDown.DecimalPlaces = 2
        Me.RightMNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.RightMNumericUpDown.Location = New System.Drawing.Point(253, 42)
        Me.RightMNumericUpDown.Name = "RightMNumericUpDown"
        Me.RightMNumericUpDown.Size = New System.Drawing.Size(75, 21)
        Me.RightMNumericUpDown.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(211, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "&Right:"
        '
        'BottomMNumericUpDown
        '
        Me.BottomMNumericUpDown.DecimalPlaces = 2
        Me.BottomMNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.BottomMNumericUpDown.Location = New System.Drawing.Point(253, 15)
        Me.BottomMNumericUpDown.Name = "BottomMNumericUpDown"
        Me.BottomMNumericUpDown.Size = New System.Drawing.Size(75, 21)
        Me.BottomMNumericUpDown.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(202, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "&Bottom:"
        '
        'LeftMNumericUpDown
        '
        Me.LeftMNumericUpDown.DecimalPlaces = 2
        Me.LeftMNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.LeftMNumericUpDown.Location = New System.Drawing.Point(82, 42)
        Me.LeftMNumericUpDown.Name = "LeftMNumericUpDown"
        Me.LeftMNumericUpDown.Size = New System.Drawing.Size(75, 21)
        Me.LeftMNumericUpDown.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "&Left:"
        '
        'TopMNumericUpDown
        '
        Me.TopMNumericUpDown.DecimalPlaces = 2
        Me.TopMNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TopMNumericUpDown.Location = New System.Drawing.Point(82, 15)
        Me.TopMNumericUpDown.Name = "TopMNumericUpDown"
        Me.TopMNumericUpDown.Size = New System.Drawing.Size(75, 21)
        Me.TopMNumericUpDown.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Top:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 309)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(371, 29)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(317, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(51, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOk.Location = New System.Drawing.Point(260, 2)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(51, 24)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'frmPageSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(377, 341)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPageSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmPageSetup"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.LandscapePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PortraitPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RightMNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomMNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftMNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopMNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LeftMNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TopMNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RightMNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BottomMNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PortraitButtonWithStyle As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LandscapeButtonWithStyle As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Friend WithEvents ApplyToComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LandscapePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PortraitPictureBox As System.Windows.Forms.PictureBox
End Class
