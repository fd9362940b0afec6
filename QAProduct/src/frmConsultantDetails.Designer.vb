<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultantDetails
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.ConLongTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ConShortTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ContactNameTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.BusiAgentLicTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ConAddr1TextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ConAddr2TextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CountryTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.PhoneTextBox = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.FaxTextBox = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ConEmailTextBox = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.WebAddrTextBox = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Consultant Name*"
        '
        'ConLongTextBox
        '
        Me.ConLongTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConLongTextBox.Location = New System.Drawing.Point(160, 14)
        Me.ConLongTextBox.Name = "ConLongTextBox"
        Me.ConLongTextBox.Size = New System.Drawing.Size(364, 21)
        Me.ConLongTextBox.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Short Name*"
        '
        'ConShortTextBox
        '
        Me.ConShortTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConShortTextBox.Location = New System.Drawing.Point(160, 40)
        Me.ConShortTextBox.Name = "ConShortTextBox"
        Me.ConShortTextBox.Size = New System.Drawing.Size(364, 21)
        Me.ConShortTextBox.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Contact Name*"
        '
        'ContactNameTextBox
        '
        Me.ContactNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContactNameTextBox.Location = New System.Drawing.Point(160, 66)
        Me.ContactNameTextBox.Name = "ContactNameTextBox"
        Me.ContactNameTextBox.Size = New System.Drawing.Size(364, 21)
        Me.ContactNameTextBox.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Business Agent Licence"
        '
        'BusiAgentLicTextBox
        '
        Me.BusiAgentLicTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BusiAgentLicTextBox.Location = New System.Drawing.Point(160, 92)
        Me.BusiAgentLicTextBox.Name = "BusiAgentLicTextBox"
        Me.BusiAgentLicTextBox.Size = New System.Drawing.Size(364, 21)
        Me.BusiAgentLicTextBox.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Address 1"
        '
        'ConAddr1TextBox
        '
        Me.ConAddr1TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConAddr1TextBox.Location = New System.Drawing.Point(160, 118)
        Me.ConAddr1TextBox.Name = "ConAddr1TextBox"
        Me.ConAddr1TextBox.Size = New System.Drawing.Size(364, 21)
        Me.ConAddr1TextBox.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Address 2"
        '
        'ConAddr2TextBox
        '
        Me.ConAddr2TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConAddr2TextBox.Location = New System.Drawing.Point(160, 144)
        Me.ConAddr2TextBox.Name = "ConAddr2TextBox"
        Me.ConAddr2TextBox.Size = New System.Drawing.Size(364, 21)
        Me.ConAddr2TextBox.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(17, 173)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Country"
        '
        'CountryTextBox
        '
        Me.CountryTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CountryTextBox.Location = New System.Drawing.Point(160, 170)
        Me.CountryTextBox.Name = "CountryTextBox"
        Me.CountryTextBox.Size = New System.Drawing.Size(364, 21)
        Me.CountryTextBox.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 199)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Phone"
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PhoneTextBox.Location = New System.Drawing.Point(160, 196)
        Me.PhoneTextBox.Name = "PhoneTextBox"
        Me.PhoneTextBox.Size = New System.Drawing.Size(364, 21)
        Me.PhoneTextBox.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 225)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Fax"
        '
        'FaxTextBox
        '
        Me.FaxTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FaxTextBox.Location = New System.Drawing.Point(160, 222)
        Me.FaxTextBox.Name = "FaxTextBox"
        Me.FaxTextBox.Size = New System.Drawing.Size(364, 21)
        Me.FaxTextBox.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 251)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Email"
        '
        'ConEmailTextBox
        '
        Me.ConEmailTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConEmailTextBox.Location = New System.Drawing.Point(160, 248)
        Me.ConEmailTextBox.Name = "ConEmailTextBox"
        Me.ConEmailTextBox.Size = New System.Drawing.Size(364, 21)
        Me.ConEmailTextBox.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 277)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Web Address"
        '
        'WebAddrTextBox
        '
        Me.WebAddrTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebAddrTextBox.Location = New System.Drawing.Point(160, 274)
        Me.WebAddrTextBox.Name = "WebAddrTextBox"
        Me.WebAddrTextBox.Size = New System.Drawing.Size(364, 21)
        Me.WebAddrTextBox.TabIndex = 21
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(473, 308)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(51, 24)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(416, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(51, 24)
        Me.btnOK.TabIndex = 22
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmConsultantDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(541, 344)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ConLongTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ConShortTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ContactNameTextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BusiAgentLicTextBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ConAddr1TextBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ConAddr2TextBox)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CountryTextBox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.PhoneTextBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.FaxTextBox)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ConEmailTextBox)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.WebAddrTextBox)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultantDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Consultant Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ConLongTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ConShortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ContactNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BusiAgentLicTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ConAddr1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ConAddr2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FaxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ConEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents WebAddrTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
