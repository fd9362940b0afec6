' Stands in for System.Data.OleDb.OleDbConnection with the Jet 4.0 provider
' (Provider=Microsoft.Jet.OLEDB.4.0). The database file named by Data Source is a SQLite file,
' opened through Mono.Data.Sqlite: a missing file is an error as in Jet, there is no pooling and
' the rollback journal is used, so a closed connection leaves nothing open and the file can be
' copied at any time.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits DbConnection

        Private m_ConnectionString As String
        Private m_SqliteConnection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' Provider, User Id and Password are accepted and ignored; the backslashes the program
        ''' builds its paths with become the platform's separator.
        ''' </summary>
        Public Overrides Property ConnectionString() As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                Dim jetSettings As New DbConnectionStringBuilder()
                Dim sqliteSettings As New DbConnectionStringBuilder()
                jetSettings.ConnectionString = value
                sqliteSettings("Data Source") = CStr(jetSettings("Data Source")).Replace("\"c, Path.DirectorySeparatorChar)
                sqliteSettings("FailIfMissing") = True
                sqliteSettings("Pooling") = False
                sqliteSettings("Journal Mode") = "Delete"
                m_ConnectionString = value
                m_SqliteConnection = New SqliteConnection(sqliteSettings.ConnectionString)
            End Set
        End Property

        Friend ReadOnly Property SqliteConnection() As SqliteConnection
            Get
                Return m_SqliteConnection
            End Get
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return m_SqliteConnection.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return m_SqliteConnection.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                Return m_SqliteConnection.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                Return m_SqliteConnection.State
            End Get
        End Property

        Public Overrides Sub Open()
            m_SqliteConnection.Open()
        End Sub

        Public Overrides Sub Close()
            m_SqliteConnection.Close()
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            m_SqliteConnection.ChangeDatabase(databaseName)
        End Sub

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(String.Empty, Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Throw New NotSupportedException("The program uses no transactions.")
        End Function

        ''' <summary>
        ''' Lists the user tables whose name matches the third restriction (any case), or all of
        ''' them when it is Nothing. Only OleDbSchemaGuid.Tables is known.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim tables As New DataTable()
            Dim tableName As Object = Nothing

            If schema <> OleDbSchemaGuid.Tables Then
                Throw New ArgumentException("Only OleDbSchemaGuid.Tables is supported.", "schema")
            End If
            If restrictions IsNot Nothing AndAlso restrictions.Length > 2 Then tableName = restrictions(2)

            Using command As SqliteCommand = m_SqliteConnection.CreateCommand()
                command.CommandText = "SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA, name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE " &
                                      "FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite!_%' ESCAPE '!' " &
                                      "AND (@TableName IS NULL OR name = @TableName COLLATE NOCASE)"
                command.Parameters.Add(New SqliteParameter("@TableName", If(tableName, DBNull.Value)))
                Using reader As SqliteDataReader = command.ExecuteReader()
                    tables.Load(reader)
                End Using
            End Using

            Return tables
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_SqliteConnection.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
