<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindRepGoTo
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.FindToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ReplaceToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.GoToToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.MergeFieldToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.FindWhatPanel = New System.Windows.Forms.Panel
        Me.FindWhatLabel = New System.Windows.Forms.Label
        Me.FindWhatComboBox = New System.Windows.Forms.ComboBox
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.FindTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.ReplaceTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.GoToTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.MergeFieldTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.FindNextButton = New System.Windows.Forms.Button
        Me.ReplaceWithLabel = New System.Windows.Forms.Label
        Me.ReplaceWithComboBox = New System.Windows.Forms.ComboBox
        Me.RepFindNextButton = New System.Windows.Forms.Button
        Me.ReplaceButton = New System.Windows.Forms.Button
        Me.ReplaceAllButton = New System.Windows.Forms.Button
        Me.PageLabel = New System.Windows.Forms.Label
        Me.PageNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.GoToButton = New System.Windows.Forms.Button
        Me.FieldNameLabel = New System.Windows.Forms.Label
        Me.FieldNameTextBox = New System.Windows.Forms.TextBox
        Me.InsertFieldButton = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        Me.FindWhatPanel.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        CType(Me.PageNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindToolStripButton, Me.ReplaceToolStripButton, Me.ToolStripSeparator1, Me.GoToToolStripButton, Me.ToolStripSeparator2, Me.MergeFieldToolStripButton})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 0
        '
        'FindToolStripButton
        '
        Me.FindToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FindToolStripButton.Name = "FindToolStripButton"
        Me.FindToolStripButton.Text = "Find"
        '
        'ReplaceToolStripButton
        '
        Me.ReplaceToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ReplaceToolStripButton.Name = "ReplaceToolStripButton"
        Me.ReplaceToolStripButton.Text = "Replace"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'GoToToolStripButton
        '
        Me.GoToToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GoToToolStripButton.Name = "GoToToolStripButton"
        Me.GoToToolStripButton.Text = "Go To"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Visible = False
        '
        'MergeFieldToolStripButton
        '
        Me.MergeFieldToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MergeFieldToolStripButton.Name = "MergeFieldToolStripButton"
        Me.MergeFieldToolStripButton.Text = "Merge Field"
        Me.MergeFieldToolStripButton.Visible = False
        '
        'FindWhatPanel
        '
        Me.FindWhatPanel.Controls.Add(Me.FindWhatLabel)
        Me.FindWhatPanel.Controls.Add(Me.FindWhatComboBox)
        Me.FindWhatPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FindWhatPanel.Name = "FindWhatPanel"
        Me.FindWhatPanel.Size = New System.Drawing.Size(360, 32)
        Me.FindWhatPanel.TabIndex = 1
        '
        'FindWhatLabel
        '
        Me.FindWhatLabel.AutoSize = True
        Me.FindWhatLabel.Location = New System.Drawing.Point(8, 9)
        Me.FindWhatLabel.Name = "FindWhatLabel"
        Me.FindWhatLabel.Text = "Find what"
        '
        'FindWhatComboBox
        '
        Me.FindWhatComboBox.Location = New System.Drawing.Point(90, 6)
        Me.FindWhatComboBox.Name = "FindWhatComboBox"
        Me.FindWhatComboBox.Size = New System.Drawing.Size(258, 21)
        Me.FindWhatComboBox.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.TabIndex = 2
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.FindTabPage, Me.ReplaceTabPage, Me.GoToTabPage, Me.MergeFieldTabPage})
        '
        'FindTabPage
        '
        Me.FindTabPage.BackColor = System.Drawing.Color.White
        Me.FindTabPage.Controls.Add(Me.FindNextButton)
        Me.FindTabPage.Name = "FindTabPage"
        Me.FindTabPage.Title = "Find"
        '
        'FindNextButton
        '
        Me.FindNextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FindNextButton.Location = New System.Drawing.Point(268, 8)
        Me.FindNextButton.Name = "FindNextButton"
        Me.FindNextButton.Size = New System.Drawing.Size(80, 24)
        Me.FindNextButton.Text = "Find Next"
        '
        'ReplaceTabPage
        '
        Me.ReplaceTabPage.BackColor = System.Drawing.Color.White
        Me.ReplaceTabPage.Controls.Add(Me.ReplaceWithLabel)
        Me.ReplaceTabPage.Controls.Add(Me.ReplaceWithComboBox)
        Me.ReplaceTabPage.Controls.Add(Me.RepFindNextButton)
        Me.ReplaceTabPage.Controls.Add(Me.ReplaceButton)
        Me.ReplaceTabPage.Controls.Add(Me.ReplaceAllButton)
        Me.ReplaceTabPage.Name = "ReplaceTabPage"
        Me.ReplaceTabPage.Title = "Replace"
        '
        'ReplaceWithLabel
        '
        Me.ReplaceWithLabel.AutoSize = True
        Me.ReplaceWithLabel.Location = New System.Drawing.Point(8, 11)
        Me.ReplaceWithLabel.Name = "ReplaceWithLabel"
        Me.ReplaceWithLabel.Text = "Replace with"
        '
        'ReplaceWithComboBox
        '
        Me.ReplaceWithComboBox.Location = New System.Drawing.Point(90, 8)
        Me.ReplaceWithComboBox.Name = "ReplaceWithComboBox"
        Me.ReplaceWithComboBox.Size = New System.Drawing.Size(258, 21)
        Me.ReplaceWithComboBox.TabIndex = 0
        '
        'RepFindNextButton
        '
        Me.RepFindNextButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RepFindNextButton.Location = New System.Drawing.Point(96, 40)
        Me.RepFindNextButton.Name = "RepFindNextButton"
        Me.RepFindNextButton.Size = New System.Drawing.Size(80, 24)
        Me.RepFindNextButton.Text = "Find Next"
        '
        'ReplaceButton
        '
        Me.ReplaceButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ReplaceButton.Location = New System.Drawing.Point(182, 40)
        Me.ReplaceButton.Name = "ReplaceButton"
        Me.ReplaceButton.Size = New System.Drawing.Size(80, 24)
        Me.ReplaceButton.Text = "Replace"
        '
        'ReplaceAllButton
        '
        Me.ReplaceAllButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ReplaceAllButton.Location = New System.Drawing.Point(268, 40)
        Me.ReplaceAllButton.Name = "ReplaceAllButton"
        Me.ReplaceAllButton.Size = New System.Drawing.Size(80, 24)
        Me.ReplaceAllButton.Text = "Replace All"
        '
        'GoToTabPage
        '
        Me.GoToTabPage.BackColor = System.Drawing.Color.White
        Me.GoToTabPage.Controls.Add(Me.PageLabel)
        Me.GoToTabPage.Controls.Add(Me.PageNumericUpDown)
        Me.GoToTabPage.Controls.Add(Me.GoToButton)
        Me.GoToTabPage.Name = "GoToTabPage"
        Me.GoToTabPage.Title = "Go To"
        '
        'PageLabel
        '
        Me.PageLabel.AutoSize = True
        Me.PageLabel.Location = New System.Drawing.Point(8, 11)
        Me.PageLabel.Name = "PageLabel"
        Me.PageLabel.Text = "Page number"
        '
        'PageNumericUpDown
        '
        Me.PageNumericUpDown.Location = New System.Drawing.Point(90, 8)
        Me.PageNumericUpDown.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.PageNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PageNumericUpDown.Name = "PageNumericUpDown"
        Me.PageNumericUpDown.Size = New System.Drawing.Size(80, 21)
        Me.PageNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GoToButton
        '
        Me.GoToButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GoToButton.Location = New System.Drawing.Point(268, 8)
        Me.GoToButton.Name = "GoToButton"
        Me.GoToButton.Size = New System.Drawing.Size(80, 24)
        Me.GoToButton.Text = "Go To"
        '
        'MergeFieldTabPage
        '
        Me.MergeFieldTabPage.BackColor = System.Drawing.Color.White
        Me.MergeFieldTabPage.Controls.Add(Me.FieldNameLabel)
        Me.MergeFieldTabPage.Controls.Add(Me.FieldNameTextBox)
        Me.MergeFieldTabPage.Controls.Add(Me.InsertFieldButton)
        Me.MergeFieldTabPage.Name = "MergeFieldTabPage"
        Me.MergeFieldTabPage.Title = "Merge Field"
        '
        'FieldNameLabel
        '
        Me.FieldNameLabel.AutoSize = True
        Me.FieldNameLabel.Location = New System.Drawing.Point(8, 11)
        Me.FieldNameLabel.Name = "FieldNameLabel"
        Me.FieldNameLabel.Text = "Sheet!Cell"
        '
        'FieldNameTextBox
        '
        Me.FieldNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FieldNameTextBox.Location = New System.Drawing.Point(90, 8)
        Me.FieldNameTextBox.Name = "FieldNameTextBox"
        Me.FieldNameTextBox.Size = New System.Drawing.Size(258, 21)
        '
        'InsertFieldButton
        '
        Me.InsertFieldButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.InsertFieldButton.Location = New System.Drawing.Point(268, 40)
        Me.InsertFieldButton.Name = "InsertFieldButton"
        Me.InsertFieldButton.Size = New System.Drawing.Size(80, 24)
        Me.InsertFieldButton.Text = "Insert"
        '
        'frmFindRepGoTo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 130)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.FindWhatPanel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmFindRepGoTo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Find"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.FindWhatPanel.ResumeLayout(False)
        Me.FindWhatPanel.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        CType(Me.PageNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents FindToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReplaceToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GoToToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MergeFieldToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FindWhatPanel As System.Windows.Forms.Panel
    Friend WithEvents FindWhatLabel As System.Windows.Forms.Label
    Friend WithEvents FindWhatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents FindTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents ReplaceTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents GoToTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents MergeFieldTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents FindNextButton As System.Windows.Forms.Button
    Friend WithEvents ReplaceWithLabel As System.Windows.Forms.Label
    Friend WithEvents ReplaceWithComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RepFindNextButton As System.Windows.Forms.Button
    Friend WithEvents ReplaceButton As System.Windows.Forms.Button
    Friend WithEvents ReplaceAllButton As System.Windows.Forms.Button
    Friend WithEvents PageLabel As System.Windows.Forms.Label
    Friend WithEvents PageNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents GoToButton As System.Windows.Forms.Button
    Friend WithEvents FieldNameLabel As System.Windows.Forms.Label
    Friend WithEvents FieldNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InsertFieldButton As System.Windows.Forms.Button
End Class
