Public Class frmMsgBox

    ''' <summary>
    ''' Sets the caption and text, then blocks until OK. OK disposes the form, so each instance
    ''' shows once.
    ''' </summary>
    Public Sub ShowMsgBox(ByVal Message As String, ByVal Caption As String)

        Text = Caption
        lblMSG.Text = Message
        ShowDialog()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dispose()
    End Sub

End Class
