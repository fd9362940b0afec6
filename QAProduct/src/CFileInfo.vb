''' <summary>
''' File details for the New tab of frmNewOpen and the in-use check before an Excel file is read or
''' written. A template's comment is the description of its default profile (or of its first
''' profile when none is the default), kept in the template's Profile table.
''' </summary>
Public Class CFileInfo

    Private m_FilePath As String

    Public Sub New(ByVal FilePath As String)
        m_FilePath = FilePath
    End Sub

    ''' <summary>
    ''' Empty when the file has no Profile table, no Description column or no description.
    ''' </summary>
    Public ReadOnly Property FileComment() As String
        Get
            Dim TemplateDB As New clsDatabase(m_FilePath, String.Empty, String.Empty)
            If Not TemplateDB.CheckIfTableExists("Profile") OrElse Not TemplateDB.DoesFieldExist("Profile", "Description") Then
                Return String.Empty
            End If
            Dim dtProfiles As DataTable = TemplateDB.ExecuteReader("SELECT Description FROM Profile WHERE DefaultProfile = True")
            If dtProfiles IsNot Nothing AndAlso dtProfiles.Rows.Count = 0 Then
                dtProfiles = TemplateDB.ExecuteReader("SELECT Description FROM Profile ORDER BY ProfileOrder")
            End If
            If dtProfiles Is Nothing OrElse dtProfiles.Rows.Count = 0 Then Return String.Empty
            Return dtProfiles.Rows(0)("Description").ToString
        End Get
    End Property

    ''' <summary>
    ''' True when another process holds the file open, so it cannot be opened for exclusive use.
    ''' </summary>
    Public Shared Function FileInUse(ByVal FilePath As String) As Boolean
        Try
            Using CheckStream As New System.IO.FileStream(FilePath, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.None)
            End Using
            Return False
        Catch ex As System.IO.IOException
            Return True
        End Try
    End Function

End Class
