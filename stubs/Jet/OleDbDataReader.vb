' Stands in for System.Data.OleDb.OleDbDataReader with the Jet 4.0 provider, reading a
' Mono.Data.Sqlite result. Whole numbers come back as Int32 (Jet has no 64-bit integers), and the
' schema reports keys, unique and auto-number columns only when CommandBehavior.KeyInfo is asked
' for, as FillSchema and the command builder do: DataTable.Load would otherwise make keys and
' NOT NULL rules out of them and refuse the rows of outer joins. Yes/No columns take a Null as
' False (JetSql), so they are reported as accepting Null.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly m_Command As SqliteCommand
        Private ReadOnly m_Reader As SqliteDataReader
        Private ReadOnly m_Behavior As CommandBehavior

        Friend Sub New(ByVal command As SqliteCommand, ByVal reader As SqliteDataReader, ByVal behavior As CommandBehavior)
            m_Command = command
            m_Reader = reader
            m_Behavior = behavior
        End Sub

        Private Shared Function ToJetValue(ByVal value As Object) As Object
            ' A stored 64-bit value outside the Int32 range makes CInt throw an OverflowException
            ' here. The real reader would hand back the column's own value.
            If TypeOf value Is Long Then Return CInt(value)
            Return value
        End Function

        Private Shared Function ToJetType(ByVal type As Type) As Type
            If type Is GetType(Long) Then Return GetType(Integer)
            Return type
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Dim schema As DataTable = m_Reader.GetSchemaTable()

            For Each column As DataRow In schema.Rows
                column("DataType") = ToJetType(CType(column("DataType"), Type))
                If column("DataType") Is GetType(Boolean) Then column("AllowDBNull") = True
                If (m_Behavior And CommandBehavior.KeyInfo) = 0 Then
                    column("IsKey") = False
                    column("IsUnique") = False
                    column("IsAutoIncrement") = False
                    column("AllowDBNull") = True
                End If
            Next

            Return schema
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return ToJetType(m_Reader.GetFieldType(ordinal))
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return ToJetValue(m_Reader.GetValue(ordinal))
        End Function

        Public Overrides Function GetValues(ByVal values As Object()) As Integer
            Dim count As Integer = m_Reader.GetValues(values)
            For index As Integer = 0 To count - 1
                values(index) = ToJetValue(values(index))
            Next
            Return count
        End Function

        Default Public Overloads Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overloads Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            ' This goes through GetValue and CInt, so it converts whatever the column holds: a
            ' Double of 2.5 comes back as 2 by banker's rounding, and numeric text is parsed.
            ' OleDbDataReader.GetInt32 performs no conversion and throws an InvalidCastException
            ' for any column that is not Int32.
            Return CInt(GetValue(ordinal))
        End Function

        Public Overrides Function Read() As Boolean
            Return m_Reader.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return m_Reader.NextResult()
        End Function

        Public Overrides Sub Close()
            m_Reader.Close()
            m_Command.Dispose()
        End Sub

        Public Overrides ReadOnly Property IsClosed() As Boolean
            Get
                Return m_Reader.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount() As Integer
            Get
                Return m_Reader.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property VisibleFieldCount() As Integer
            Get
                Return m_Reader.VisibleFieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows() As Boolean
            Get
                Return m_Reader.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected() As Integer
            Get
                Return m_Reader.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth() As Integer
            Get
                Return m_Reader.Depth
            End Get
        End Property

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return m_Reader.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return m_Reader.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return m_Reader.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return m_Reader.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Byte(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_Reader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer As Char(), ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_Reader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return m_Reader.GetBoolean(ordinal)
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return m_Reader.GetByte(ordinal)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return m_Reader.GetChar(ordinal)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return m_Reader.GetDateTime(ordinal)
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return m_Reader.GetDecimal(ordinal)
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return m_Reader.GetDouble(ordinal)
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return m_Reader.GetFloat(ordinal)
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return m_Reader.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return m_Reader.GetInt16(ordinal)
        End Function

        ''' <summary>
        ''' This reads the raw SQLite value, so it succeeds on columns that GetValue and
        ''' GetFieldType report as Int32. The real reader throws there, because it does not convert
        ''' an Int32 column to Int64.
        ''' </summary>
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return m_Reader.GetInt64(ordinal)
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return m_Reader.GetString(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

    End Class

End Namespace
