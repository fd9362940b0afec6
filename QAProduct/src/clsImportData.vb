Imports System
Imports SpreadsheetGear
''' <summary>
''' Holds the import form and offers three import routes over the same item list. ImportNoExcel
''' reads the workbook with SpreadsheetGear. Import drives Excel through COM interop, and ImportEx9
''' does the same through the Old.Excel9.Interop types but skips the file validation step. All three
''' write cell values into the form's workbook view and rich-text answers into the UserText table.
''' Each returns True only when every item was processed without an exception.
''' </summary>
Public Class clsImportData

    ''' <summary>
    ''' Set through ImportSheetsForm before any import call; every import method reads it before its
    ''' Try block, so an unset form raises to the caller instead of showing the error message.
    ''' </summary>
    Dim m_ImportSheetsForm As frmImportSheets
    Public WriteOnly Property ImportSheetsForm() As frmImportSheets
        Set(ByVal Value As frmImportSheets)
            m_ImportSheetsForm = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the workbook file with SpreadsheetGear, so no Excel process is started. RTF answers
    ''' come from the text of a shape on the sheet rather than from an embedded Word document.
    ''' </summary>
    Public Function ImportNoExcel(ByVal ImpXlsFilePath As String) As Boolean
        Dim XlWkb As IWorkbook = Nothing
        Dim XlWkS As IWorksheet = Nothing
        Dim XlRange_CurrCell As IRange = Nothing
        Dim XlRange_PrintArea As IRange = Nothing
        Dim sAddress As String = String.Empty
        Dim DbCn As OleDb.OleDbConnection = Nothing
        Dim comm As OleDb.OleDbCommand
        ' The workbook-set lock is taken before Try and released in Finally, so it covers every
        ' write into the view's workbook during the loop.
        m_ImportSheetsForm.pForm.WorkbookView1.GetLock()
        Try
            Dim ImportItem As Windows.Forms.ListViewItem
            Dim itm As frmImportSheets.ItemInfo
            Dim ds As DataTable
            Dim da As OleDb.OleDbDataAdapter
            Dim oShape As Shapes.IShape
            Dim i As Integer

            ' Item 0 of the list stands for opening the workbook and the database. The real items
            ' start at index 1.
            ImportItem = m_ImportSheetsForm.ImportItemListView.Items(0)
            ImportItem.Selected = True
            ImportItem.EnsureVisible()
            ImportItem.SubItems(1).Text = "In progress"
            m_ImportSheetsForm.ImportItemListView.Refresh()
            ' If opening fails, the exception skips the rest of the Try block, so item 0 stays "In
            ' progress" and the Catch shows the message.
            XlWkb = Factory.GetWorkbook(ImpXlsFilePath)
            ' One connection and one command are opened here and reused for every RTF item in the
            ' loop.
            DbCn = m_ImportSheetsForm.pForm.IMDFileInst.DatabaseInst.Connection
            DbCn.Open()
            comm = DbCn.CreateCommand
            ImportItem.SubItems(1).Text = "Completed"
            m_ImportSheetsForm.ImportItemListView.Refresh()

            ' With four list items, this loop runs i = 1, 2 and 3, leaving item 0 to the setup
            ' step above.
            For i = 1 To m_ImportSheetsForm.ImportItemListView.Items.Count - 1
                ImportItem = m_ImportSheetsForm.ImportItemListView.Items(i)
                ImportItem.Selected = True
                ImportItem.EnsureVisible()
                ImportItem.SubItems(1).Text = "In progress"
                m_ImportSheetsForm.ImportItemListView.Refresh()
                ' Each item's Tag must hold an ItemInfo. Its WSName names both the sheet in the
                ' imported file and the sheet of the same name in the view's workbook.
                itm = CType(ImportItem.Tag, frmImportSheets.ItemInfo)
                XlWkS = XlWkb.Worksheets(itm.WSName)

                ' ToUpper makes the type test case-insensitive, so "ws" and "WS" both match. Items
                ' of any other type are only marked Completed.
                If itm.ItemType.ToUpper = "WS" Then
                    ' A sheet with no print area is skipped entirely, and nothing on it is
                    ' imported.
                    If Not String.IsNullOrEmpty(XlWkS.PageSetup.PrintArea) Then
                        XlRange_PrintArea = XlWkS.Range(XlWkS.PageSetup.PrintArea)
                        For Each XlRange_CurrCell In XlRange_PrintArea
                            ' Only unlocked cells are copied, so locked cells such as labels and
                            ' formulas in the target are never overwritten.
                            If XlRange_CurrCell.Locked = False Then
                                sAddress = XlRange_CurrCell.Address
                                ' The copy goes to the same absolute address. For example, an
                                ' unlocked cell at $C$5 of sheet "Q1" in the file fills $C$5 of
                                ' sheet "Q1" in the view's active workbook.
                                m_ImportSheetsForm.pForm.WorkbookView1.ActiveWorkbook.Worksheets(itm.WSName).Range(sAddress).Value = XlRange_CurrCell.Value
                            End If
                        Next
                    End If
                ElseIf itm.ItemType.ToUpper = "RTF" Then
                    oShape = XlWkS.Shapes.Item(1)
                    ' The buffer is cleared first, so text from an earlier item never carries into
                    ' this one.
                    m_ImportSheetsForm.pForm.TempTern.Data = String.Empty

                    ' When the sheet yields no shape, no database row is touched for this item.
                    If oShape Is Nothing = False Then
                        m_ImportSheetsForm.pForm.TempTern.Data = oShape.TextFrame.Characters.Text
                        ' Rows(0) below assumes the query returns at least one row for the NodeID.
                        ' With no row, an exception goes to the Catch, and the import stops there.
                        da = New OleDb.OleDbDataAdapter("SELECT * FROM UserText WHERE NodeID = " & itm.ItemID, DbCn)
                        ds = New DataTable()
                        da.Fill(ds)
                        ' Changing the value marks the row as modified. That is what makes the
                        ' adapter's Update run the UPDATE command for it.
                        ds.Rows(0).Item("Answer") = m_ImportSheetsForm.pForm.TempTern.GetTerBuffer()
                        comm.CommandText = "UPDATE UserText SET Answer = @Answer WHERE NodeID = " & itm.ItemID
                        comm.Parameters.Clear()
                        ' SourceColumn binds the parameter to the row's Answer value, so Update
                        ' fills it from the modified row instead of from an explicit value.
                        comm.Parameters.Add("@Answer", OleDb.OleDbType.Char).SourceColumn = "Answer"

                        da.UpdateCommand = comm
                        da.Update(ds)
                    End If
                End If


                ' An item is marked Completed after it is processed, even when its print area or
                ' shape was missing.
                ImportItem.SubItems(1).Text = "Completed"
                m_ImportSheetsForm.ImportItemListView.Refresh()
            Next

            ImportNoExcel = True
        Catch G As Exception
            ' Exit Function still runs the Finally block, so the lock and the connection are
            ' released on error too.
            MessageBox.Show(G.Message, "Error in Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ImportNoExcel = False
            Exit Function
        Finally
            m_ImportSheetsForm.pForm.WorkbookView1.ReleaseLock()
            ' DbCn is Nothing when the failure came before the connection was fetched, and it is
            ' already closed when Open itself failed.
            If DbCn IsNot Nothing AndAlso DbCn.State <> ConnectionState.Closed Then
                DbCn.Close()
            End If
            ' Called on every exit path, after both success and error.
            m_ImportSheetsForm.KillWordAndExcelProcess()
        End Try
    End Function
    ''' <summary>
    ''' Starts an Excel instance through COM interop and opens the file there. RTF items are read
    ''' from an embedded Word document saved to a temporary file, not from shape text.
    ''' </summary>
    Public Function Import(ByVal ImpXlsFilePath As String) As Boolean
        Dim XlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim XlWkb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim XlWkS As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim XlRange_CurrCell As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim XlRange_PrintArea As Microsoft.Office.Interop.Excel.Range = Nothing
        Dim sAddress As String = String.Empty

        Dim TempTerFilePath As String = String.Empty

        Dim DbCn As OleDb.OleDbConnection = Nothing
        Dim comm As OleDb.OleDbCommand

        m_ImportSheetsForm.pForm.WorkbookView1.GetLock()
        Try
            Dim ImportItem As Windows.Forms.ListViewItem
            Dim itm As frmImportSheets.ItemInfo
            Dim ds As DataTable
            Dim da As OleDb.OleDbDataAdapter
            Dim i As Integer

            ImportItem = m_ImportSheetsForm.ImportItemListView.Items(0)
            ImportItem.Selected = True
            ImportItem.EnsureVisible()
            ImportItem.SubItems(1).Text = "In progress"
            m_ImportSheetsForm.ImportItemListView.Refresh()
            XlApp = New Microsoft.Office.Interop.Excel.Application
            ' File validation is switched to skip only for this excelVersion value. Other versions
            ' open the file with Excel's default setting.
            If excelVersion = 3 Then
                XlApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
            End If

            ' The second argument is UpdateLinks = False, so opening never refreshes external
            ' links in the imported workbook.
            XlWkb = XlApp.Workbooks.Open(ImpXlsFilePath, False)
            DbCn = m_ImportSheetsForm.pForm.IMDFileInst.DatabaseInst.Connection
            DbCn.Open()
            comm = DbCn.CreateCommand

            ImportItem.SubItems(1).Text = "Completed"
            m_ImportSheetsForm.ImportItemListView.Refresh()

            For i = 1 To m_ImportSheetsForm.ImportItemListView.Items.Count - 1
                ImportItem = m_ImportSheetsForm.ImportItemListView.Items(i)
                ImportItem.Selected = True
                ImportItem.EnsureVisible()
                ImportItem.SubItems(1).Text = "In progress"
                m_ImportSheetsForm.ImportItemListView.Refresh()
                itm = CType(ImportItem.Tag, frmImportSheets.ItemInfo)
                ' Worksheets.Item looks the sheet up by name. A missing sheet raises an exception,
                ' and the whole import ends there.
                XlWkS = XlWkb.Worksheets.Item(itm.WSName)

                If itm.ItemType.ToUpper = "WS" Then
                    If Not String.IsNullOrEmpty(XlWkS.PageSetup.PrintArea) Then
                        XlRange_PrintArea = XlWkS.Range(XlWkS.PageSetup.PrintArea)
                        For Each XlRange_CurrCell In XlRange_PrintArea
                            ' Same rule as in ImportNoExcel: only unlocked cells in the print area
                            ' reach the view's workbook.
                            If Not XlRange_CurrCell.Locked Then
                                sAddress = XlRange_CurrCell.Address
                                m_ImportSheetsForm.pForm.WorkbookView1.ActiveWorkbook.Worksheets(itm.WSName).Range(sAddress).Value = XlRange_CurrCell.Value
                            End If
                        Next
                    End If
                ElseIf itm.ItemType.ToUpper = "RTF" Then
                    'Extract Embedded Word Doc to given path
                    If clsWorkSheet.ExtractWordDocToFile(XlWkS, TempTerFilePath) Then
                        'load temp word doc imported from Excel  to TempTer
                        m_ImportSheetsForm.pForm.TempTern.Data = String.Empty
                        ' The answer is loaded from the extracted file, and GetTerBuffer below
                        ' turns it into the value stored in the Answer column.
                        m_ImportSheetsForm.pForm.TempTern.ReadTerFile(TempTerFilePath)
                        'Step 1: fill dataset for given FileNodes
                        da = New OleDb.OleDbDataAdapter("SELECT * FROM UserText WHERE NodeID = " & itm.ItemID, DbCn)
                        ds = New DataTable()
                        da.Fill(ds)
                        'Step 2: replace Text field for given FileNodes as per Tern.data
                        ds.Rows(0).Item("Answer") = m_ImportSheetsForm.pForm.TempTern.GetTerBuffer()
                        'Step 3a: set parameter
                        comm.CommandText = "UPDATE UserText SET Answer = @Answer WHERE NodeID = " & itm.ItemID
                        comm.Parameters.Clear()
                        ' The adapter fills this parameter from the modified row's Answer value
                        ' when Update runs.
                        comm.Parameters.Add("@Answer", OleDb.OleDbType.Char).SourceColumn = "Answer"
                        'Step 3b: Update Adapter
                        da.UpdateCommand = comm
                        'Step 3c: Upadte DB With new Text
                        da.Update(ds)
                        'Kill temp file
                        If IO.File.Exists(TempTerFilePath) Then Kill(TempTerFilePath)
                    End If
                End If

                ImportItem.SubItems(1).Text = "Completed"
                m_ImportSheetsForm.ImportItemListView.Refresh()
            Next

            ' This is reached only when every item from index 1 onward finished without an
            ' exception.
            Import = True


        Catch G As Exception
            MessageBox.Show(G.Message, "Error in Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Import = False
            Exit Function
        Finally
            m_ImportSheetsForm.pForm.WorkbookView1.ReleaseLock()
            If DbCn IsNot Nothing AndAlso DbCn.State <> ConnectionState.Closed Then
                DbCn.Close()
            End If
            m_ImportSheetsForm.KillWordAndExcelProcess()
        End Try
    End Function
    ''' <summary>
    ''' Follows the same steps as Import, but through the Old.Excel9.Interop types and without any
    ''' file validation setting.
    ''' </summary>
    Public Function ImportEx9(ByVal ImpXlsFilePath As String) As Boolean
        Dim XlApp As Old.Excel9.Interop.Application = Nothing
        Dim XlWkb As Old.Excel9.Interop.Workbook = Nothing
        Dim XlWkS As Old.Excel9.Interop.Worksheet = Nothing
        Dim XlRange_CurrCell As Old.Excel9.Interop.Range = Nothing
        Dim XlRange_PrintArea As Old.Excel9.Interop.Range = Nothing
        Dim sAddress As String = String.Empty

        Dim TempTerFilePath As String = String.Empty

        Dim DbCn As OleDb.OleDbConnection = Nothing
        Dim comm As OleDb.OleDbCommand

        m_ImportSheetsForm.pForm.WorkbookView1.GetLock()
        Try
            Dim ImportItem As Windows.Forms.ListViewItem
            Dim itm As frmImportSheets.ItemInfo
            Dim ds As DataTable
            Dim da As OleDb.OleDbDataAdapter
            Dim i As Integer

            ImportItem = m_ImportSheetsForm.ImportItemListView.Items(0)
            ImportItem.Selected = True
            ImportItem.EnsureVisible()
            ImportItem.SubItems(1).Text = "In progress"
            m_ImportSheetsForm.ImportItemListView.Refresh()
            ' Each call starts its own Excel instance through these interop types.
            XlApp = New Old.Excel9.Interop.Application

            XlWkb = XlApp.Workbooks.Open(ImpXlsFilePath, False)
            DbCn = m_ImportSheetsForm.pForm.IMDFileInst.DatabaseInst.Connection
            DbCn.Open()
            comm = DbCn.CreateCommand

            ImportItem.SubItems(1).Text = "Completed"
            m_ImportSheetsForm.ImportItemListView.Refresh()

            ' As in the other routes, list index 0 is the setup step and items 1 onward are
            ' imported.
            For i = 1 To m_ImportSheetsForm.ImportItemListView.Items.Count - 1
                ImportItem = m_ImportSheetsForm.ImportItemListView.Items(i)
                ImportItem.Selected = True
                ImportItem.EnsureVisible()
                ImportItem.SubItems(1).Text = "In progress"
                m_ImportSheetsForm.ImportItemListView.Refresh()
                itm = CType(ImportItem.Tag, frmImportSheets.ItemInfo)
                XlWkS = XlWkb.Worksheets.Item(itm.WSName)

                If itm.ItemType.ToUpper = "WS" Then
                    If Not String.IsNullOrEmpty(XlWkS.PageSetup.PrintArea) Then
                        XlRange_PrintArea = XlWkS.Range(XlWkS.PageSetup.PrintArea)
                        For Each XlRange_CurrCell In XlRange_PrintArea
                            If Not XlRange_CurrCell.Locked Then
                                sAddress = XlRange_CurrCell.Address
                                m_ImportSheetsForm.pForm.WorkbookView1.ActiveWorkbook.Worksheets(itm.WSName).Range(sAddress).Value = XlRange_CurrCell.Value
                            End If
                        Next
                    End If
                ElseIf itm.ItemType.ToUpper = "RTF" Then
                    'Extract Embedded Word Doc to given path
                    If clsWorkSheet.ExtractWordDocToFile(XlWkS, TempTerFilePath) Then
                        'load temp word doc imported from Excel  to TempTer
                        m_ImportSheetsForm.pForm.TempTern.Data = String.Empty
                        ' The Word document is loaded only when extraction returned True.
                        ' Otherwise the item is skipped and still marked Completed.
                        m_ImportSheetsForm.pForm.TempTern.ReadTerFile(TempTerFilePath)
                        'Step 1: fill dataset for given FileNodes
                        da = New OleDb.OleDbDataAdapter("SELECT * FROM UserText WHERE NodeID = " & itm.ItemID, DbCn)
                        ds = New DataTable()
                        da.Fill(ds)
                        'Step 2: replace Text field for given FileNodes as per Tern.data
                        ds.Rows(0).Item("Answer") = m_ImportSheetsForm.pForm.TempTern.GetTerBuffer()
                        'Step 3a: set parameter
                        comm.CommandText = "UPDATE UserText SET Answer = @Answer WHERE NodeID = " & itm.ItemID
                        comm.Parameters.Clear()
                        ' SourceColumn ties the parameter to the row's Answer value for the
                        ' adapter's Update.
                        comm.Parameters.Add("@Answer", OleDb.OleDbType.Char).SourceColumn = "Answer"
                        'Step 3b: Update Adapter
                        da.UpdateCommand = comm
                        'Step 3c: Upadte DB With new Text
                        da.Update(ds)
                        'Kill temp file
                        If IO.File.Exists(TempTerFilePath) Then Kill(TempTerFilePath)
                    End If
                End If

                ImportItem.SubItems(1).Text = "Completed"
                m_ImportSheetsForm.ImportItemListView.Refresh()
            Next

            ' The function returns True only when the loop ran to its end.
            ImportEx9 = True


        Catch G As Exception
            MessageBox.Show(G.Message, "Error in Import", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ImportEx9 = False
            Exit Function
        Finally
            ' Releasing here pairs with the GetLock taken before Try, whether the loop finished or
            ' failed.
            m_ImportSheetsForm.pForm.WorkbookView1.ReleaseLock()
            If DbCn IsNot Nothing AndAlso DbCn.State <> ConnectionState.Closed Then
                DbCn.Close()
            End If
            m_ImportSheetsForm.KillWordAndExcelProcess()
        End Try
    End Function

    ''' <summary>
    ''' Releases a COM object's runtime wrapper and then forces a garbage collection, whether or not
    ''' the release threw.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            ' ReleaseComObject lowers the wrapper's reference count. Setting obj to Nothing clears
            ' only this method's ByVal copy, not the caller's variable.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            ' Runs in Finally, so a collection happens even when the release fails.
            GC.Collect()
        End Try
    End Sub

End Class
