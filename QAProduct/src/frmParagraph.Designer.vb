<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParagraph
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
        Me.AlignmentLabel = New System.Windows.Forms.Label
        Me.AlignmentComboBox = New System.Windows.Forms.ComboBox
        Me.SpaceBeforeLabel = New System.Windows.Forms.Label
        Me.SpaceBeforeNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.SpaceAfterLabel = New System.Windows.Forms.Label
        Me.SpaceAfterNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.SpaceBetweenLabel = New System.Windows.Forms.Label
        Me.SpaceBetweenNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.LineSpacingLabel = New System.Windows.Forms.Label
        Me.LineSpacingNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.SpaceBeforeNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpaceAfterNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpaceBetweenNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LineSpacingNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AlignmentLabel
        '
        Me.AlignmentLabel.AutoSize = True
        Me.AlignmentLabel.Location = New System.Drawing.Point(12, 15)
        Me.AlignmentLabel.Name = "AlignmentLabel"
        Me.AlignmentLabel.TabIndex = 0
        Me.AlignmentLabel.Text = "Alignment"
        '
        'AlignmentComboBox
        '
        Me.AlignmentComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlignmentComboBox.Items.AddRange(New Object() {"Left", "Centre", "Right", "Justify"})
        Me.AlignmentComboBox.Location = New System.Drawing.Point(140, 12)
        Me.AlignmentComboBox.Name = "AlignmentComboBox"
        Me.AlignmentComboBox.Size = New System.Drawing.Size(110, 21)
        Me.AlignmentComboBox.TabIndex = 1
        '
        'SpaceBeforeLabel
        '
        Me.SpaceBeforeLabel.AutoSize = True
        Me.SpaceBeforeLabel.Location = New System.Drawing.Point(12, 47)
        Me.SpaceBeforeLabel.Name = "SpaceBeforeLabel"
        Me.SpaceBeforeLabel.TabIndex = 2
        Me.SpaceBeforeLabel.Text = "Space before"
        '
        'SpaceBeforeNumericUpDown
        '
        Me.SpaceBeforeNumericUpDown.Location = New System.Drawing.Point(140, 44)
        Me.SpaceBeforeNumericUpDown.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.SpaceBeforeNumericUpDown.Name = "SpaceBeforeNumericUpDown"
        Me.SpaceBeforeNumericUpDown.Size = New System.Drawing.Size(80, 21)
        Me.SpaceBeforeNumericUpDown.TabIndex = 3
        '
        'SpaceAfterLabel
        '
        Me.SpaceAfterLabel.AutoSize = True
        Me.SpaceAfterLabel.Location = New System.Drawing.Point(12, 75)
        Me.SpaceAfterLabel.Name = "SpaceAfterLabel"
        Me.SpaceAfterLabel.TabIndex = 4
        Me.SpaceAfterLabel.Text = "Space after"
        '
        'SpaceAfterNumericUpDown
        '
        Me.SpaceAfterNumericUpDown.Location = New System.Drawing.Point(140, 72)
        Me.SpaceAfterNumericUpDown.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.SpaceAfterNumericUpDown.Name = "SpaceAfterNumericUpDown"
        Me.SpaceAfterNumericUpDown.Size = New System.Drawing.Size(80, 21)
        Me.SpaceAfterNumericUpDown.TabIndex = 5
        '
        'SpaceBetweenLabel
        '
        Me.SpaceBetweenLabel.AutoSize = True
        Me.SpaceBetweenLabel.Location = New System.Drawing.Point(12, 103)
        Me.SpaceBetweenLabel.Name = "SpaceBetweenLabel"
        Me.SpaceBetweenLabel.TabIndex = 6
        Me.SpaceBetweenLabel.Text = "Space between lines"
        '
        'SpaceBetweenNumericUpDown
        '
        Me.SpaceBetweenNumericUpDown.Location = New System.Drawing.Point(140, 100)
        Me.SpaceBetweenNumericUpDown.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.SpaceBetweenNumericUpDown.Name = "SpaceBetweenNumericUpDown"
        Me.SpaceBetweenNumericUpDown.Size = New System.Drawing.Size(80, 21)
        Me.SpaceBetweenNumericUpDown.TabIndex = 7
        '
        'LineSpacingLabel
        '
        Me.LineSpacingLabel.AutoSize = True
        Me.LineSpacingLabel.Location = New System.Drawing.Point(12, 131)
        Me.LineSpacingLabel.Name = "LineSpacingLabel"
        Me.LineSpacingLabel.TabIndex = 8
        Me.LineSpacingLabel.Text = "Line spacing"
        '
        'LineSpacingNumericUpDown
        '
        Me.LineSpacingNumericUpDown.Location = New System.Drawing.Point(140, 128)
        Me.LineSpacingNumericUpDown.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.LineSpacingNumericUpDown.Minimum = New Decimal(New Integer() {32000, 0, 0, -2147483648})
        Me.LineSpacingNumericUpDown.Name = "LineSpacingNumericUpDown"
        Me.LineSpacingNumericUpDown.Size = New System.Drawing.Size(80, 21)
        Me.LineSpacingNumericUpDown.TabIndex = 9
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(142, 164)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(51, 24)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(199, 164)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(51, 24)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        '
        'frmParagraph
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(262, 198)
        Me.Controls.Add(Me.AlignmentLabel)
        Me.Controls.Add(Me.AlignmentComboBox)
        Me.Controls.Add(Me.SpaceBeforeLabel)
        Me.Controls.Add(Me.SpaceBeforeNumericUpDown)
        Me.Controls.Add(Me.SpaceAfterLabel)
        Me.Controls.Add(Me.SpaceAfterNumericUpDown)
        Me.Controls.Add(Me.SpaceBetweenLabel)
        Me.Controls.Add(Me.SpaceBetweenNumericUpDown)
        Me.Controls.Add(Me.LineSpacingLabel)
        Me.Controls.Add(Me.LineSpacingNumericUpDown)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParagraph"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Paragraph"
        CType(Me.SpaceBeforeNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpaceAfterNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpaceBetweenNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LineSpacingNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AlignmentLabel As System.Windows.Forms.Label
    Friend WithEvents AlignmentComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SpaceBeforeLabel As System.Windows.Forms.Label
    Friend WithEvents SpaceBeforeNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpaceAfterLabel As System.Windows.Forms.Label
    Friend WithEvents SpaceAfterNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpaceBetweenLabel As System.Windows.Forms.Label
    Friend WithEvents SpaceBetweenNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents LineSpacingLabel As System.Windows.Forms.Label
    Friend WithEvents LineSpacingNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
