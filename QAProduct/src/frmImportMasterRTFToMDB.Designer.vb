<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportMasterRTFToMDB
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
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.CustomizationTabPage = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.TabControl3 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage3 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.MasterRTFListView = New System.Windows.Forms.ListView()
        Me.TabControl2 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.TabPage2 = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.RTFFilesListBox = New System.Windows.Forms.ListBox()
        Me.btnSgleDown = New System.Windows.Forms.Button()
        Me.btnSgleUp = New System.Windows.Forms.Button()
        Me.btnLeftArrow = New System.Windows.Forms.Button()
        Me.btnRightArrow = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.CustomizationTabPage.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(563, 278)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(563, 278)
        Me.ToolStripContainer1.TabIndex = 1
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(563, 278)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.EditButton)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 246)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(557, 29)
        Me.Panel1.TabIndex = 0
        '
        'EditButton
        '
        Me.EditButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.EditButton.Location = New System.Drawing.Point(8, 1)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(61, 24)
        Me.EditButton.TabIndex = 2
        Me.EditButton.Text = "Edit"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(488, 1)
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
        Me.btnOK.Location = New System.Drawing.Point(421, 1)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(61, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl1.Location = New System.Drawing.Point(3, 38)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(557, 202)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.CustomizationTabPage})
        Me.TabControl1.TextTips = True
        '
        'CustomizationTabPage
        '
        Me.CustomizationTabPage.BackColor = System.Drawing.Color.Transparent
        Me.CustomizationTabPage.Controls.Add(Me.TabControl3)
        Me.CustomizationTabPage.Controls.Add(Me.TabControl2)
        Me.CustomizationTabPage.Controls.Add(Me.btnSgleDown)
        Me.CustomizationTabPage.Controls.Add(Me.btnSgleUp)
        Me.CustomizationTabPage.Controls.Add(Me.btnLeftArrow)
        Me.CustomizationTabPage.Controls.Add(Me.btnRightArrow)
        Me.CustomizationTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.Location = New System.Drawing.Point(1, 1)
        Me.CustomizationTabPage.Name = "CustomizationTabPage"
        Me.CustomizationTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.CustomizationTabPage.Size = New System.Drawing.Size(555, 200)
        Me.CustomizationTabPage.TabIndex = 4
        Me.CustomizationTabPage.Title = "Grouping"
        Me.CustomizationTabPage.ToolTip = "Page"
        '
        'TabControl3
        '
        Me.TabControl3.BackColor = System.Drawing.Color.White
        Me.TabControl3.Location = New System.Drawing.Point(8, 8)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.OfficeDockSides = False
        Me.TabControl3.PositionTop = True
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.ShowDropSelect = False
        Me.TabControl3.Size = New System.Drawing.Size(247, 157)
        Me.TabControl3.TabIndex = 68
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
        Me.TabPage3.Size = New System.Drawing.Size(245, 132)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Title = "Master RTF List"
        Me.TabPage3.ToolTip = "Page"
        '
        'MasterRTFListView
        '
        Me.MasterRTFListView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MasterRTFListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MasterRTFListView.Location = New System.Drawing.Point(0, 0)
        Me.MasterRTFListView.Name = "MasterRTFListView"
        Me.MasterRTFListView.Scrollable = False
        Me.MasterRTFListView.Size = New System.Drawing.Size(245, 132)
        Me.MasterRTFListView.TabIndex = 62
        Me.MasterRTFListView.UseCompatibleStateImageBehavior = False
        '
        'TabControl2
        '
        Me.TabControl2.BackColor = System.Drawing.Color.White
        Me.TabControl2.Location = New System.Drawing.Point(300, 8)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.OfficeDockSides = False
        Me.TabControl2.PositionTop = True
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.ShowDropSelect = False
        Me.TabControl2.Size = New System.Drawing.Size(247, 157)
        Me.TabControl2.TabIndex = 67
        Me.TabControl2.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.TabPage2})
        Me.TabControl2.TextTips = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.RTFFilesListBox)
        Me.TabPage2.InactiveBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.InactiveTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Location = New System.Drawing.Point(1, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.SelectBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextBackColor = System.Drawing.Color.Empty
        Me.TabPage2.SelectTextColor = System.Drawing.Color.Empty
        Me.TabPage2.Size = New System.Drawing.Size(245, 132)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Title = "RTF Files"
        Me.TabPage2.ToolTip = "Page"
        '
        'RTFFilesListBox
        '
        Me.RTFFilesListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTFFilesListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTFFilesListBox.FormattingEnabled = True
        Me.RTFFilesListBox.Location = New System.Drawing.Point(0, 0)
        Me.RTFFilesListBox.Name = "RTFFilesListBox"
        Me.RTFFilesListBox.Size = New System.Drawing.Size(245, 130)
        Me.RTFFilesListBox.TabIndex = 0
        '
        'btnSgleDown
        '
        Me.btnSgleDown.BackColor = System.Drawing.Color.Transparent
        Me.btnSgleDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSgleDown.Location = New System.Drawing.Point(215, 170)
        Me.btnSgleDown.Name = "btnSgleDown"
        Me.btnSgleDown.Size = New System.Drawing.Size(40, 24)
        Me.btnSgleDown.TabIndex = 66
        Me.btnSgleDown.Text = "Dn"
        Me.btnSgleDown.UseVisualStyleBackColor = False
        '
        'btnSgleUp
        '
        Me.btnSgleUp.BackColor = System.Drawing.Color.Transparent
        Me.btnSgleUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSgleUp.Location = New System.Drawing.Point(168, 170)
        Me.btnSgleUp.Name = "btnSgleUp"
        Me.btnSgleUp.Size = New System.Drawing.Size(41, 24)
        Me.btnSgleUp.TabIndex = 65
        Me.btnSgleUp.Text = "Up"
        Me.btnSgleUp.UseVisualStyleBackColor = False
        '
        'btnLeftArrow
        '
        Me.btnLeftArrow.BackColor = System.Drawing.Color.Transparent
        Me.btnLeftArrow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLeftArrow.Location = New System.Drawing.Point(260, 63)
        Me.btnLeftArrow.Name = "btnLeftArrow"
        Me.btnLeftArrow.Size = New System.Drawing.Size(34, 24)
        Me.btnLeftArrow.TabIndex = 64
        Me.btnLeftArrow.Text = "<<"
        Me.btnLeftArrow.UseVisualStyleBackColor = False
        '
        'btnRightArrow
        '
        Me.btnRightArrow.BackColor = System.Drawing.Color.Transparent
        Me.btnRightArrow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRightArrow.Location = New System.Drawing.Point(260, 93)
        Me.btnRightArrow.Name = "btnRightArrow"
        Me.btnRightArrow.Size = New System.Drawing.Size(34, 24)
        Me.btnRightArrow.TabIndex = 63
        Me.btnRightArrow.Text = ">>"
        Me.btnRightArrow.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(557, 35)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please, locate Title.rtf in the first order in order to get Table Of Content ins" & _
            "erted in the report"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmImportMasterRTFToMDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(563, 278)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportMasterRTFToMDB"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmImportMasterRTFToMDB"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.CustomizationTabPage.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents CustomizationTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents TabControl3 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage3 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents MasterRTFListView As System.Windows.Forms.ListView
    Friend WithEvents TabControl2 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TabPage2 As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents RTFFilesListBox As System.Windows.Forms.ListBox
    Friend WithEvents btnSgleDown As System.Windows.Forms.Button
    Friend WithEvents btnSgleUp As System.Windows.Forms.Button
    Friend WithEvents btnLeftArrow As System.Windows.Forms.Button
    Friend WithEvents btnRightArrow As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EditButton As System.Windows.Forms.Button
End Class
