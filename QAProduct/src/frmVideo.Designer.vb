<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVideo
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
        Me.VideoLabel = New System.Windows.Forms.Label
        Me.StopButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'VideoLabel
        '
        Me.VideoLabel.Location = New System.Drawing.Point(12, 12)
        Me.VideoLabel.Name = "VideoLabel"
        Me.VideoLabel.Size = New System.Drawing.Size(296, 40)
        Me.VideoLabel.TabIndex = 0
        '
        'StopButton
        '
        Me.StopButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.StopButton.Location = New System.Drawing.Point(242, 60)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(66, 24)
        Me.StopButton.TabIndex = 1
        Me.StopButton.Text = "Stop"
        '
        'frmVideo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 96)
        Me.Controls.Add(Me.VideoLabel)
        Me.Controls.Add(Me.StopButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmVideo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Video"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VideoLabel As System.Windows.Forms.Label
    Friend WithEvents StopButton As System.Windows.Forms.Button
End Class
