''' <summary>
''' Asks for a name. Save As Template copies the open plan to "IMD Template\" under this name plus
''' the product's file extension, and the report wizard saves a layout under it, so OK accepts only
''' a name that is not blank and can be a file name.
''' </summary>
Public Class frmSaveAsTempl

    Public ReadOnly Property TemplateName() As String
        Get
            Return Trim(TemplateNameTextBox.Text)
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If String.IsNullOrEmpty(TemplateName) Then
            MessageBox.Show("Please type a name.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If TemplateName.IndexOfAny("\/:*?""<>|".ToCharArray) >= 0 Then
            MessageBox.Show("A name cannot contain any of the characters \ / : * ? "" < > |", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
