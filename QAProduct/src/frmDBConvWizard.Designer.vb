<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBConvWizard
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
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl
        Me.IntroTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.IntroLabel = New System.Windows.Forms.Label
        Me.ListTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.DBConvListView = New System.Windows.Forms.ListView
        Me.ItemColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.StatusColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.ResultTabPage = New Crownwood.DotNetMagic.Controls.TabPage
        Me.ResultLabel = New System.Windows.Forms.Label
        Me.ProgressLabel = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.StartButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.IntroTabPage.SuspendLayout()
        Me.ListTabPage.SuspendLayout()
        Me.ResultTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(464, 280)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.IntroTabPage, Me.ListTabPage, Me.ResultTabPage})
        '
        'IntroTabPage
        '
        Me.IntroTabPage.BackColor = System.Drawing.Color.White
        Me.IntroTabPage.Controls.Add(Me.IntroLabel)
        Me.IntroTabPage.Name = "IntroTabPage"
        Me.IntroTabPage.Title = "Introduction"
        '
        'IntroLabel
        '
        Me.IntroLabel.Location = New System.Drawing.Point(16, 16)
        Me.IntroLabel.Name = "IntroLabel"
        Me.IntroLabel.Size = New System.Drawing.Size(430, 120)
        Me.IntroLabel.TabIndex = 0
        Me.IntroLabel.Text = "This plan was saved by an earlier version of the program and must be converted before it can be opened." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Reading the plan..."
        '
        'ListTabPage
        '
        Me.ListTabPage.BackColor = System.Drawing.Color.White
        Me.ListTabPage.Controls.Add(Me.DBConvListView)
        Me.ListTabPage.Name = "ListTabPage"
        Me.ListTabPage.Title = "Items"
        '
        'DBConvListView
        '
        Me.DBConvListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemColumnHeader, Me.StatusColumnHeader})
        Me.DBConvListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DBConvListView.FullRowSelect = True
        Me.DBConvListView.Name = "DBConvListView"
        Me.DBConvListView.TabIndex = 0
        Me.DBConvListView.View = System.Windows.Forms.View.Details
        '
        'ItemColumnHeader
        '
        Me.ItemColumnHeader.Text = "Item"
        Me.ItemColumnHeader.Width = 320
        '
        'StatusColumnHeader
        '
        Me.StatusColumnHeader.Text = "Status"
        Me.StatusColumnHeader.Width = 110
        '
        'ResultTabPage
        '
        Me.ResultTabPage.BackColor = System.Drawing.Color.White
        Me.ResultTabPage.Controls.Add(Me.ResultLabel)
        Me.ResultTabPage.Name = "ResultTabPage"
        Me.ResultTabPage.Title = "Result"
        '
        'ResultLabel
        '
        Me.ResultLabel.Location = New System.Drawing.Point(16, 16)
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.Size = New System.Drawing.Size(430, 120)
        Me.ResultLabel.TabIndex = 0
        '
        'ProgressLabel
        '
        Me.ProgressLabel.Location = New System.Drawing.Point(12, 288)
        Me.ProgressLabel.Name = "ProgressLabel"
        Me.ProgressLabel.Size = New System.Drawing.Size(440, 16)
        Me.ProgressLabel.TabIndex = 1
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 308)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(440, 16)
        Me.ProgressBar1.TabIndex = 2
        '
        'StartButton
        '
        Me.StartButton.Enabled = False
        Me.StartButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.StartButton.Location = New System.Drawing.Point(314, 334)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(66, 24)
        Me.StartButton.TabIndex = 3
        Me.StartButton.Text = "Start"
        '
        'CancelButton
        '
        Me.CancelButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CancelButton.Location = New System.Drawing.Point(386, 334)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(66, 24)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "Cancel"
        '
        'frmDBConvWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 368)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ProgressLabel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.CancelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBConvWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plan Conversion Wizard"
        Me.TabControl1.ResumeLayout(False)
        Me.IntroTabPage.ResumeLayout(False)
        Me.ListTabPage.ResumeLayout(False)
        Me.ResultTabPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents IntroTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents IntroLabel As System.Windows.Forms.Label
    Friend WithEvents ListTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents DBConvListView As System.Windows.Forms.ListView
    Friend WithEvents ItemColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ResultTabPage As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents ResultLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents StartButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A Button of its own that hides Form.CancelButton, because clsDBConversion sets its Enabled
    ''' and Text.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
End Class
