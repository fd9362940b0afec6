' Stands in for System.Data.OleDb.OleDbCommandBuilder with the Jet 4.0 provider: the framework's
' DbCommandBuilder makes the INSERT, UPDATE and DELETE for its adapter's single-table SELECT from
' the key the stand-in reader reports. Rows are found by their primary key alone, so values that
' SQLite holds in another form than Jet (Yes/No, long text, BLOBs) never fail the match.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            QuotePrefix = "["
            QuoteSuffix = "]"
            ConflictOption = ConflictOption.OverwriteChanges
            DataAdapter = adapter
        End Sub

        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal row As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overloads Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overloads Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        ''' <summary>
        ''' Called with the old adapter when it is replaced and with the new one when it is set.
        ''' </summary>
        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            If adapter Is DataAdapter Then
                RemoveHandler CType(adapter, OleDbDataAdapter).RowUpdating, AddressOf Adapter_RowUpdating
            Else
                AddHandler CType(adapter, OleDbDataAdapter).RowUpdating, AddressOf Adapter_RowUpdating
            End If
        End Sub

        Private Sub Adapter_RowUpdating(ByVal sender As Object, ByVal e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub

    End Class

End Namespace
