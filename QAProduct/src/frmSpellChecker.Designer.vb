<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpellChecker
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
        Me.MisspelledLabel = New System.Windows.Forms.Label
        Me.MisspelledTextBox = New System.Windows.Forms.TextBox
        Me.ChangeToLabel = New System.Windows.Forms.Label
        Me.AlternateWordTextBox = New System.Windows.Forms.TextBox
        Me.SuggestionsLabel = New System.Windows.Forms.Label
        Me.AlternateWordsListBox = New System.Windows.Forms.ListBox
        Me.IgnoreButton = New System.Windows.Forms.Button
        Me.IgnoreAllButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.ChangeButton = New System.Windows.Forms.Button
        Me.ChangeAllButton = New System.Windows.Forms.Button
        Me.ClearDictButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'MisspelledLabel
        '
        Me.MisspelledLabel.AutoSize = True
        Me.MisspelledLabel.Location = New System.Drawing.Point(12, 12)
        Me.MisspelledLabel.Name = "MisspelledLabel"
        Me.MisspelledLabel.Text = "Not in dictionary"
        '
        'MisspelledTextBox
        '
        Me.MisspelledTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MisspelledTextBox.Location = New System.Drawing.Point(12, 28)
        Me.MisspelledTextBox.Name = "MisspelledTextBox"
        Me.MisspelledTextBox.ReadOnly = True
        Me.MisspelledTextBox.Size = New System.Drawing.Size(220, 21)
        '
        'ChangeToLabel
        '
        Me.ChangeToLabel.AutoSize = True
        Me.ChangeToLabel.Location = New System.Drawing.Point(12, 58)
        Me.ChangeToLabel.Name = "ChangeToLabel"
        Me.ChangeToLabel.Text = "Change to"
        '
        'AlternateWordTextBox
        '
        Me.AlternateWordTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AlternateWordTextBox.Location = New System.Drawing.Point(12, 74)
        Me.AlternateWordTextBox.Name = "AlternateWordTextBox"
        Me.AlternateWordTextBox.Size = New System.Drawing.Size(220, 21)
        '
        'SuggestionsLabel
        '
        Me.SuggestionsLabel.AutoSize = True
        Me.SuggestionsLabel.Location = New System.Drawing.Point(12, 104)
        Me.SuggestionsLabel.Name = "SuggestionsLabel"
        Me.SuggestionsLabel.Text = "Suggestions"
        '
        'AlternateWordsListBox
        '
        Me.AlternateWordsListBox.Location = New System.Drawing.Point(12, 120)
        Me.AlternateWordsListBox.Name = "AlternateWordsListBox"
        Me.AlternateWordsListBox.Size = New System.Drawing.Size(220, 108)
        '
        'IgnoreButton
        '
        Me.IgnoreButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.IgnoreButton.Location = New System.Drawing.Point(246, 28)
        Me.IgnoreButton.Name = "IgnoreButton"
        Me.IgnoreButton.Size = New System.Drawing.Size(110, 24)
        Me.IgnoreButton.Text = "Ignore"
        '
        'IgnoreAllButton
        '
        Me.IgnoreAllButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.IgnoreAllButton.Location = New System.Drawing.Point(246, 58)
        Me.IgnoreAllButton.Name = "IgnoreAllButton"
        Me.IgnoreAllButton.Size = New System.Drawing.Size(110, 24)
        Me.IgnoreAllButton.Text = "Ignore All"
        '
        'AddButton
        '
        Me.AddButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AddButton.Location = New System.Drawing.Point(246, 88)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(110, 24)
        Me.AddButton.Text = "Add"
        '
        'ChangeButton
        '
        Me.ChangeButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChangeButton.Location = New System.Drawing.Point(246, 118)
        Me.ChangeButton.Name = "ChangeButton"
        Me.ChangeButton.Size = New System.Drawing.Size(110, 24)
        Me.ChangeButton.Text = "Change"
        '
        'ChangeAllButton
        '
        Me.ChangeAllButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChangeAllButton.Location = New System.Drawing.Point(246, 148)
        Me.ChangeAllButton.Name = "ChangeAllButton"
        Me.ChangeAllButton.Size = New System.Drawing.Size(110, 24)
        Me.ChangeAllButton.Text = "Change All"
        '
        'ClearDictButton
        '
        Me.ClearDictButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ClearDictButton.Location = New System.Drawing.Point(246, 178)
        Me.ClearDictButton.Name = "ClearDictButton"
        Me.ClearDictButton.Size = New System.Drawing.Size(110, 24)
        Me.ClearDictButton.Text = "Clear Dictionary"
        '
        'CloseButton
        '
        Me.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CloseButton.Location = New System.Drawing.Point(246, 208)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(110, 24)
        Me.CloseButton.Text = "Close"
        '
        'frmSpellChecker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(368, 242)
        Me.Controls.Add(Me.MisspelledLabel)
        Me.Controls.Add(Me.MisspelledTextBox)
        Me.Controls.Add(Me.ChangeToLabel)
        Me.Controls.Add(Me.AlternateWordTextBox)
        Me.Controls.Add(Me.SuggestionsLabel)
        Me.Controls.Add(Me.AlternateWordsListBox)
        Me.Controls.Add(Me.IgnoreButton)
        Me.Controls.Add(Me.IgnoreAllButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.ChangeButton)
        Me.Controls.Add(Me.ChangeAllButton)
        Me.Controls.Add(Me.ClearDictButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpellChecker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Spelling"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MisspelledLabel As System.Windows.Forms.Label
    Friend WithEvents MisspelledTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ChangeToLabel As System.Windows.Forms.Label
    Friend WithEvents AlternateWordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SuggestionsLabel As System.Windows.Forms.Label
    Friend WithEvents AlternateWordsListBox As System.Windows.Forms.ListBox
    Friend WithEvents IgnoreButton As System.Windows.Forms.Button
    Friend WithEvents IgnoreAllButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ChangeButton As System.Windows.Forms.Button
    Friend WithEvents ChangeAllButton As System.Windows.Forms.Button
    Friend WithEvents ClearDictButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
