''' <summary>
''' Owns the connection to sub.dat and adds a SubsInfo row for every profile or resource file whose
''' UniqueID is not yet listed there, recording whether each pass finished.
''' </summary>
Public Class SubsDbFile
#Region "Variables"
    Private _databaseInst As clsDatabase
    ''' <summary>
    ''' Set to True only when the profile pass reaches its end without an exception; it stays False
    ''' after a failed pass and is never reset.
    ''' </summary>
    Private _profileSynchronised As Boolean
    ''' <summary>
    ''' Same rule as _profileSynchronised, for the resource file pass.
    ''' </summary>
    Private _resFileSynchronised As Boolean
#End Region

#Region "Properties"
    Public ReadOnly Property ProfileSynchronised() As Boolean
        Get
            Return _profileSynchronised
        End Get
    End Property

    Public ReadOnly Property ResFileSynchronised() As Boolean
        Get
            Return _resFileSynchronised
        End Get
    End Property

    Public ReadOnly Property DatabaseInst() As clsDatabase
        Get
            Return _databaseInst
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads all Profile rows from the IMD file's database and SubsInfo once from sub.dat, then
    ''' checks each UniqueID against that in-memory copy and inserts the missing ones with
    ''' ModuleType Profile.
    ''' </summary>
    Public Sub SynchronizeBetweenProfileAndSubsInfo(ByVal imdFileInst As clsIMDFile)
        Dim sqlQuery As String
        Dim dtProfile As DataTable
        Dim dtSubsInfo As DataTable
        Dim dr() As DataRow

        Try
            sqlQuery = "SELECT * FROM Profile ORDER BY ProfileOrder"
            dtProfile = imdFileInst.DatabaseInst.ExecuteReader(sqlQuery)

            sqlQuery = "SELECT * FROM SubsInfo"
            ' This snapshot is not refreshed by the inserts made in the loop below.
            dtSubsInfo = _databaseInst.ExecuteReader(sqlQuery)

            For index As Integer = 0 To dtProfile.Rows.Count - 1

                ' CStr throws on a DBNull UniqueID, which ends the pass in the catch block with
                ' the flag still False and the earlier inserts kept.
                Dim uniqueId As String = CStr(dtProfile.Rows(index)("UniqueID"))

                ' DataTable.Select takes a filter expression, so quotes in the ID are doubled as
                ' in SQL.
                dr = dtSubsInfo.Select("UniqueID = '" & Replace(uniqueId, "'", "''") & "'")
                If dr.GetLength(0) = 0 Then
                    'This profile is not registered in the subsinfo table
                    RegisterModuleToSubsInfo(uniqueId, "Profile")
                End If
            Next index

            _profileSynchronised = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SynchronizeBetweenProfileAndSubsInfo", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the profile pass, over ResourceFiles ordered by ResourceFilesID, registering
    ''' missing IDs as Resource.
    ''' </summary>
    Public Sub SynchronizeBetweenResourceFilesAndSubsInfo(ByVal imdFileInst As clsIMDFile)
        Dim sqlQuery As String
        Dim dtResourceFiles As DataTable
        Dim dtSubsInfo As DataTable
        Dim dr() As DataRow

        Try
            sqlQuery = "SELECT * FROM ResourceFiles ORDER BY ResourceFilesID"
            dtResourceFiles = imdFileInst.DatabaseInst.ExecuteReader(sqlQuery)

            sqlQuery = "SELECT * FROM SubsInfo"
            dtSubsInfo = _databaseInst.ExecuteReader(sqlQuery)

            For index As Integer = 0 To dtResourceFiles.Rows.Count - 1
                Dim uniqueId As String = CStr(dtResourceFiles.Rows(index)("UniqueID"))

                dr = dtSubsInfo.Select("UniqueID = '" & Replace(uniqueId, "'", "''") & "'")

                If dr.GetLength(0) = 0 Then
                    'This resource file is not registered in the subsinfo table
                    RegisterModuleToSubsInfo(uniqueId, "Resource")
                End If
            Next index

            _resFileSynchronised = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SynchronizeBetweenResourceFilesAndSubsInfo", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Insert errors are shown and not rethrown, so a synchronize loop goes on and still sets its
    ''' flag.
    ''' </summary>
    Public Sub RegisterModuleToSubsInfo(ByVal uniqueId As String, ByVal moduleType As String)
        Try
            Dim sqlQuery As String
            sqlQuery = "INSERT INTO SubsInfo (UniqueID, ModuleType) VALUES ('" & Replace(uniqueId, "'", "''") & "', '" & Replace(moduleType, "'", "''") & "')"
            _databaseInst.ExecuteNonQuery(sqlQuery)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RegisterModuleToSubsInfo", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "Constructor"
    Public Sub New()
        ' The database file is expected beside the executable, in the startup folder.
        _databaseInst = New clsDatabase(IO.Path.Combine(Application.StartupPath, "sub.dat"), "", "")
    End Sub
#End Region
End Class
