<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewModuleUniqueId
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
        Me.ModuleListView = New System.Windows.Forms.ListView
        Me.ModuleColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.TypeColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.UniqueIdColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ModuleListView
        '
        Me.ModuleListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ModuleColumnHeader, Me.TypeColumnHeader, Me.UniqueIdColumnHeader})
        Me.ModuleListView.FullRowSelect = True
        Me.ModuleListView.Location = New System.Drawing.Point(12, 12)
        Me.ModuleListView.Name = "ModuleListView"
        Me.ModuleListView.Size = New System.Drawing.Size(456, 280)
        Me.ModuleListView.TabIndex = 0
        Me.ModuleListView.View = System.Windows.Forms.View.Details
        '
        'ModuleColumnHeader
        '
        Me.ModuleColumnHeader.Text = "Module"
        Me.ModuleColumnHeader.Width = 240
        '
        'TypeColumnHeader
        '
        Me.TypeColumnHeader.Text = "Type"
        Me.TypeColumnHeader.Width = 80
        '
        'UniqueIdColumnHeader
        '
        Me.UniqueIdColumnHeader.Text = "Unique ID"
        Me.UniqueIdColumnHeader.Width = 110
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClose.Location = New System.Drawing.Point(417, 302)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(51, 24)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'ViewModuleUniqueId
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(480, 336)
        Me.Controls.Add(Me.ModuleListView)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ViewModuleUniqueId"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Module Unique IDs"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ModuleListView As System.Windows.Forms.ListView
    Friend WithEvents ModuleColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents TypeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents UniqueIdColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
