<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegoForm
    Inherits System.Windows.Forms.Form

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
        Me.RegoScr1 = New ctlPiracyLib.RegoScr
        Me.FrontScr1 = New ctlPiracyLib.FrontScr
        Me.SuspendLayout()
        '
        'RegoScr1
        '
        Me.RegoScr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RegoScr1.Location = New System.Drawing.Point(202, 12)
        Me.RegoScr1.Name = "RegoScr1"
        Me.RegoScr1.Size = New System.Drawing.Size(155, 189)
        Me.RegoScr1.TabIndex = 1
        '
        'FrontScr1
        '
        Me.FrontScr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrontScr1.Location = New System.Drawing.Point(27, 12)
        Me.FrontScr1.Name = "FrontScr1"
        Me.FrontScr1.Size = New System.Drawing.Size(139, 196)
        Me.FrontScr1.TabIndex = 0
        '
        'frmRegoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(369, 246)
        Me.ControlBox = False
        Me.Controls.Add(Me.RegoScr1)
        Me.Controls.Add(Me.FrontScr1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmRegoForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmRegoForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrontScr1 As ctlPiracyLib.FrontScr
    Friend WithEvents RegoScr1 As ctlPiracyLib.RegoScr
End Class
