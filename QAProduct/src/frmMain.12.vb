Imports System.Data.SqlClient

Imports MP.MPFile

Imports SpreadsheetGear.Windows.Forms
Imports SpreadsheetGear
Imports SpreadsheetGear.Data
Imports SpreadsheetGear.Data.SetDataFlags

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region " Control Events"

    ''' <summary>
    ''' Records each selected column index not yet stored for the sheet, then hides the whole
    ''' selected column range.
    ''' </summary>
    Private Sub ShowHideColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideColumnsToolStripMenuItem.Click
        Dim objActiveWorksheetWindowInfo As IWorksheetWindowInfo = WorkbookView1.ActiveWorksheetWindowInfo
        Try
            WorkbookView1.GetLock()
            ' The sheet is protected again after IsWorkbookModified is set, even if the inner
            ' block failed, because the inner Catch swallows its error.
            If (Me.IsWorkSheetProtected) Then WorkbookView1.ActiveWorksheet.Unprotect("9957")

            Try 'hide columns
                Dim objDrvs() As DataRow
                Dim objDT As DataTable
                Dim srSheetName As String
                Dim iRows As Integer = 0

                If (objActiveWorksheetWindowInfo.RangeSelection.Columns.ColumnCount > 0) Then
                    srSheetName = WorkbookView1.ActiveWorksheet.Name.Trim()
                    ' The sheet's existing 'C' records are loaded once so duplicates can be
                    ' checked in memory; single quotes in the sheet name are doubled to keep the
                    ' SQL literal intact.
                    objDT = m_IMDFileInst.DatabaseInst.ExecuteReader("select * from HidddenCells where SheetName='" & srSheetName.Replace("'", "''") & "' and CellType='C'")
                    ' iRows starts at the stored record count and grows with each insert, so with
                    ' two stored columns the next two new columns get sequence numbers 3 and 4.
                    iRows = objDT.Rows.Count

                    For m As Integer = 1 To objActiveWorksheetWindowInfo.RangeSelection.Columns.ColumnCount
                        ' Columns(0, m - 1) walks the selection one column at a time; Column gives
                        ' the zero-based sheet index, so a selection of C:E yields 2, 3, 4.
                        Dim iSelCol As Integer = objActiveWorksheetWindowInfo.RangeSelection.Columns(0, m - 1).Column
                        ' Selected columns are distinct, so checking only the records loaded
                        ' before the loop is enough to avoid inserting a column twice.
                        objDrvs = objDT.Select("CVALUE='" & iSelCol & "'")
                        If (objDrvs.Length = 0) Then
                            '----- only insert once ------
                            iRows += 1
                            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("insert into HidddenCells values('" & srSheetName.Replace("'", "''") & "', 'C', " & iRows & ", '" & iSelCol & "')")
                        End If
                    Next

                    ' Hiding happens only after all inserts; if an insert throws, the columns stay
                    ' visible while earlier inserts remain in the table.
                    objActiveWorksheetWindowInfo.RangeSelection.Columns.Hidden = True
                    objDT = Nothing
                    objDrvs = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, "Fail to hide selected row(s).")
            End Try

            ' Set even when nothing was selected or the inner block failed.
            Me.IsWorkbookModified = True
            If (Me.IsWorkSheetProtected) Then WorkbookView1.ActiveWorksheet.Protect("9957")

        Catch ex As Exception
            MsgBox("Runtime error in Show/Hide Cells." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
        End Try
        WorkbookView1.ReleaseLock()
    End Sub

    Private Sub UnhideRowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnhideRowsToolStripMenuItem.Click
        Dim objDrvs() As DataRow
        Dim objDT As DataTable
        Dim objActiveWorksheetWindowInfo As IWorksheetWindowInfo = WorkbookView1.ActiveWorksheetWindowInfo
        ' Declining returns before the lock is taken, so nothing needs releasing.
        If (MsgBox("Unhide row(s) and save worksheet?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No) Then Exit Sub
        WorkbookView1.GetLock()
        Try
            Dim srSheetName As String
            Dim iRows As Integer
            Dim objDataRow As DataRow

            srSheetName = WorkbookView1.ActiveWorksheet.Name.Trim()
            objDT = m_IMDFileInst.DatabaseInst.ExecuteReader("select * from HidddenCells where SheetName='" & srSheetName.Replace("'", "''") & "' and CellType='R'")
            iRows = objDT.Rows.Count
            If (iRows > 0) Then
                If (Me.IsWorkSheetProtected) Then WorkbookView1.ActiveWorksheet.Unprotect("9957")

                For k As Integer = 1 To iRows
                    objDataRow = objDT.Rows(k - 1)
                    ' cValue holds a zero-based row index, used as the row of a cell in column 0
                    ' whose entire row is shown again; a stored 4 unhides the fifth row.
                    WorkbookView1.ActiveWorksheet.Cells(CInt(objDataRow("cValue")), 0).Rows.Hidden = False
                    objDataRow = Nothing
                Next
                ' Records are deleted only after every stored row has been unhidden; an error
                ' jumps to Catch and leaves the table unchanged.
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("delete from HidddenCells where SheetName='" & srSheetName.Replace("'", "''") & "' and CellType='R'")

                If (Me.IsWorkSheetProtected) Then WorkbookView1.ActiveWorksheet.Protect("9957")
            End If
        Catch ex As Exception
            MsgBox("Runtime error in Unhiding Row(s)." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
        End Try
        WorkbookView1.ReleaseLock()
        ' The save runs after the lock is released, including when no rows were recorded or an
        ' error was reported.
        m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
        objDT = Nothing
        objDrvs = Nothing
    End Sub

    ''' <summary>
    ''' Follows the same flow as row unhiding, but reads 'C' records and uses each stored value as a
    ''' column index.
    ''' </summary>
    Private Sub UnhideColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnhideColumnsToolStripMenuItem.Click
        Dim objDrvs() As DataRow
        Dim objDT As DataTable
        Dim objActiveWorksheetWindowInfo As IWorksheetWindowInfo = WorkbookView1.ActiveWorksheetWindowInfo
        If (MsgBox("Unhide column(s) and save worksheet?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No) Then Exit Sub
        WorkbookView1.GetLock()
        Try
            Dim srSheetName As String
            Dim iRows As Integer
            Dim objDataRow As DataRow

            srSheetName = WorkbookView1.ActiveWorksheet.Name.Trim()
            objDT = m_IMDFileInst.DatabaseInst.ExecuteReader("select * from HidddenCells where SheetName='" & srSheetName.Replace("'", "''") & "' and CellType='C'")
            iRows = objDT.Rows.Count
            If (iRows > 0) Then
                If (Me.IsWorkSheetProtected) Then WorkbookView1.ActiveWorksheet.Unprotect("9957")

                For k As Integer = 1 To iRows
                    objDataRow = objDT.Rows(k - 1)
                    ' The stored value is the column of a cell in row 0, so a stored 2 unhides
                    ' column C.
                    WorkbookView1.ActiveWorksheet.Cells(0, CInt(objDataRow("cValue"))).Columns.Hidden = False
                    objDataRow = Nothing
                Next
                ' Only this sheet's column records are removed; its row records stay.
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("delete from HidddenCells where SheetName='" & srSheetName.Replace("'", "''") & "' and CellType='C'")

                If (Me.IsWorkSheetProtected) Then WorkbookView1.ActiveWorksheet.Protect("9957")
            End If
        Catch ex As Exception
            MsgBox("Runtime error in Unhiding Row(s)." & vbCrLf & ex.Message, MsgBoxStyle.Information, Me.Text)
        End Try
        WorkbookView1.ReleaseLock()
        m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
        objDT = Nothing
        objDrvs = Nothing
    End Sub


#End Region

    Public Delegate Sub DefaultProfileChangedEventHandler(ByVal ProfileID As Integer)
    Public Delegate Sub LaunchOpenNewFormEventHandler(ByVal InitTabPageIndex As Integer)
    Public Delegate Sub LaunchSaveAsEventHandler()
    Public Delegate Sub SelectedNodeChangedEventHandler(ByVal ProfileID As Integer)
    Public Delegate Sub UpdateProgressMsgEventHandler(ByVal strMsg As String)

End Class
