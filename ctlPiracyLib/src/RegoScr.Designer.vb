<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class RegoScr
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
        Me.grpUnlockProgram = New System.Windows.Forms.GroupBox()
        Me.txtUnlockCode = New System.Windows.Forms.TextBox()
        Me.lblUnlockCode = New System.Windows.Forms.Label()
        Me.txtQuoteNumber = New System.Windows.Forms.TextBox()
        Me.lblQuoteNO = New System.Windows.Forms.Label()
        Me.btnUnlock = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpReset = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtReset = New System.Windows.Forms.TextBox()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.grpUnlockProgram.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpReset.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpUnlockProgram
        '
        Me.grpUnlockProgram.Controls.Add(Me.txtUnlockCode)
        Me.grpUnlockProgram.Controls.Add(Me.lblUnlockCode)
        Me.grpUnlockProgram.Controls.Add(Me.txtQuoteNumber)
        Me.grpUnlockProgram.Controls.Add(Me.lblQuoteNO)
        Me.grpUnlockProgram.Location = New System.Drawing.Point(12, 159)
        Me.grpUnlockProgram.Name = "grpUnlockProgram"
        Me.grpUnlockProgram.Size = New System.Drawing.Size(247, 78)
        Me.grpUnlockProgram.TabIndex = 1
        Me.grpUnlockProgram.TabStop = False
        Me.grpUnlockProgram.Text = "Unlock Program"
        '
        'txtUnlockCode
        '
        Me.txtUnlockCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUnlockCode.Location = New System.Drawing.Point(102, 43)
        Me.txtUnlockCode.Name = "txtUnlockCode"
        Me.txtUnlockCode.Size = New System.Drawing.Size(130, 20)
        Me.txtUnlockCode.TabIndex = 0
        '
        'lblUnlockCode
        '
        Me.lblUnlockCode.AutoSize = True
        Me.lblUnlockCode.Location = New System.Drawing.Point(7, 45)
        Me.lblUnlockCode.Name = "lblUnlockCode"
        Me.lblUnlockCode.Size = New System.Drawing.Size(72, 13)
        Me.lblUnlockCode.TabIndex = 2
        Me.lblUnlockCode.Text = "Unlock Code:"
        '
        'txtQuoteNumber
        '
        Me.txtQuoteNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtQuoteNumber.Location = New System.Drawing.Point(102, 20)
        Me.txtQuoteNumber.Name = "txtQuoteNumber"
        Me.txtQuoteNumber.ReadOnly = True
        Me.txtQuoteNumber.Size = New System.Drawing.Size(130, 20)
        Me.txtQuoteNumber.TabIndex = 1
        '
        'lblQuoteNO
        '
        Me.lblQuoteNO.AutoSize = True
        Me.lblQuoteNO.Location = New System.Drawing.Point(7, 22)
        Me.lblQuoteNO.Name = "lblQuoteNO"
        Me.lblQuoteNO.Size = New System.Drawing.Size(79, 13)
        Me.lblQuoteNO.TabIndex = 0
        Me.lblQuoteNO.Text = "Quote Number:"
        '
        'btnUnlock
        '
        Me.btnUnlock.Location = New System.Drawing.Point(270, 165)
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.Size = New System.Drawing.Size(86, 33)
        Me.btnUnlock.TabIndex = 0
        Me.btnUnlock.Text = "Unlock"
        Me.btnUnlock.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(270, 204)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 33)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(211, 51)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(145, 102)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Contact Details"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(54, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "www.vendor.example"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Web:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(47, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "team@vendor.example"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Email:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(57, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "(02) 5550 0199"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Fax:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(45, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "(+612) 5550 0100"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Intern:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(57, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "(02) 5550 0100"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Phone:"
        '
        'grpReset
        '
        Me.grpReset.Controls.Add(Me.Label5)
        Me.grpReset.Controls.Add(Me.txtReset)
        Me.grpReset.Controls.Add(Me.btnReset)
        Me.grpReset.Location = New System.Drawing.Point(12, 51)
        Me.grpReset.Name = "grpReset"
        Me.grpReset.Size = New System.Drawing.Size(193, 102)
        Me.grpReset.TabIndex = 13
        Me.grpReset.TabStop = False
        Me.grpReset.Text = "Reset"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(182, 55)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Have you run out of time or damaged this trial period control. Contact our office " & _
            "and in some cases we will allow an extension"
        '
        'txtReset
        '
        Me.txtReset.BackColor = System.Drawing.SystemColors.Window
        Me.txtReset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReset.Location = New System.Drawing.Point(57, 76)
        Me.txtReset.Name = "txtReset"
        Me.txtReset.Size = New System.Drawing.Size(130, 20)
        Me.txtReset.TabIndex = 2
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(6, 75)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(45, 21)
        Me.btnReset.TabIndex = 1
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(12, 11)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(344, 34)
        Me.lblMsg.TabIndex = 15
        Me.lblMsg.Text = "When you enter the Unlock Code below, this REGISTRATION screen will disappear and " & _
            "you will never see it again."
        '
        'RegoScr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpReset)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUnlock)
        Me.Controls.Add(Me.grpUnlockProgram)
        Me.Name = "RegoScr"
        Me.Size = New System.Drawing.Size(369, 246)
        Me.grpUnlockProgram.ResumeLayout(False)
        Me.grpUnlockProgram.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpReset.ResumeLayout(False)
        Me.grpReset.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpUnlockProgram As System.Windows.Forms.GroupBox
    Friend WithEvents txtUnlockCode As System.Windows.Forms.TextBox
    Friend WithEvents lblUnlockCode As System.Windows.Forms.Label
    Friend WithEvents txtQuoteNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblQuoteNO As System.Windows.Forms.Label
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grpReset As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents txtReset As System.Windows.Forms.TextBox
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
