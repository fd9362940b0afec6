<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientDetails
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
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.ConDetailsTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.WebAddressTextBox = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.ClientCompNameShortTextBox = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.CountryTextBox = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.EmailTextBox = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.FaxTextBox = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.PhoneTextBox = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.PostCodeTextBox = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.StateTextBox = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CityTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Addr2TextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Addr1TextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.PositionTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.LastNameTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.FirstNameTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SalutationTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ClientCompNameTextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.ConDetailsTabPage.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(551, 329)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(551, 329)
        Me.ToolStripContainer1.TabIndex = 2
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(551, 329)
        Me.TableLayoutPanel1.TabIndex = 0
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
        Me.TabControl1.Size = New System.Drawing.Size(545, 288)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.ConDetailsTabPage})
        Me.TabControl1.TextTips = True
        '
        'ConDetailsTabPage
        '
        Me.ConDetailsTabPage.BackColor = System.Drawing.Color.White
        Me.ConDetailsTabPage.Controls.Add(Me.WebAddressTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label16)
        Me.ConDetailsTabPage.Controls.Add(Me.ClientCompNameShortTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label15)
        Me.ConDetailsTabPage.Controls.Add(Me.CountryTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label14)
        Me.ConDetailsTabPage.Controls.Add(Me.EmailTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label13)
        Me.ConDetailsTabPage.Controls.Add(Me.FaxTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label12)
        Me.ConDetailsTabPage.Controls.Add(Me.PhoneTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label11)
        Me.ConDetailsTabPage.Controls.Add(Me.PostCodeTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label10)
        Me.ConDetailsTabPage.Controls.Add(Me.StateTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label9)
        Me.ConDetailsTabPage.Controls.Add(Me.CityTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label8)
        Me.ConDetailsTabPage.Controls.Add(Me.Addr2TextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label7)
        Me.ConDetailsTabPage.Controls.Add(Me.Addr1TextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label6)
        Me.ConDetailsTabPage.Controls.Add(Me.PositionTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label5)
        Me.ConDetailsTabPage.Controls.Add(Me.LastNameTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label4)
        Me.ConDetailsTabPage.Controls.Add(Me.FirstNameTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label3)
        Me.ConDetailsTabPage.Controls.Add(Me.SalutationTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label2)
        Me.ConDetailsTabPage.Controls.Add(Me.ClientCompNameTextBox)
        Me.ConDetailsTabPage.Controls.Add(Me.Label1)
        Me.ConDetailsTabPage.InactiveBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.InactiveTextColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.Location = New System.Drawing.Point(1, 1)
        Me.ConDetailsTabPage.Name = "ConDetailsTabPage"
        Me.ConDetailsTabPage.SelectBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.SelectTextBackColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.SelectTextColor = System.Drawing.Color.Empty
        Me.ConDetailsTabPage.Size = New System.Drawing.Size(543, 286)
        Me.ConDetailsTabPage.TabIndex = 4
        Me.ConDetailsTabPage.Title = "Consultant details"
        Me.ConDetailsTabPage.ToolTip = "Page"
        '
        'WebAddressTextBox
        '
        Me.WebAddressTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WebAddressTextBox.Location = New System.Drawing.Point(146, 254)
        Me.WebAddressTextBox.Name = "WebAddressTextBox"
        Me.WebAddressTextBox.Size = New System.Drawing.Size(378, 21)
        Me.WebAddressTextBox.TabIndex = 31
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 257)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(71, 13)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Web Address"
        '
        'ClientCompNameShortTextBox
        '
        Me.ClientCompNameShortTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ClientCompNameShortTextBox.Location = New System.Drawing.Point(429, 11)
        Me.ClientCompNameShortTextBox.Name = "ClientCompNameShortTextBox"
        Me.ClientCompNameShortTextBox.Size = New System.Drawing.Size(95, 21)
        Me.ClientCompNameShortTextBox.TabIndex = 3
        Me.ClientCompNameShortTextBox.Text = "Abco Company"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(354, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Short Name*"
        '
        'CountryTextBox
        '
        Me.CountryTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CountryTextBox.Location = New System.Drawing.Point(146, 173)
        Me.CountryTextBox.Name = "CountryTextBox"
        Me.CountryTextBox.Size = New System.Drawing.Size(87, 21)
        Me.CountryTextBox.TabIndex = 23
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(17, 176)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Country"
        '
        'EmailTextBox
        '
        Me.EmailTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EmailTextBox.Location = New System.Drawing.Point(146, 227)
        Me.EmailTextBox.Name = "EmailTextBox"
        Me.EmailTextBox.Size = New System.Drawing.Size(378, 21)
        Me.EmailTextBox.TabIndex = 29
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 230)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Email"
        '
        'FaxTextBox
        '
        Me.FaxTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FaxTextBox.Location = New System.Drawing.Point(288, 200)
        Me.FaxTextBox.Name = "FaxTextBox"
        Me.FaxTextBox.Size = New System.Drawing.Size(88, 21)
        Me.FaxTextBox.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(248, 203)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Fax"
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PhoneTextBox.Location = New System.Drawing.Point(146, 200)
        Me.PhoneTextBox.Name = "PhoneTextBox"
        Me.PhoneTextBox.Size = New System.Drawing.Size(87, 21)
        Me.PhoneTextBox.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 203)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Phone"
        '
        'PostCodeTextBox
        '
        Me.PostCodeTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PostCodeTextBox.Location = New System.Drawing.Point(474, 146)
        Me.PostCodeTextBox.Name = "PostCodeTextBox"
        Me.PostCodeTextBox.Size = New System.Drawing.Size(50, 21)
        Me.PostCodeTextBox.TabIndex = 21
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(412, 149)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Post Code"
        '
        'StateTextBox
        '
        Me.StateTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StateTextBox.Location = New System.Drawing.Point(288, 146)
        Me.StateTextBox.Name = "StateTextBox"
        Me.StateTextBox.Size = New System.Drawing.Size(88, 21)
        Me.StateTextBox.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(248, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "State"
        '
        'CityTextBox
        '
        Me.CityTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CityTextBox.Location = New System.Drawing.Point(146, 146)
        Me.CityTextBox.Name = "CityTextBox"
        Me.CityTextBox.Size = New System.Drawing.Size(87, 21)
        Me.CityTextBox.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "City"
        '
        'Addr2TextBox
        '
        Me.Addr2TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Addr2TextBox.Location = New System.Drawing.Point(146, 119)
        Me.Addr2TextBox.Name = "Addr2TextBox"
        Me.Addr2TextBox.Size = New System.Drawing.Size(378, 21)
        Me.Addr2TextBox.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(17, 122)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Address 2"
        '
        'Addr1TextBox
        '
        Me.Addr1TextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Addr1TextBox.Location = New System.Drawing.Point(146, 92)
        Me.Addr1TextBox.Name = "Addr1TextBox"
        Me.Addr1TextBox.Size = New System.Drawing.Size(378, 21)
        Me.Addr1TextBox.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Address 1"
        '
        'PositionTextBox
        '
        Me.PositionTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PositionTextBox.Location = New System.Drawing.Point(146, 65)
        Me.PositionTextBox.Name = "PositionTextBox"
        Me.PositionTextBox.Size = New System.Drawing.Size(378, 21)
        Me.PositionTextBox.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Position"
        '
        'LastNameTextBox
        '
        Me.LastNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LastNameTextBox.Location = New System.Drawing.Point(429, 38)
        Me.LastNameTextBox.Name = "LastNameTextBox"
        Me.LastNameTextBox.Size = New System.Drawing.Size(95, 21)
        Me.LastNameTextBox.TabIndex = 9
        Me.LastNameTextBox.Text = "Smith"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(360, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Last Name*"
        '
        'FirstNameTextBox
        '
        Me.FirstNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FirstNameTextBox.Location = New System.Drawing.Point(258, 38)
        Me.FirstNameTextBox.Name = "FirstNameTextBox"
        Me.FirstNameTextBox.Size = New System.Drawing.Size(96, 21)
        Me.FirstNameTextBox.TabIndex = 7
        Me.FirstNameTextBox.Text = "Tim"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(188, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "First Name*"
        '
        'SalutationTextBox
        '
        Me.SalutationTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SalutationTextBox.Location = New System.Drawing.Point(146, 38)
        Me.SalutationTextBox.Name = "SalutationTextBox"
        Me.SalutationTextBox.Size = New System.Drawing.Size(36, 21)
        Me.SalutationTextBox.TabIndex = 5
        Me.SalutationTextBox.Text = "Mr"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Salutation*"
        '
        'ClientCompNameTextBox
        '
        Me.ClientCompNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ClientCompNameTextBox.Location = New System.Drawing.Point(146, 11)
        Me.ClientCompNameTextBox.Name = "ClientCompNameTextBox"
        Me.ClientCompNameTextBox.Size = New System.Drawing.Size(195, 21)
        Me.ClientCompNameTextBox.TabIndex = 1
        Me.ClientCompNameTextBox.Text = "Abco Company"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client Company Name*"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 297)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(545, 29)
        Me.Panel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(483, 1)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(51, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Location = New System.Drawing.Point(426, 1)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(51, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'Timer2
        '
        '
        'frmClientDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(551, 329)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClientDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmClientDetails"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ConDetailsTabPage.ResumeLayout(False)
        Me.ConDetailsTabPage.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents ConDetailsTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents PostCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents StateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Addr2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Addr1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PositionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LastNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FirstNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SalutationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ClientCompNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FaxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ClientCompNameShortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WebAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
End Class
