<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrontScr
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrontScr))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDaysRemaining = New System.Windows.Forms.TextBox()
        Me.txtDaysUsed = New System.Windows.Forms.TextBox()
        Me.txtMaxDays = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDaysUsed = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtRunsRemaining = New System.Windows.Forms.TextBox()
        Me.txtRunsUsed = New System.Windows.Forms.TextBox()
        Me.txtMaxRuns = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnUnlock = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblTopMsg = New System.Windows.Forms.Label()
        Me.lblBottomMsg = New System.Windows.Forms.Label()
        Me.btnBuyNow = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.ctlPiracyLib.My.Resources.Resources.BRADANOR_Logo_RGB_Small2
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 56)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDaysRemaining)
        Me.GroupBox1.Controls.Add(Me.txtDaysUsed)
        Me.GroupBox1.Controls.Add(Me.txtMaxDays)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblDaysUsed)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 73)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 95)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "By Days"
        '
        'txtDaysRemaining
        '
        Me.txtDaysRemaining.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDaysRemaining.Location = New System.Drawing.Point(99, 64)
        Me.txtDaysRemaining.Name = "txtDaysRemaining"
        Me.txtDaysRemaining.ReadOnly = True
        Me.txtDaysRemaining.Size = New System.Drawing.Size(50, 20)
        Me.txtDaysRemaining.TabIndex = 5
        Me.txtDaysRemaining.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDaysUsed
        '
        Me.txtDaysUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDaysUsed.Location = New System.Drawing.Point(99, 41)
        Me.txtDaysUsed.Name = "txtDaysUsed"
        Me.txtDaysUsed.ReadOnly = True
        Me.txtDaysUsed.Size = New System.Drawing.Size(50, 20)
        Me.txtDaysUsed.TabIndex = 4
        Me.txtDaysUsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMaxDays
        '
        Me.txtMaxDays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMaxDays.Location = New System.Drawing.Point(99, 18)
        Me.txtMaxDays.Name = "txtMaxDays"
        Me.txtMaxDays.ReadOnly = True
        Me.txtMaxDays.Size = New System.Drawing.Size(50, 20)
        Me.txtMaxDays.TabIndex = 3
        Me.txtMaxDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Days Remaining:"
        '
        'lblDaysUsed
        '
        Me.lblDaysUsed.AutoSize = True
        Me.lblDaysUsed.Location = New System.Drawing.Point(6, 44)
        Me.lblDaysUsed.Name = "lblDaysUsed"
        Me.lblDaysUsed.Size = New System.Drawing.Size(62, 13)
        Me.lblDaysUsed.TabIndex = 1
        Me.lblDaysUsed.Text = "Days Used:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Maximum Days:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtRunsRemaining)
        Me.GroupBox2.Controls.Add(Me.txtRunsUsed)
        Me.GroupBox2.Controls.Add(Me.txtMaxRuns)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(188, 73)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(167, 95)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "By Runs"
        '
        'txtRunsRemaining
        '
        Me.txtRunsRemaining.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRunsRemaining.Location = New System.Drawing.Point(100, 64)
        Me.txtRunsRemaining.Name = "txtRunsRemaining"
        Me.txtRunsRemaining.ReadOnly = True
        Me.txtRunsRemaining.Size = New System.Drawing.Size(50, 20)
        Me.txtRunsRemaining.TabIndex = 5
        Me.txtRunsRemaining.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRunsUsed
        '
        Me.txtRunsUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRunsUsed.Location = New System.Drawing.Point(100, 41)
        Me.txtRunsUsed.Name = "txtRunsUsed"
        Me.txtRunsUsed.ReadOnly = True
        Me.txtRunsUsed.Size = New System.Drawing.Size(50, 20)
        Me.txtRunsUsed.TabIndex = 4
        Me.txtRunsUsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMaxRuns
        '
        Me.txtMaxRuns.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMaxRuns.Location = New System.Drawing.Point(100, 18)
        Me.txtMaxRuns.Name = "txtMaxRuns"
        Me.txtMaxRuns.ReadOnly = True
        Me.txtMaxRuns.Size = New System.Drawing.Size(50, 20)
        Me.txtMaxRuns.TabIndex = 3
        Me.txtMaxRuns.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Runs Remaining:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Runs Used:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Maximum Runs:"
        '
        'btnUnlock
        '
        Me.btnUnlock.Location = New System.Drawing.Point(145, 215)
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.Size = New System.Drawing.Size(66, 24)
        Me.btnUnlock.TabIndex = 0
        Me.btnUnlock.Text = "Unlock"
        Me.btnUnlock.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(217, 215)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(66, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(289, 215)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblTopMsg
        '
        Me.lblTopMsg.Location = New System.Drawing.Point(76, 11)
        Me.lblTopMsg.Name = "lblTopMsg"
        Me.lblTopMsg.Size = New System.Drawing.Size(280, 56)
        Me.lblTopMsg.TabIndex = 8
        '
        'lblBottomMsg
        '
        Me.lblBottomMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBottomMsg.Location = New System.Drawing.Point(12, 174)
        Me.lblBottomMsg.Name = "lblBottomMsg"
        Me.lblBottomMsg.Size = New System.Drawing.Size(343, 35)
        Me.lblBottomMsg.TabIndex = 9
        Me.lblBottomMsg.Text = "The trial period has expired."
        '
        'btnBuyNow
        '
        Me.btnBuyNow.Location = New System.Drawing.Point(12, 215)
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.Size = New System.Drawing.Size(68, 24)
        Me.btnBuyNow.TabIndex = 10
        Me.btnBuyNow.Text = "Buy Now..."
        Me.btnBuyNow.UseVisualStyleBackColor = True
        '
        'FrontScr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnBuyNow)
        Me.Controls.Add(Me.lblBottomMsg)
        Me.Controls.Add(Me.lblTopMsg)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnUnlock)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "FrontScr"
        Me.Size = New System.Drawing.Size(369, 246)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDaysUsed As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtDaysRemaining As System.Windows.Forms.TextBox
    Friend WithEvents txtDaysUsed As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxDays As System.Windows.Forms.TextBox
    Friend WithEvents txtRunsRemaining As System.Windows.Forms.TextBox
    Friend WithEvents txtRunsUsed As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxRuns As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTopMsg As System.Windows.Forms.Label
    Friend WithEvents lblBottomMsg As System.Windows.Forms.Label
    Friend WithEvents btnBuyNow As System.Windows.Forms.Button

End Class
