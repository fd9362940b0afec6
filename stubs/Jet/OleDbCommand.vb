' Stands in for System.Data.OleDb.OleDbCommand with the Jet 4.0 provider. Each execution turns
' the Jet SQL into SQLite SQL (JetSql.Translate) and runs it as a Mono.Data.Sqlite command on the
' connection's SQLite file. Parameters are bound by position, as OLE DB does: the first
' placeholder, ? or @Name, takes the first parameter, and parameters beyond the placeholders are
' left out.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits DbCommand

        Private m_Connection As OleDbConnection
        Private ReadOnly m_Parameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            m_Connection = connection
        End Sub

        Public Overrides Property CommandText() As String = String.Empty

        Public Shadows Property Connection() As OleDbConnection
            Get
                Return m_Connection
            End Get
            Set(ByVal value As OleDbConnection)
                m_Connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return m_Connection
            End Get
            Set(ByVal value As DbConnection)
                m_Connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return m_Parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return m_Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction
        Public Overrides Property CommandTimeout() As Integer = 30
        Public Overrides Property CommandType() As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible() As Boolean
        Public Overrides Property UpdatedRowSource() As UpdateRowSource = UpdateRowSource.None

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Dim command As SqliteCommand = CreateSqliteCommand()
            Return New OleDbDataReader(command, command.ExecuteReader(behavior), behavior)
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = CreateSqliteCommand()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using reader As OleDbDataReader = ExecuteReader(CommandBehavior.SingleRow)
                If reader.Read() Then Return reader.GetValue(0)
                Return Nothing
            End Using
        End Function

        ''' <summary>
        ''' Does nothing in this stub, where OleDbCommand.Prepare creates a prepared version of the
        ''' command at the data source.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        ''' <summary>
        ''' Nothing is stopped in this stub, unlike OleDbCommand.Cancel, which asks the provider to
        ''' cancel a running command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>
        ''' Builds the SQLite command for one execution, with as many positional parameters as the
        ''' translated text has placeholders.
        ''' </summary>
        Private Function CreateSqliteCommand() As SqliteCommand
            Dim command As SqliteCommand = m_Connection.SqliteConnection.CreateCommand()
            Dim placeholderCount As Integer
            Dim index As Integer

            command.CommandText = JetSql.Translate(CommandText, placeholderCount)
            command.CommandTimeout = CommandTimeout
            For index = 0 To Math.Min(placeholderCount, m_Parameters.Count) - 1
                ' Only each parameter's value is passed on. Its OleDbType and size are ignored, so
                ' SQLite stores the value in its own form instead of converting it to the declared
                ' type as the OleDb provider would.
                command.Parameters.Add(New SqliteParameter() With {.Value = If(m_Parameters(index).Value, DBNull.Value)})
            Next

            Return command
        End Function

    End Class

End Namespace
