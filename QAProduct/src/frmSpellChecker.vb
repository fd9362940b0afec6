''' <summary>
''' The spell check dialog of clsSpellChecker. For each misspelt word the checker sets Misspelled,
''' clears AlternateWordTextBox and fills AlternateWordsListBox with suggestions; choosing a
''' suggestion puts it in the text box. Each button raises SpellCheckOperate, and the checker
''' replies by moving on to the next misspelt word or by closing the dialog at the end.
''' </summary>
Public Class frmSpellChecker

    Public Enum OperationType
        Ignore
        IgnoreAll
        AddToDict
        Change
        ChangeAll
        ClearDict
    End Enum

    Public Event SpellCheckOperate(ByVal OpType As OperationType)

    Public WriteOnly Property Misspelled() As String
        Set(ByVal value As String)
            MisspelledTextBox.Text = value
        End Set
    End Property

    Private Sub AlternateWordsListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlternateWordsListBox.SelectedIndexChanged
        If AlternateWordsListBox.SelectedIndex >= 0 Then
            AlternateWordTextBox.Text = AlternateWordsListBox.SelectedItem.ToString
        End If
    End Sub

    Private Sub AlternateWordsListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlternateWordsListBox.DoubleClick
        RaiseEvent SpellCheckOperate(OperationType.Change)
    End Sub

    Private Sub IgnoreButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IgnoreButton.Click
        RaiseEvent SpellCheckOperate(OperationType.Ignore)
    End Sub

    Private Sub IgnoreAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IgnoreAllButton.Click
        RaiseEvent SpellCheckOperate(OperationType.IgnoreAll)
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        RaiseEvent SpellCheckOperate(OperationType.AddToDict)
    End Sub

    Private Sub ChangeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeButton.Click
        RaiseEvent SpellCheckOperate(OperationType.Change)
    End Sub

    Private Sub ChangeAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeAllButton.Click
        RaiseEvent SpellCheckOperate(OperationType.ChangeAll)
    End Sub

    Private Sub ClearDictButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearDictButton.Click
        RaiseEvent SpellCheckOperate(OperationType.ClearDict)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
