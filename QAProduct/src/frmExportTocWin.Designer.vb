<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportTocWin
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
        Me.FormatGroupBox = New System.Windows.Forms.GroupBox
        Me.RTFRadioButton = New System.Windows.Forms.RadioButton
        Me.HTMLRadioButton = New System.Windows.Forms.RadioButton
        Me.PDFRadioButton = New System.Windows.Forms.RadioButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.FormatGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormatGroupBox
        '
        Me.FormatGroupBox.Controls.Add(Me.RTFRadioButton)
        Me.FormatGroupBox.Controls.Add(Me.HTMLRadioButton)
        Me.FormatGroupBox.Controls.Add(Me.PDFRadioButton)
        Me.FormatGroupBox.Location = New System.Drawing.Point(12, 8)
        Me.FormatGroupBox.Name = "FormatGroupBox"
        Me.FormatGroupBox.Size = New System.Drawing.Size(236, 100)
        Me.FormatGroupBox.TabIndex = 0
        Me.FormatGroupBox.TabStop = False
        Me.FormatGroupBox.Text = "Export as"
        '
        'RTFRadioButton
        '
        Me.RTFRadioButton.AutoSize = True
        Me.RTFRadioButton.Checked = True
        Me.RTFRadioButton.Location = New System.Drawing.Point(16, 22)
        Me.RTFRadioButton.Name = "RTFRadioButton"
        Me.RTFRadioButton.TabIndex = 0
        Me.RTFRadioButton.TabStop = True
        Me.RTFRadioButton.Text = "Rich Text Format (*.rtf)"
        '
        'HTMLRadioButton
        '
        Me.HTMLRadioButton.AutoSize = True
        Me.HTMLRadioButton.Location = New System.Drawing.Point(16, 46)
        Me.HTMLRadioButton.Name = "HTMLRadioButton"
        Me.HTMLRadioButton.TabIndex = 1
        Me.HTMLRadioButton.Text = "Web page (*.htm)"
        '
        'PDFRadioButton
        '
        Me.PDFRadioButton.AutoSize = True
        Me.PDFRadioButton.Location = New System.Drawing.Point(16, 70)
        Me.PDFRadioButton.Name = "PDFRadioButton"
        Me.PDFRadioButton.TabIndex = 2
        Me.PDFRadioButton.Text = "PDF document (*.pdf)"
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(140, 118)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(51, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(197, 118)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(51, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'frmExportTocWin
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(260, 152)
        Me.Controls.Add(Me.FormatGroupBox)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportTocWin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export"
        Me.FormatGroupBox.ResumeLayout(False)
        Me.FormatGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormatGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RTFRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents HTMLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PDFRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
