''' <summary>
''' Works with its designer half, which builds the grid with an Edit link column, title and path
''' text columns and a Delete link column at indexes 0 to 3; the handlers below rely on these
''' indexes.
''' </summary>
Public Class ResourceManagerForm

    '- Form level variables

    Private _mainForm As frmMain
    ''' <summary>
    ''' Set only through the MainForm setter. It supplies the caption for the delete confirmation.
    ''' </summary>
    Private _mdiParent1Form As MDIParent1

    ''' <summary>
    ''' Carried in each grid row's Tag so a clicked row can be traced back to its ResourceFiles
    ''' record and sale item.
    ''' </summary>
    Structure ResourceFileInfo
        Dim uniqueId As String
        Dim saleItemId As String
    End Structure

    '- Form's Properties Begin Here-------------------------------------------------------------------

    Public Property MainForm() As frmMain
        Get
            MainForm = _mainForm
        End Get
        Set(ByVal value As frmMain)
            ' MainForm must be assigned before the form is shown, because Load reads the database
            ' through _mainForm.
            _mainForm = value
            ' DirectCast throws if the main form's ParentForm is of another type.
            _mdiParent1Form = DirectCast(_mainForm.ParentForm, MDIParent1)
        End Set
    End Property

    Public ReadOnly Property MdiParent1Form() As MDIParent1
        Get
            MdiParent1Form = _mdiParent1Form
        End Get
    End Property

    '- Form's Methods Begin Here----------------------------------------------------------------------

    Private Sub ResourceManagerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Resource Manager"

        PopulateDataGridView1()
    End Sub

    Private Sub addButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addButton.Click
        Try
            Dim addResourceForm As New AddResourceForm
            ' The child dialog gets a reference back to this form. The grid is reloaded only when
            ' it returns OK, so a cancelled add leaves the grid untouched.
            addResourceForm.ResourceManager = Me
            Dim dialogResult As DialogResult = addResourceForm.ShowDialog
            If dialogResult = Windows.Forms.DialogResult.OK Then
                PopulateDataGridView1()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in addButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when at least one row of the given table has this UniqueID. If the filter
    ''' fails, it shows the error and returns False.
    ''' </summary>
    Private Function UniqueIdExists(ByVal dataTable1 As DataTable, ByVal uniqueId As String) As Boolean
        Try
            ' QuoteText doubles any quote in the id, so O'Neil becomes O''Neil and stays inside
            ' the filter literal.
            Dim rows As DataRow() = dataTable1.Select("UniqueID = '" & QuoteText(uniqueId) & "'")
            If rows.GetLength(0) > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UniqueIdExists", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    Private Sub PopulateDataGridView1()
        Try
            ' Clearing first lets every add, edit or delete call this again without duplicating
            ' rows.
            DataGridView1.Rows.Clear()
            Dim sql22 As String = "SELECT * FROM ResourceFiles ORDER BY ResourceFilesID ASC"
            Dim dataTable51 As DataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(sql22)

            Dim dataRow61 As DataRow
            Dim rowIndex As Integer
            Dim i As Integer
            Dim resFileInfo As ResourceFileInfo

            For i = 0 To (dataTable51.Rows.Count - 1)
                dataRow61 = dataTable51.Rows(i)

                rowIndex = DataGridView1.Rows.Add()
                DataGridView1.Rows(rowIndex).Cells(0).Value = "Edit"
                DataGridView1.Rows(rowIndex).Cells(1).Value = dataRow61("ResTitle")
                DataGridView1.Rows(rowIndex).Cells(2).Value = dataRow61("ResFilePath")
                DataGridView1.Rows(rowIndex).Cells(3).Value = "Delete"

                ' CStr throws on a null UniqueID. The catch below then shows the error and leaves
                ' the rows added so far.
                resFileInfo.uniqueId = CStr(dataRow61.Item("UniqueID"))
                ' A resource without a sale item is carried as an empty string.
                If Not IsDBNull(dataRow61("SaleItemID")) Then
                    resFileInfo.saleItemId = CStr(dataRow61.Item("SaleItemID"))
                Else
                    resFileInfo.saleItemId = String.Empty
                End If
                ' Boxing copies the structure into the Tag, so reusing resFileInfo on the next
                ' pass does not change earlier rows.
                DataGridView1.Rows(rowIndex).Tag = resFileInfo

            Next
            ' Leaves no row highlighted after loading; CellClick does the same after each click.
            DataGridView1.ClearSelection()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridView1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        DataGridView1.ClearSelection()

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        Dim resFileInfo As New ResourceFileInfo

        ' Row index -1 is the header row, so header clicks are ignored. Column 0 holds the Edit
        ' link and column 3 the Delete link.
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then

            resFileInfo = DirectCast(DataGridView1.Rows(e.RowIndex).Tag, ResourceFileInfo)
            Dim addResourceForm As New AddResourceForm
            addResourceForm.ResourceManager = Me
            ' Passing the row's info makes the dialog edit that record rather than add a new one.
            addResourceForm.ResFileInfo = resFileInfo
            Dim dialogResult As DialogResult = addResourceForm.ShowDialog
            If dialogResult = Windows.Forms.DialogResult.OK Then
                PopulateDataGridView1()
            End If

        ElseIf e.ColumnIndex = 3 And e.RowIndex > -1 Then

            resFileInfo = DirectCast(DataGridView1.Rows(e.RowIndex).Tag, ResourceFileInfo)
            Dim resourceTitle As String = DataGridView1.Rows(e.RowIndex).Cells(1).Value.ToString
            Dim diaResult As DialogResult = MessageBox.Show("Delete [" & resourceTitle & "]?", _mdiParent1Form.ProdTitle, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            If diaResult = Windows.Forms.DialogResult.Yes Then
                ' The grid is reloaded only on success. On failure DeleteResource has already
                ' shown the error.
                Dim blnDeleteResult As Boolean = DeleteResource(resFileInfo)
                If blnDeleteResult Then
                    PopulateDataGridView1()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes the resource row, then removes its sale item when nothing else refers to it, and
    ''' that item's price group too. Returns False after showing any database error.
    ''' </summary>
    Private Function DeleteResource(ByVal resFileInfo As ResourceFileInfo) As Boolean

        Try

            Dim sql2 As String = "SELECT * FROM Profile WHERE SaleItemID = '" & QuoteText(resFileInfo.saleItemId) & "'"
            Dim dataTable11 As DataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(sql2)
            Dim intProfileRecordCount As Integer = dataTable11.Rows.Count
            sql2 = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" & QuoteText(resFileInfo.saleItemId) & "'"
            dataTable11 = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(sql2)
            ' The count includes the resource being deleted, because it is taken before the delete
            ' below.
            intProfileRecordCount += dataTable11.Rows.Count

            sql2 = "DELETE FROM ResourceFiles WHERE UniqueID = '" & QuoteText(resFileInfo.uniqueId) & "'"
            _mainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sql2)

            ' A total of exactly 1 means only this resource used the sale item. For example, 0
            ' profiles plus 1 resource gives 1 and the sale item is removed, while 1 profile plus
            ' 1 resource gives 2 and it is kept.
            If intProfileRecordCount = 1 Then

                sql2 = "SELECT * FROM SaleItems WHERE SaleItemID = '" & QuoteText(resFileInfo.saleItemId) & "'"
                Dim dataTable111 As DataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(sql2)
                Dim intSaleItemCount As Integer = dataTable111.Rows.Count
                Dim sPriceGroupID As String = String.Empty
                If intSaleItemCount = 1 Then
                    ' The price group id must be read before the sale item row is deleted, or it
                    ' could no longer be found.
                    sPriceGroupID = dataTable111.Rows(0).Item("PriceGroupID").ToString
                End If
                sql2 = "DELETE FROM SaleItems WHERE SaleItemID = '" & QuoteText(resFileInfo.saleItemId) & "'"
                _mainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sql2)
                ' The price group is removed only when exactly one sale item row was found and
                ' deleted.
                If intSaleItemCount = 1 Then
                    sql2 = "DELETE FROM PriceGroups WHERE PriceGroupID = '" & QuoteText(sPriceGroupID) & "'"
                    _mainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sql2)
                End If

            End If

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in DeleteResource", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False

        End Try

    End Function

    '- Doubles single quotes so a value can stand inside a quoted literal
    Private Function QuoteText(ByVal value As String) As String
        ' Nothing becomes an empty string, so callers always get a usable literal body.
        If value Is Nothing Then
            Return String.Empty
        End If
        Return value.Replace("'", "''")
    End Function

End Class
