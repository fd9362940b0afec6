''' <summary>
''' Shows a message in a read-only rich text box. With msgFile set, it shows that RTF file from the
''' program folder (Help > Modification History shows ModifLog.rtf); without it, it shows the notice
''' that the feature is not available in the evaluation version.
''' </summary>
Public Class frmEvalMsgBox

    Private m_MDIParent1Form As MDIParent1
    Private m_msgFile As String = String.Empty

    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    Public WriteOnly Property msgFile() As String
        Set(ByVal value As String)
            m_msgFile = value
        End Set
    End Property

    Private Sub frmEvalMsgBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = m_MDIParent1Form.ProdTitle
        If String.IsNullOrEmpty(m_msgFile) Then
            MsgRichTextBox.Text = "This feature is not available in the evaluation version of " & m_MDIParent1Form.ProdTitle & "." & vbNewLine & vbNewLine & _
                                  "Please purchase the full version to use it."
        ElseIf System.IO.File.Exists(Application.StartupPath & "\" & m_msgFile) Then
            MsgRichTextBox.LoadFile(Application.StartupPath & "\" & m_msgFile, RichTextBoxStreamType.RichText)
        Else
            MsgRichTextBox.Text = "The file " & m_msgFile & " is missing."
        End If
    End Sub

End Class
