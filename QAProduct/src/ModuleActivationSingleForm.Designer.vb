<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModuleActivationSingleForm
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
Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
Me.Panel1 = New System.Windows.Forms.Panel
Me.closeButton = New System.Windows.Forms.Button
Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
Me.TabPage1 = New Crownwood.DotNetMagic.Controls.TabPage
Me.GroupBox3 = New System.Windows.Forms.GroupBox
Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
Me.Label6 = New System.Windows.Forms.Label
Me.Label7 = New System.Windows.Forms.Label
Me.Label8 = New System.Windows.Forms.Label
Me.Label9 = New System.Windows.Forms.Label
Me.Label10 = New System.Windows.Forms.Label
Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl
Me.SlidingTitleBar1 = New Crownwood.DotNetMagic.Controls.SlidingTitleBar
Me.GroupBox2 = New System.Windows.Forms.GroupBox
Me.Label5 = New System.Windows.Forms.Label
Me.GroupBox1 = New System.Windows.Forms.GroupBox
Me.Label4 = New System.Windows.Forms.Label
Me.activateButton = New System.Windows.Forms.Button
Me.TextBox1 = New System.Windows.Forms.TextBox
Me.quoteNoTextBox = New System.Windows.Forms.TextBox
Me.Label3 = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.Label1 = New System.Windows.Forms.Label
Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
Me.ToolStripContainer1.ContentPanel.SuspendLayout()
Me.ToolStripContainer1.SuspendLayout()
Me.TableLayoutPanel1.SuspendLayout()
Me.Panel1.SuspendLayout()
Me.TabControl1.SuspendLayout()
Me.TabPage1.SuspendLayout()
Me.GroupBox3.SuspendLayout()
Me.TableLayoutPanel2.SuspendLayout()
Me.TableLayoutPanel3.SuspendLayout()
CType(Me.SlidingTitleBar1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.GroupBox2.SuspendLayout()
Me.GroupBox1.SuspendLayout()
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
Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(720, 534)
Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
Me.ToolStripContainer1.LeftToolStripPanelVisible = False
Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
Me.ToolStripContainer1.Name = "ToolStripContainer1"
Me.ToolStripContainer1.RightToolStripPanelVisible = False
Me.ToolStripContainer1.Size = New System.Drawing.Size(720, 534)
Me.ToolStripContainer1.TabIndex = 6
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
Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
Me.TableLayoutPanel1.Size = New System.Drawing.Size(720, 534)
Me.TableLayoutPanel1.TabIndex = 0
'
'Panel1
'
Me.Panel1.Controls.Add(Me.closeButton)
Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
Me.Panel1.Location = New System.Drawing.Point(3, 497)
Me.Panel1.Name = "Panel1"
Me.Panel1.Size = New System.Drawing.Size(714, 34)
Me.Panel1.TabIndex = 0
'
'closeButton
'
Me.closeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.closeButton.Location = New System.Drawing.Point(645, 5)
Me.closeButton.Name = "closeButton"
Me.closeButton.Size = New System.Drawing.Size(60, 24)
Me.closeButton.TabIndex = 1
Me.closeButton.Text = "Close"
Me.closeButton.UseVisualStyleBackColor = True
'
'TabControl1
'
Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
Me.TabControl1.Location = New System.Drawing.Point(3, 3)
Me.TabControl1.Name = "TabControl1"
Me.TabControl1.OfficeDockSides = False
Me.TabControl1.PositionTop = True
Me.TabControl1.SelectedIndex = 0
Me.TabControl1.ShowDropSelect = False
Me.TabControl1.Size = New System.Drawing.Size(714, 488)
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
Me.TabPage1.Location = New System.Drawing.Point(1, 1)
Me.TabPage1.Name = "TabPage1"
Me.TabPage1.SelectBackColor = System.Drawing.Color.Empty
Me.TabPage1.SelectTextBackColor = System.Drawing.Color.Empty
Me.TabPage1.SelectTextColor = System.Drawing.Color.Empty
Me.TabPage1.Size = New System.Drawing.Size(712, 486)
Me.TabPage1.TabIndex = 4
Me.TabPage1.ToolTip = "Page"
'
'GroupBox3
'
Me.GroupBox3.Controls.Add(Me.TableLayoutPanel2)
Me.GroupBox3.Location = New System.Drawing.Point(15, 194)
Me.GroupBox3.Name = "GroupBox3"
Me.GroupBox3.Size = New System.Drawing.Size(680, 278)
Me.GroupBox3.TabIndex = 2
Me.GroupBox3.TabStop = False
Me.GroupBox3.Text = "Module Description"
'
'TableLayoutPanel2
'
Me.TableLayoutPanel2.ColumnCount = 2
Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 0)
Me.TableLayoutPanel2.Controls.Add(Me.SlidingTitleBar1, 1, 0)
Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
Me.TableLayoutPanel2.RowCount = 1
Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
Me.TableLayoutPanel2.Size = New System.Drawing.Size(674, 258)
Me.TableLayoutPanel2.TabIndex = 0
'
'TableLayoutPanel3
'
Me.TableLayoutPanel3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
Me.TableLayoutPanel3.ColumnCount = 2
Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 0)
Me.TableLayoutPanel3.Controls.Add(Me.Label7, 1, 0)
Me.TableLayoutPanel3.Controls.Add(Me.Label8, 0, 1)
Me.TableLayoutPanel3.Controls.Add(Me.Label9, 1, 1)
Me.TableLayoutPanel3.Controls.Add(Me.Label10, 0, 2)
Me.TableLayoutPanel3.Controls.Add(Me.TreeControl1, 1, 2)
Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
Me.TableLayoutPanel3.Location = New System.Drawing.Point(10, 3)
Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(10, 3, 10, 10)
Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
Me.TableLayoutPanel3.RowCount = 3
Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
Me.TableLayoutPanel3.Size = New System.Drawing.Size(317, 245)
Me.TableLayoutPanel3.TabIndex = 0
'
'Label6
'
Me.Label6.AutoSize = True
Me.Label6.Location = New System.Drawing.Point(4, 7)
Me.Label6.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
Me.Label6.Name = "Label6"
Me.Label6.Size = New System.Drawing.Size(75, 13)
Me.Label6.TabIndex = 0
Me.Label6.Text = "Module Name:"
Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'Label7
'
Me.Label7.AutoSize = True
Me.Label7.Location = New System.Drawing.Point(105, 7)
Me.Label7.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
Me.Label7.Name = "Label7"
Me.Label7.Size = New System.Drawing.Size(38, 13)
Me.Label7.TabIndex = 1
Me.Label7.Text = "Label7"
Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'Label8
'
Me.Label8.AutoSize = True
Me.Label8.Location = New System.Drawing.Point(4, 38)
Me.Label8.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
Me.Label8.Name = "Label8"
Me.Label8.Size = New System.Drawing.Size(34, 13)
Me.Label8.TabIndex = 2
Me.Label8.Text = "Price:"
Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'Label9
'
Me.Label9.AutoSize = True
Me.Label9.Location = New System.Drawing.Point(105, 38)
Me.Label9.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
Me.Label9.Name = "Label9"
Me.Label9.Size = New System.Drawing.Size(38, 13)
Me.Label9.TabIndex = 3
Me.Label9.Text = "Label9"
Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
'
'Label10
'
Me.Label10.AutoSize = True
Me.Label10.Location = New System.Drawing.Point(4, 69)
Me.Label10.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
Me.Label10.Name = "Label10"
Me.Label10.Size = New System.Drawing.Size(71, 13)
Me.Label10.TabIndex = 4
Me.Label10.Text = "Sub Modules:"
'
'TreeControl1
'
Me.TreeControl1.Dock = System.Windows.Forms.DockStyle.Fill
Me.TreeControl1.FocusNode = Nothing
Me.TreeControl1.HotBackColor = System.Drawing.Color.Empty
Me.TreeControl1.HotForeColor = System.Drawing.Color.Empty
Me.TreeControl1.Location = New System.Drawing.Point(102, 63)
Me.TreeControl1.Margin = New System.Windows.Forms.Padding(0)
Me.TreeControl1.Name = "TreeControl1"
Me.TreeControl1.SelectedNode = Nothing
Me.TreeControl1.SelectedNoFocusBackColor = System.Drawing.SystemColors.Control
Me.TreeControl1.Size = New System.Drawing.Size(214, 181)
Me.TreeControl1.TabIndex = 5
Me.TreeControl1.Text = "TreeControl1"
'
'SlidingTitleBar1
'
Me.SlidingTitleBar1.Dock = System.Windows.Forms.DockStyle.Fill
Me.SlidingTitleBar1.GradientDirection = Crownwood.DotNetMagic.Controls.GradientDirection.Vertical
Me.SlidingTitleBar1.Length = 26
Me.SlidingTitleBar1.Location = New System.Drawing.Point(347, 3)
Me.SlidingTitleBar1.Margin = New System.Windows.Forms.Padding(10, 3, 10, 10)
Me.SlidingTitleBar1.MouseOverColor = System.Drawing.Color.Empty
Me.SlidingTitleBar1.Name = "SlidingTitleBar1"
Me.SlidingTitleBar1.Panel.BackColor = System.Drawing.SystemColors.ControlLight
Me.SlidingTitleBar1.Panel.Location = New System.Drawing.Point(0, 26)
Me.SlidingTitleBar1.Panel.Name = ""
Me.SlidingTitleBar1.Panel.Size = New System.Drawing.Size(315, 217)
Me.SlidingTitleBar1.Panel.TabIndex = 1
Me.SlidingTitleBar1.Size = New System.Drawing.Size(317, 245)
Me.SlidingTitleBar1.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2003
Me.SlidingTitleBar1.TabIndex = 1
Me.SlidingTitleBar1.Text = "Description"
Me.SlidingTitleBar1.TitleFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
'
'GroupBox2
'
Me.GroupBox2.Controls.Add(Me.Label5)
Me.GroupBox2.Location = New System.Drawing.Point(365, 8)
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.Size = New System.Drawing.Size(330, 180)
Me.GroupBox2.TabIndex = 1
Me.GroupBox2.TabStop = False
Me.GroupBox2.Text = "Contact Details"
'
'Label5
'
Me.Label5.Location = New System.Drawing.Point(15, 24)
Me.Label5.Name = "Label5"
Me.Label5.Size = New System.Drawing.Size(300, 140)
Me.Label5.TabIndex = 0
Me.Label5.Text = "Label5"
'
'GroupBox1
'
Me.GroupBox1.Controls.Add(Me.Label4)
Me.GroupBox1.Controls.Add(Me.activateButton)
Me.GroupBox1.Controls.Add(Me.TextBox1)
Me.GroupBox1.Controls.Add(Me.quoteNoTextBox)
Me.GroupBox1.Controls.Add(Me.Label3)
Me.GroupBox1.Controls.Add(Me.Label2)
Me.GroupBox1.Controls.Add(Me.Label1)
Me.GroupBox1.Location = New System.Drawing.Point(15, 8)
Me.GroupBox1.Name = "GroupBox1"
Me.GroupBox1.Size = New System.Drawing.Size(330, 180)
Me.GroupBox1.TabIndex = 0
Me.GroupBox1.TabStop = False
Me.GroupBox1.Text = "Module Activation"
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.BackColor = System.Drawing.Color.LightGoldenrodYellow
Me.Label4.Location = New System.Drawing.Point(106, 150)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(38, 13)
Me.Label4.TabIndex = 6
Me.Label4.Text = "Label4"
'
'activateButton
'
Me.activateButton.Location = New System.Drawing.Point(245, 116)
Me.activateButton.Name = "activateButton"
Me.activateButton.Size = New System.Drawing.Size(63, 24)
Me.activateButton.TabIndex = 5
Me.activateButton.Text = "Activate"
Me.activateButton.UseVisualStyleBackColor = True
'
'TextBox1
'
Me.TextBox1.Location = New System.Drawing.Point(109, 116)
Me.TextBox1.Name = "TextBox1"
Me.TextBox1.Size = New System.Drawing.Size(125, 21)
Me.TextBox1.TabIndex = 4
'
'quoteNoTextBox
'
Me.quoteNoTextBox.Location = New System.Drawing.Point(109, 81)
Me.quoteNoTextBox.Name = "quoteNoTextBox"
Me.quoteNoTextBox.ReadOnly = True
Me.quoteNoTextBox.Size = New System.Drawing.Size(125, 21)
Me.quoteNoTextBox.TabIndex = 3
'
'Label3
'
Me.Label3.AutoSize = True
Me.Label3.Location = New System.Drawing.Point(19, 119)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(80, 13)
Me.Label3.TabIndex = 2
Me.Label3.Text = "Activation Key:"
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Location = New System.Drawing.Point(18, 84)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(81, 13)
Me.Label2.TabIndex = 1
Me.Label2.Text = "Quote Number:"
'
'Label1
'
Me.Label1.Location = New System.Drawing.Point(18, 24)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(290, 42)
Me.Label1.TabIndex = 0
Me.Label1.Text = "If you have already got activation key for this module please activate now."
'
'ModuleActivationSingleForm
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.ClientSize = New System.Drawing.Size(720, 534)
Me.Controls.Add(Me.ToolStripContainer1)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "ModuleActivationSingleForm"
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "ModuleActivationSingleForm"
Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
Me.ToolStripContainer1.ResumeLayout(False)
Me.ToolStripContainer1.PerformLayout()
Me.TableLayoutPanel1.ResumeLayout(False)
Me.Panel1.ResumeLayout(False)
Me.TabControl1.ResumeLayout(False)
Me.TabPage1.ResumeLayout(False)
Me.GroupBox3.ResumeLayout(False)
Me.TableLayoutPanel2.ResumeLayout(False)
Me.TableLayoutPanel3.ResumeLayout(False)
Me.TableLayoutPanel3.PerformLayout()
CType(Me.SlidingTitleBar1, System.ComponentModel.ISupportInitialize).EndInit()
Me.GroupBox2.ResumeLayout(False)
Me.GroupBox1.ResumeLayout(False)
Me.GroupBox1.PerformLayout()
Me.ResumeLayout(False)

End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents closeButton As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage1 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents quoteNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents activateButton As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SlidingTitleBar1 As Crownwood.DotNetMagic.Controls.SlidingTitleBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
