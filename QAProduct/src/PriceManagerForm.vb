Imports System.Windows.Forms
''' <summary>
''' Lists every sale item joined to its price group in a read-only grid. Column 0 holds an Edit link
''' and column 4 a Delete link, and each row's Tag keeps its SaleItemID. The form loads, and every
''' confirmed add, edit or delete refreshes it, through PopulateDataGridView1, which first prunes
''' unused price groups and then rebuilds every row. All SQL runs through MainForm's
''' IMDFileInst.DatabaseInst, so MainForm must be set before the form is shown. Each
''' EditSaleItemForm dialog receives this form as PriceManager, and errors end in message boxes
''' rather than propagating.
''' </summary>
Public Class PriceManagerForm
    Private _mainForm As frmMain
    Private _mdiParent1Form As MDIParent1
    Public Property MainForm() As frmMain
        Get
            Return _mainForm
        End Get
        Set(ByVal value As frmMain)
            ' Setting MainForm also caches its ParentForm; the delete confirmation later reads
            ' ProdTitle from that cached form.
            _mainForm = value
            _mdiParent1Form = _mainForm.ParentForm
        End Set
    End Property
    Public ReadOnly Property MdiParent1Form() As MDIParent1
        Get
            Return _mdiParent1Form
        End Get
    End Property

    Private Sub PriceManagerForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Add the title to the form
        Me.Text = "Price Manager"
        PopulateDataGridView1()

    End Sub
    ''' <summary>
    ''' Removes every PriceGroups row that no SaleItems row points to. For example, with groups A, B
    ''' and C and items using only A and C, group B is deleted.
    ''' </summary>
    Private Sub AdjustPriceGroupsTable()
        Try
            Dim strSQL As String
            Dim saleItemDataTable As DataTable
            strSQL = "SELECT DISTINCT(PriceGroupID) FROM SaleItems"
            saleItemDataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            strSQL = "SELECT * FROM PriceGroups"
            Dim priceGroupDataTable As DataTable
            priceGroupDataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            Dim dR As DataRow
            For R As Integer = 0 To priceGroupDataTable.Rows.Count - 1
                dR = priceGroupDataTable.Rows(R)
                Dim priceGroupId As String = dR("PriceGroupID").ToString
                Dim foundRows() As DataRow
                ' The match is done in memory against the distinct IDs loaded above; zero matching
                ' rows means no sale item refers to this group.
                foundRows = saleItemDataTable.Select("PriceGroupID = '" & priceGroupId & "'")
                If foundRows.GetLength(0) = 0 Then
                    ' no reference exists to this Price Group
                    strSQL = "DELETE FROM PriceGroups WHERE PriceGroupID = '" & Replace(priceGroupId, "'", "''") & "'"
                    _mainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AdjustPriceGroupsTable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub PopulateDataGridView1()
        Try
            ' Pruning runs first so the tables are tidied each time the grid is redrawn.
            AdjustPriceGroupsTable()
            DataGridView1.Rows.Clear()
            Dim sqlStmt As String
            ' Because this is an inner join, a sale item whose PriceGroupID has no PriceGroups row
            ' is not listed at all.
            sqlStmt = "SELECT SaleItems.SaleItemID AS SaleItemID, SaleItems.SaleItemName AS SaleItemName, PriceGroups.Price AS Price, PriceGroups.PriceGroupName AS PriceGroupName FROM SaleItems "
            sqlStmt &= "INNER JOIN PriceGroups "
            sqlStmt &= "ON SaleItems.PriceGroupID = PriceGroups.PriceGroupID"
            Dim saleItemDataTable As DataTable
            saleItemDataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStmt)
            Dim dR As DataRow
            For R As Integer = 0 To saleItemDataTable.Rows.Count - 1
                dR = saleItemDataTable.Rows(R)
                Dim RIndex As Integer = DataGridView1.Rows.Add
                ' The link text is only a label; the click handler chooses Edit or Delete by
                ' column index, not by this text.
                DataGridView1.Rows(RIndex).Cells(0).Value = "Edit"
                DataGridView1.Rows(RIndex).Cells(1).Value = dR("SaleItemName")
                DataGridView1.Rows(RIndex).Cells(2).Value = dR("Price")
                DataGridView1.Rows(RIndex).Cells(3).Value = dR("PriceGroupName")
                DataGridView1.Rows(RIndex).Cells(4).Value = "Delete"
                ' The SaleItemID has no visible column, so the edit and delete paths read it back
                ' from the row's Tag.
                DataGridView1.Rows(RIndex).Tag = dR("SaleItemID")
            Next
            ' Rows.Add can leave a cell selected, so the selection is cleared after the rebuild.
            DataGridView1.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridView1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    Private Sub addNewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addNewButton.Click
        Dim editSaleItemForm As New EditSaleItemForm()
        editSaleItemForm.PriceManager = Me
        If editSaleItemForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Call PopulateDataGridView1()
        End If
    End Sub
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Clearing the selection on every click keeps rows from staying highlighted in this
        ' read-only list.
        DataGridView1.ClearSelection()
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' RowIndex > -1 skips clicks on the column header row.
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            ' Edit
            Dim editSaleItemForm As New EditSaleItemForm()
            editSaleItemForm.PriceManager = Me
            editSaleItemForm.SaleItemID = DataGridView1.Rows(e.RowIndex).Tag
            editSaleItemForm.saleItemName = DataGridView1.Rows(e.RowIndex).Cells(1).Value.ToString
            ' CInt rounds to the nearest integer and sends halves to the even value, so a price of
            ' 2.5 reaches the dialog as 2.
            editSaleItemForm.Price = CInt(DataGridView1.Rows(e.RowIndex).Cells(2).Value)
            If editSaleItemForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call PopulateDataGridView1()
            End If
        ElseIf e.ColumnIndex = 4 And e.RowIndex > -1 Then
            ' Delete
            Dim saleItemID As String = DataGridView1.Rows(e.RowIndex).Tag
            Dim saleItemName As String = DataGridView1.Rows(e.RowIndex).Cells(1).Value.ToString
            Dim Price As Integer = CInt(DataGridView1.Rows(e.RowIndex).Cells(2).Value)
            ' Only a Yes answer deletes; the box is titled with the parent form's ProdTitle.
            If MessageBox.Show("Delete [" & saleItemName & "]?", _mdiParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If DeleteSaleItem(saleItemID, Price) Then
                    ' all OK, update the table by re-draing itd
                    Call PopulateDataGridView1()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes the sale item, then blanks its SaleItemID in every Profile and ResourceFiles row
    ''' that used it. The function returns True only if every statement ran. Statements that
    ''' completed before an exception are not rolled back here.
    ''' </summary>
    Private Function DeleteSaleItem(ByVal saleItemID As String, ByVal price As Integer) As Boolean
        Try
            Dim safeSaleItemID As String = Replace(saleItemID, "'", "''")
            Dim strSQL As String
            strSQL = "DELETE FROM SaleItems WHERE SaleItemID = '" & safeSaleItemID & "'"
            _mainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

            ' make sure to also clear references to this SaleItem in the Profile and in ResourceFiles
            strSQL = "SELECT * FROM Profile WHERE SaleItemID = '" & safeSaleItemID & "'"
            Dim dataTable As DataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            Dim dR As DataRow
            For R As Integer = 0 To dataTable.Rows.Count - 1
                dR = dataTable.Rows(R)
                ' ProfileID is concatenated without quotes, as a number. The reference is set to
                ' an empty string rather than the row being deleted.
                strSQL = "UPDATE Profile SET SaleItemID = '' WHERE ProfileID = " & dR("ProfileID")
                _mainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            Next
            strSQL = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" & safeSaleItemID & "'"
            dataTable = _mainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            For R As Integer = 0 To dataTable.Rows.Count - 1
                dR = dataTable.Rows(R)
                ' ResourceFiles rows are handled the same way as Profile rows, keyed on
                ' ResourceFilesID.
                strSQL = "UPDATE ResourceFiles SET SaleItemID = '' WHERE ResourceFilesID = " & dR("ResourceFilesID")
                _mainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            Next
            ' Assigning to the function name sets the return value that the caller checks before
            ' redrawing the grid.
            DeleteSaleItem = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteSaleItem", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            DeleteSaleItem = False
        End Try
    End Function


End Class
