' Stands in for System.Data.OleDb.OleDbDataAdapter and OleDbRowUpdatedEventArgs with the Jet 4.0
' provider. Fill, FillSchema and Update are the framework's DbDataAdapter working through the
' OleDb stand-in commands; RowUpdating is passed to the command builder and RowUpdated is raised
' to the program. FillSchema gives Yes/No columns False as default, as Jet holds no Null there.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Event RowUpdated(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)
        Friend Event RowUpdating(ByVal sender As Object, ByVal e As RowUpdatingEventArgs)

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Overrides Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable()
            Dim tables As DataTable() = MyBase.FillSchema(dataSet, schemaType)
            For Each column As DataColumn In tables.SelectMany(Function(table) table.Columns.Cast(Of DataColumn)())
                If column.DataType Is GetType(Boolean) Then column.DefaultValue = False
            Next
            Return tables
        End Function

        Protected Overrides Function CreateRowUpdatedEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping) As RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub

        Protected Overrides Sub OnRowUpdated(ByVal value As RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, CType(value, OleDbRowUpdatedEventArgs))
        End Sub

    End Class

    Public Class OleDbRowUpdatedEventArgs
        Inherits RowUpdatedEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub

    End Class

End Namespace
