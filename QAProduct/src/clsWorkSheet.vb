Imports Microsoft.Office.Interop
Imports SpreadsheetGear
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms
Imports SpreadsheetGear.Advanced.Cells
Imports SpreadsheetGear.Windows.Forms

''' <summary>
''' Wraps the main form's WorkbookView and the database so one object can load the stored workbook,
''' write fixed sheets back to the database, and build layout sheets through SpreadsheetGear or
''' Excel interop. Set DatabaseInst and ParentForm before any other call, because every method reads
''' those fields. Calls that touch a WorkbookView run between GetLock and ReleaseLock, and the
''' release sits in a Finally so it still runs after an error or an early Return.
''' </summary>
Public Class clsWorkSheet

    ''' <summary>
    ''' Never created here. The ParentForm setter binds it to the form's WorkbookView1, so it is
    ''' Nothing until ParentForm has been set.
    ''' </summary>
    Private m_WorkbookView As SpreadsheetGear.Windows.Forms.WorkbookView
    ''' <summary>
    ''' OpenSpreadsheetFile hands this to ReadXLSFromAccessAsBLOB and then opens the workbook at
    ''' this path. The parameterless SaveSpreadSheetFile later reads the saved bytes back from the
    ''' same path. No other line in this class assigns it.
    ''' </summary>
    Private m_SpreadsheetFilePath As String
    ''' <summary>
    ''' Passed alongside the path when the stored workbook is read. DoUpdateOptionsWS compares a
    ''' template's stored file name with it, ignoring case, to decide whether that template's values
    ''' apply.
    ''' </summary>
    Private m_SpreadsheetFileName As String
    ''' <summary>
    ''' Shared state lives on this form. This class reads and writes its IsWorkbookModified,
    ''' IsWorkSheetProtected and ConsultantBrokerName, and reads IMDFileInst to reach the tree-node
    ''' table.
    ''' </summary>
    Private m_ParentForm As frmMain
    ''' <summary>
    ''' Keeps the last RangeExplorer that ShowFormatDialog built. A new one replaces it on every
    ''' call.
    ''' </summary>
    Private explorer As SpreadsheetGear.Windows.Forms.RangeExplorer
    ''' <summary>
    ''' Supplies the connection for both SaveSpreadSheetFile overloads and the BLOB read in
    ''' OpenSpreadsheetFile.
    ''' </summary>
    Private m_DatabaseInst As clsDatabase
    ''' <summary>
    ''' CreateDefaultSheet1 and CreateDefaultSheet1NoExcel fill this with the unique name actually
    ''' given to the layout sheet. MakeAllVeryHidden and DeleteTheOthersPermanently compare sheet
    ''' names against it to spare that sheet. If those run before a CreateDefaultSheet1 call on the
    ''' same instance, no layout sheet is spared by name.
    ''' </summary>
    Private m_DefaultSheet1Name As String
    ''' <summary>
    ''' Set by the parameterless SaveSpreadSheetFile: True only when its database update ran.
    ''' </summary>
    Private m_LastSaveSucceeded As Boolean

    Public WriteOnly Property DatabaseInst() As clsDatabase
        Set(ByVal value As clsDatabase)
            ' Must be assigned before OpenSpreadsheetFile or either save overload, since both use
            ' it without a Nothing check.
            m_DatabaseInst = value
        End Set
    End Property

    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal value As frmMain)
            ' Setting the form also rebinds m_WorkbookView. Assigning a different form switches
            ' every later lock and workbook access to that form's view.
            m_ParentForm = value
            m_WorkbookView = m_ParentForm.WorkbookView1
        End Set
    End Property

    Public ReadOnly Property SpreadsheetFilePath() As String
        Get
            Return m_SpreadsheetFilePath
        End Get
    End Property

    Public ReadOnly Property WorkbookView() As SpreadsheetGear.Windows.Forms.WorkbookView
        Get
            Return m_WorkbookView
        End Get
    End Property

    Public ReadOnly Property LastSaveSucceeded() As Boolean
        Get
            Return m_LastSaveSucceeded
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the BLOB read reports success and SpreadsheetGear opens the file at
    ''' m_SpreadsheetFilePath. A failed read returns False quietly. An exception shows a message box
    ''' and returns False. In every case the Finally releases the view lock, even after the Return
    ''' inside Try.
    ''' </summary>
    Public Function OpenSpreadsheetFile() As Boolean ' Open spreadsheet file from database
        ' Both flags are reset before the read is attempted, so even a failed open leaves the form
        ' treating the workbook as unmodified and protected.
        m_ParentForm.IsWorkbookModified = False
        m_ParentForm.IsWorkSheetProtected = True
        m_WorkbookView.GetLock()
        Try
            If m_DatabaseInst.ReadXLSFromAccessAsBLOB(m_SpreadsheetFilePath, m_SpreadsheetFileName, "") Then
                ' The current culture is passed so that number and date parsing in the loaded file
                ' follows the user's regional settings.
                Dim WB As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook(m_SpreadsheetFilePath, System.Globalization.CultureInfo.CurrentCulture)
                m_WorkbookView.ActiveWorkbook = WB
                Dim WBW As SpreadsheetGear.IWorkbookWindowInfo = WB.WindowInfo
                ' Sheet tabs are hidden on the loaded workbook's window, so tabs cannot be used to
                ' switch sheets in the view.
                WBW.DisplayWorkbookTabs = False
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OpenSpreadsheetFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Function

    ''' <summary>
    ''' Returns the live worksheet collection of the active workbook, not a copy. The lock is
    ''' already released when the caller receives it. If there is no active workbook, the exception
    ''' is shown and Nothing is returned.
    ''' </summary>
    Public Function GetWorksheetList() As SpreadsheetGear.IWorksheets
        m_WorkbookView.GetLock()
        Try
            Return m_WorkbookView.ActiveWorkbook.Worksheets
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetWorksheetList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        Finally
            m_WorkbookView.ReleaseLock()
        End Try
    End Function


    Public Sub AddWSToGroup(ByVal dtTable As DataTable, ByVal WSNameFromAvail As String, ByVal AvailShtNodeID As Integer, ByVal NodeOrder As Integer, ByVal PNodeID As Integer, ByRef NodeID As Integer)
        'when drag a WS from Available Sheets node to a Group node in treeview
        Dim DataRow As DataRow
        ' Single quotes in the sheet name are doubled so that a name such as Owner's stays a valid
        ' DataTable filter literal. If no row matches under the Available Sheets parent,
        ' foundRows(0) throws, so the row must exist there.
        Dim foundRows() As DataRow = dtTable.Select("NodeName = '" + Replace(WSNameFromAvail, "'", "''") + "' AND PNodeID = " + CStr(AvailShtNodeID))
        DataRow = foundRows(0)
        DataRow("NodeOrder") = NodeOrder
        DataRow("PNodeID") = PNodeID
        ' NodeID is handed back ByRef so the caller can link the moved tree node to this row.
        NodeID = DataRow("NodeID")
        ' The moved row now has the new PNodeID, so this select returns only the sheets left under
        ' Available Sheets. They are renumbered from 1 to close the gap: orders 1,2,3,4 with the
        ' row at 2 moved away become 1,2,3.
        foundRows = dtTable.Select("PNodeID = " + CStr(AvailShtNodeID), "NodeOrder ASC")
        For i As Integer = 0 To foundRows.GetUpperBound(0)
            DataRow = foundRows(i)
            DataRow("NodeOrder") = i + 1
        Next
    End Sub

    Public Sub RemoveWSFromGroup(ByVal dtTable As DataTable, ByVal SelectedItemNodeID As Integer, ByRef NodeOrder As Integer)
        'when drag a Group node to Available Sheets node in treeview
        Dim AvailShtNodeID As Integer
        Dim DataRow As DataRow
        ' Expects exactly one root-level row (PNodeID 0) named Available Sheets. Without it,
        ' foundRows(0) throws and nothing is changed.
        Dim foundRows() As DataRow = dtTable.Select("NodeName = 'Available Sheets' AND PNodeID = 0")
        DataRow = foundRows(0)
        AvailShtNodeID = DataRow("NodeID")

        ' Sorting ascending means the last row carries the highest order, so the moved sheet goes
        ' to the end. For orders 1 to 5 the result is 6. With no children the order starts at 1.
        foundRows = dtTable.Select("PNodeID = " + CStr(AvailShtNodeID), "NodeOrder ASC")
        If foundRows.GetLength(0) > 0 Then
            DataRow = foundRows(foundRows.GetUpperBound(0))
            NodeOrder = DataRow("NodeOrder") + 1
        Else
            NodeOrder = 1
        End If
        ' Only the moved row is reparented and reordered. The siblings left in the old group keep
        ' their NodeOrder values, gap included.
        foundRows = dtTable.Select("NodeID = " + CStr(SelectedItemNodeID))
        DataRow = foundRows(0)
        DataRow("PNodeID") = AvailShtNodeID
        DataRow("NodeOrder") = NodeOrder

    End Sub

    ''' <summary>
    ''' Writes the view's workbook to its file and then copies that file's bytes into the ExcelFile
    ''' column of the SpreadSheet row with ID 1. That single row holds the one stored workbook.
    ''' Errors are shown in a message box and not rethrown; LastSaveSucceeded tells a failed save
    ''' from a successful one.
    ''' </summary>
    Public Sub SaveSpreadSheetFile()    ' Save spreadsheet file to database
        Dim dbConn As OleDbConnection = Nothing
        m_LastSaveSucceeded = False
        m_WorkbookView.GetLock()
        Try
            ' Save must run before the file is read. Otherwise the bytes stored in the database
            ' would not include the edits made in the view.
            m_WorkbookView.ActiveWorkbook.Save()

            Dim fStream As New FileStream(m_SpreadsheetFilePath, FileMode.Open, FileAccess.Read)
            Dim xlsFile(fStream.Length - 1) As Byte
            fStream.Read(xlsFile, 0, fStream.Length)
            fStream.Close()
            Dim cmd As OleDbCommand
            Dim Param As OleDbParameter

            dbConn = m_DatabaseInst.Connection
            ' OLE DB binds parameters by position, so the ? placeholder takes the single parameter
            ' added below whatever its name. The fixed ID = 1 means every save overwrites the same
            ' row.
            cmd = New OleDbCommand("UPDATE SpreadSheet SET ExcelFile = ? WHERE ID = 1", dbConn) ' OLE DB
            Param = New OleDbParameter("@XLS", OleDbType.LongVarBinary, xlsFile.Length, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Current, xlsFile) ' OLE DB
            cmd.Parameters.Add(Param)

            ' The connection is held open only for this update. The Finally closes it if
            ' ExecuteNonQuery or an earlier step threw while it was open.
            dbConn.Open()
            cmd.ExecuteNonQuery()
            m_LastSaveSucceeded = True
            dbConn.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveSpreadSheetFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If dbConn IsNot Nothing AndAlso dbConn.State <> ConnectionState.Closed Then
                dbConn.Close()
            End If
            m_WorkbookView.ReleaseLock()
        End Try

    End Sub
    ''' <summary>
    ''' Same database write as the parameterless overload, but for any view. TempSpreadSheetFilePath
    ''' must be the file that this view's workbook saves to, because the bytes are read from that
    ''' path right after Save. It overwrites the same row ID 1, replacing whatever the main view
    ''' last stored.
    ''' </summary>
    Public Sub SaveSpreadSheetFile(ByVal WorkbookView As SpreadsheetGear.Windows.Forms.WorkbookView, ByVal TempSpreadSheetFilePath As String)    ' Save spreadsheet file to database
        Dim cmd As OleDbCommand
        Dim dbConn As OleDbConnection = Nothing
        WorkbookView.GetLock()
        Dim fStream As FileStream
        Dim Param As OleDbParameter
        Try
            WorkbookView.ActiveWorkbook.Save()

            fStream = New FileStream(TempSpreadSheetFilePath, FileMode.Open, FileAccess.Read)
            Dim xlsFile(fStream.Length - 1) As Byte
            fStream.Read(xlsFile, 0, fStream.Length)
            fStream.Close()

            dbConn = m_DatabaseInst.Connection
            cmd = New OleDbCommand("UPDATE SpreadSheet SET ExcelFile = ? WHERE ID = 1", dbConn) ' OLE DB
            Param = New OleDbParameter("@XLS", OleDbType.LongVarBinary, xlsFile.Length, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Current, xlsFile) ' OLE DB
            cmd.Parameters.Add(Param)

            dbConn.Open()
            cmd.ExecuteNonQuery()
            dbConn.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveSpreadSheetFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If dbConn IsNot Nothing AndAlso dbConn.State <> ConnectionState.Closed Then
                dbConn.Close()
            End If
            WorkbookView.ReleaseLock()
            dbConn = Nothing
            cmd = Nothing
            Param = Nothing
            fStream = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens SpreadsheetGear's RangeExplorer as a modal dialog over the view, limited to the given
    ''' categories and titled with Title. When the form marks sheets as protected, the active sheet
    ''' is unprotected before the dialog opens and protected again after it closes. There is no
    ''' Catch, so an exception reaches the caller after the Finally releases the lock.
    ''' </summary>
    Public Sub ShowFormatDialog(ByVal categoryFlags As SpreadsheetGear.Windows.Forms.RangeExplorerCategoryFlags, ByVal Title As String)
        m_WorkbookView.GetLock()

        Try
            If m_ParentForm.IsWorkSheetProtected Then
                ' The same fixed password is used by every Protect and Unprotect call in this
                ' class. Changing it in one place without the others would make later Unprotect
                ' calls fail on sheets protected earlier.
                m_WorkbookView.ActiveWorksheet.Unprotect("9957")
            End If
            Dim workbookSet As SpreadsheetGear.IWorkbookSet = m_WorkbookView.ActiveWorkbookSet
            If explorer IsNot Nothing Then
                explorer.Dispose()
            End If
            explorer = New SpreadsheetGear.Windows.Forms.RangeExplorer(workbookSet, categoryFlags)
            explorer.Text = Title
            ' ShowDialog blocks until the user closes the explorer, so the re-protect below runs
            ' only after any formatting has been applied.
            explorer.ShowDialog(m_WorkbookView)
            If m_ParentForm.IsWorkSheetProtected Then
                m_WorkbookView.ActiveWorksheet.Protect("9957")
            End If
        Finally
            m_WorkbookView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Copies BusiEntityName and BusiEntityNameShort from the first row of dtTable, trimmed, into
    ''' the named ranges Company and CompanyShort. dtTable must hold at least one row; an empty
    ''' table throws, and the error is shown. Pass False for IsSaveSpreadSheet to skip the database
    ''' write when several updates are batched before a single save.
    ''' </summary>
    Public Sub UpdateClientOverviewWS(ByVal dtTable As DataTable, Optional ByVal IsSaveSpreadSheet As Boolean = True)
        m_WorkbookView.GetLock()
        Try
            Dim WS As SpreadsheetGear.IWorksheet = m_WorkbookView.ActiveWorkbook.Worksheets("Client Overview")
            ' When no sheet is returned for Client Overview, nothing is written and nothing is
            ' saved.
            If WS IsNot Nothing Then
                WS.Cells("Company").Value = Trim(dtTable.Rows(0).Item("BusiEntityName").ToString)
                WS.Cells("CompanyShort").Value = Trim(dtTable.Rows(0).Item("BusiEntityNameShort").ToString)

                If IsSaveSpreadSheet Then
                    SaveSpreadSheetFile()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateClientOverviewWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Copies ConLong, ConEmail and ContactName from the first row of dtTable into the Options
    ''' sheet. The first goes to a named range; the other two go to the fixed addresses D12 and D15.
    ''' On failure the message lists the three targets, because a locked or missing target is the
    ''' usual cause.
    ''' </summary>
    Public Sub UpdateOptionsWS(ByVal dtTable As DataTable, Optional ByVal IsSaveSpreadSheet As Boolean = True)
        m_WorkbookView.GetLock()
        Try
            Dim WS As SpreadsheetGear.IWorksheet = m_WorkbookView.ActiveWorkbook.Worksheets("Options")
            If WS IsNot Nothing Then

                ' 1. Client Company Name
                WS.Cells("consultantname").Value = Trim(dtTable.Rows(0).Item("ConLong").ToString)
                ' 2. Client Company Email
                WS.Cells("D12").Value = Trim(dtTable.Rows(0).Item("ConEmail").ToString)
                ' 3. Client Company Person Name
                WS.Cells("D15").Value = Trim(dtTable.Rows(0).Item("ContactName").ToString)

                ' Saving goes through the parameterless SaveSpreadSheetFile, so the changes reach
                ' the database row ID 1 before the lock is released.
                If IsSaveSpreadSheet Then
                    SaveSpreadSheetFile()
                End If
            End If
        Catch ex As Exception
            Dim ErrMsg As String = ex.Message
            ErrMsg += vbNewLine & vbNewLine & "The program attempted to write on the cells in [Options] worksheet below:"
            ErrMsg += vbNewLine & "consultantname"
            ErrMsg += vbNewLine & "D12"
            ErrMsg += vbNewLine & "D15"
            MessageBox.Show(ErrMsg, "Error in UpdateOptionsWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the Options sheet from every file in the IMD Template folder under the startup
    ''' path whose extension matches ProdFileExt, ignoring case. A template whose spreadsheet table
    ''' is not current is first put through the import dialog and is used only if that dialog
    ''' returns OK. The workbook is saved and the modified flag cleared even when no template
    ''' matched. A missing folder makes GetFiles throw, and that error is shown with the same
    ''' locked-cells text as any other failure.
    ''' </summary>
    Public Sub UpdateOptionsWS()
        Dim aryFi As System.IO.FileInfo()
        Dim di As System.IO.DirectoryInfo
        Dim fi As System.IO.FileInfo = Nothing

        m_WorkbookView.GetLock()
        Try
            Dim WS As SpreadsheetGear.IWorksheet = m_WorkbookView.ActiveWorkbook.Worksheets("Options")

            di = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\IMD Template")
            aryFi = di.GetFiles()
            For i As Integer = 0 To aryFi.Length - 1
                fi = CType(aryFi.GetValue(i), System.IO.FileInfo)
                ' Files are visited in the order GetFiles returns them. When several templates
                ' pass the file-name check in DoUpdateOptionsWS, the last one visited supplies the
                ' final values.
                If fi.Extension.ToUpper = ProdFileExt.ToUpper Then
                    ' Each template file is opened through its own clsDatabase, so the instance
                    ' held in m_DatabaseInst is not touched while templates are read.
                    Dim TempDatabaseInst As New clsDatabase(fi.FullName, "", "")
                    If TempDatabaseInst.IsSpreadSheetTableLatest = False Then
                        Dim DBEntity As New frmImportXLSToMDB
                        DBEntity.IsIMDTemplate = True
                        DBEntity.IMDFilePath = fi.FullName
                        If DBEntity.ShowDialog() = DialogResult.OK Then
                            DoUpdateOptionsWS(TempDatabaseInst, WS)
                        End If
                    Else
                        DoUpdateOptionsWS(TempDatabaseInst, WS)
                    End If
                End If
            Next

            SaveSpreadSheetFile()
            If m_LastSaveSucceeded Then
                m_ParentForm.IsWorkbookModified = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & "The program attempted to write on locked cells in [Options] worksheet", "Error in UpdateOptionsWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            m_WorkbookView.ReleaseLock()
            di = Nothing
            aryFi = Nothing
            fi = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Extracts the template's stored workbook to a temporary file and opens it. It copies the
    ''' consultant and contact cells into OptionsWS only when the template's stored file name equals
    ''' the current workbook's name, ignoring case. Each target is written only if its Locked flag
    ''' is off, so no write reaches a cell that sheet protection would reject. The temporary file is
    ''' deleted after copying.
    ''' </summary>
    Private Sub DoUpdateOptionsWS(ByVal TempDatabaseInst As clsDatabase, ByVal OptionsWS As SpreadsheetGear.IWorksheet)
        Dim TempSpreadSheetFilePath As String = String.Empty
        Dim TempSpreadSheetFileName As String = String.Empty
        Dim TempWB As SpreadsheetGear.IWorkbook = Nothing
        Dim TempOptionsWS As SpreadsheetGear.IWorksheet = Nothing
        Try
            If TempDatabaseInst.ReadXLSFromAccessAsBLOB(TempSpreadSheetFilePath, TempSpreadSheetFileName, "") Then
                TempWB = SpreadsheetGear.Factory.GetWorkbook(TempSpreadSheetFilePath, System.Globalization.CultureInfo.CurrentCulture)
                TempOptionsWS = TempWB.Worksheets("Options")
                ' A name mismatch copies nothing, but the temporary file is still deleted below.
                If TempSpreadSheetFileName.ToUpper = m_SpreadsheetFileName.ToUpper Then
                    If OptionsWS.Range("consultantnamelong").Locked = False Then
                        OptionsWS.Range("consultantnamelong").Value = TempOptionsWS.Range("consultantnamelong").Value
                    End If
                    If OptionsWS.Range("consultantname").Locked = False Then
                        OptionsWS.Range("consultantname").Value = TempOptionsWS.Range("consultantname").Value
                    End If
                    If OptionsWS.Cells("D12").Locked = False Then
                        ' D12 is addressed by cell reference, not by name, in both workbooks, so
                        ' the two Options sheets must keep that cell at the same address.
                        OptionsWS.Cells("D12").Value = TempOptionsWS.Range("D12").Value
                    End If

                    ' The form's ConsultantBrokerName is taken from the template whenever the file
                    ' names match, even when the local ContactBrokerName cell is locked and is
                    ' left unchanged.
                    m_ParentForm.ConsultantBrokerName = TempOptionsWS.Range("ContactBrokerName").Value
                    If OptionsWS.Range("ContactBrokerName").Locked = False Then
                        OptionsWS.Range("ContactBrokerName").Value = TempOptionsWS.Range("ContactBrokerName").Value
                    End If

                    If OptionsWS.Range("BusinessAgentLicence").Locked = False Then
                        OptionsWS.Range("BusinessAgentLicence").Value = TempOptionsWS.Range("BusinessAgentLicence").Value
                    End If
                    If OptionsWS.Range("AddressLine1").Locked = False Then
                        OptionsWS.Range("AddressLine1").Value = TempOptionsWS.Range("AddressLine1").Value
                    End If
                    If OptionsWS.Range("AddressLine2").Locked = False Then
                        OptionsWS.Range("AddressLine2").Value = TempOptionsWS.Range("AddressLine2").Value
                    End If
                    If OptionsWS.Range("AddressLine3").Locked = False Then
                        OptionsWS.Range("AddressLine3").Value = TempOptionsWS.Range("AddressLine3").Value
                    End If
                    If OptionsWS.Range("Phone").Locked = False Then
                        OptionsWS.Range("Phone").Value = TempOptionsWS.Range("Phone").Value
                    End If
                    If OptionsWS.Range("Fax").Locked = False Then
                        OptionsWS.Range("Fax").Value = TempOptionsWS.Range("Fax").Value
                    End If
                End If
                ' Runs only after a successful BLOB read, because a failed read produces no
                ' temporary file to remove.
                If IO.File.Exists(TempSpreadSheetFilePath) Then
                    Kill(TempSpreadSheetFilePath)
                End If
                TempWB = Nothing
                TempOptionsWS = Nothing
            End If
        Catch ex As Exception
            Dim ErrMsg As String = ex.Message
            ErrMsg += vbNewLine & vbNewLine & "The program attempted to write on the cells in [Options] worksheet below:"
            ErrMsg += vbNewLine & "consultantnamelong"
            ErrMsg += vbNewLine & "consultantname"
            ErrMsg += vbNewLine & "D12"
            ErrMsg += vbNewLine & "ContactBrokerName"
            ErrMsg += vbNewLine & "BusinessAgentLicence"
            ErrMsg += vbNewLine & "AddressLine1"
            ErrMsg += vbNewLine & "AddressLine2"
            ErrMsg += vbNewLine & "AddressLine3"
            ErrMsg += vbNewLine & "Phone"
            ErrMsg += vbNewLine & "Fax"
            MessageBox.Show(ErrMsg, "Error in DoUpdateOptionsWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the second embedded object on WS with the open verb, takes its Word document, and
    ''' saves it as RTF in the user's temp folder. The file name is a fresh GUID, so repeated
    ''' extractions never overwrite each other. FilePath returns the new path. CreateDefaultSheet1
    ''' embeds two RTF objects, and OLEObjects is one-based, so index 2 selects the second one it
    ''' added. The Finally quits the Word application whether or not the save worked.
    ''' </summary>
    Public Shared Function ExtractWordDocToFile(ByVal WS As Excel.Worksheet, ByRef FilePath As String) As Boolean
        Dim WordApp As Word.Application = Nothing
        Dim WordDoc As Word.Document = Nothing
        Dim OLEObj As Excel.OLEObject
        Dim FileName As String

        ExtractWordDocToFile = False
        Try
            ' A sheet with fewer than two embedded objects, or whose second object is not a Word
            ' document, throws here or at the cast below. The message is shown and False is
            ' returned, with FilePath left as the caller passed it.
            OLEObj = WS.OLEObjects(2)
            OLEObj.Verb(Excel.XlOLEVerb.xlVerbOpen)
            WordDoc = OLEObj.Object
            WordApp = WordDoc.Application
            Dim FileUUID As System.Guid = System.Guid.NewGuid
            FileName = FileUUID.ToString
            FilePath = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & FileName & ".rtf"
            WordDoc.SaveAs(FilePath, Word.WdSaveFormat.wdFormatRTF)
            WordDoc.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractWordDocToFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If WordApp IsNot Nothing Then
                WordApp.Quit()
            End If
            WordApp = Nothing
            WordDoc = Nothing
            OLEObj = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the Excel.Worksheet overload, for sheets reached through the
    ''' Old.Excel9.Interop and Old.Word9.Interop types. It picks the same second object, saves a
    ''' GUID-named RTF to temp, and quits Word in the Finally.
    ''' </summary>
    Public Shared Function ExtractWordDocToFile(ByVal ws9 As Old.Excel9.Interop.Worksheet, ByRef FilePath As String) As Boolean
        Dim WordApp As Old.Word9.Interop.Application = Nothing
        Dim WordDoc As Old.Word9.Interop.Document = Nothing
        Dim OLEObj As Old.Excel9.Interop.OLEObject
        Dim FileName As String

        ExtractWordDocToFile = False
        Try
            OLEObj = ws9.OLEObjects(2)
            OLEObj.Verb(Old.Excel9.Interop.XlOLEVerb.xlVerbOpen)
            WordDoc = OLEObj.Object
            WordApp = WordDoc.Application
            Dim FileUUID As System.Guid = System.Guid.NewGuid
            FileName = FileUUID.ToString
            FilePath = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & FileName & ".rtf"
            WordDoc.SaveAs(FilePath, Old.Word9.Interop.WdSaveFormat.wdFormatRTF)
            WordDoc.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractWordDocToFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If WordApp IsNot Nothing Then
                WordApp.Quit()
            End If
            OLEObj = Nothing
            WordApp = Nothing
            WordDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rewrites WSName in place into a name not yet used in WB, comparing case-insensitively. First
    ''' clsTreeView.AdjustNodeName cleans the name if CheckNodeName rejects it. Then _1, _2 and so
    ''' on are tried until a free name is found. Example with Budget and Budget_1 both taken: the
    ''' first pass gives Budget_1, which is taken. The second pass strips _1 and gives Budget_2.
    ''' Returns False only if an exception is shown, and WSName may already have been changed by
    ''' then.
    ''' </summary>
    Public Function GetTheRightWSName(ByVal WB As SpreadsheetGear.IWorkbook, ByRef WSName As String) As Boolean
        Try
            If clsTreeView.CheckNodeName(WSName) = False Then
                WSName = clsTreeView.AdjustNodeName(WSName)
            End If

            Dim DiffByUInt As Boolean = False
            Dim Index As Integer = 0
            While WSNameExists(WB, WSName)
                Index = Index + 1
                ' The suffix is stripped only from the second pass on, so an original numeric tail
                ' is kept. For Q_3 that is taken, the first pass gives Q_3_1. The next pass strips
                ' _1 and tries Q_3_2.
                If DiffByUInt Then
                    Dim slices As String() = WSName.Split("_"c)
                    Dim UInt As String = slices(slices.Length - 1)
                    If IsNumeric(UInt) Then
                        WSName = WSName.Substring(0, WSName.LastIndexOf("_"))
                    End If
                End If
                ' Cutting the base to 28 characters keeps the suffixed name at most 31 characters
                ' while Index stays below 100. 31 is the sheet-name length limit in Excel.
                If WSName.Length > 28 Then
                    WSName = WSName.Substring(0, 28)
                End If
                WSName = WSName + "_" + Index.ToString
                DiffByUInt = True
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetTheRightWSName", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same renaming rules as the SpreadsheetGear overload, checked against an Excel interop
    ''' workbook.
    ''' </summary>
    Public Function GetTheRightWSName(ByVal WB As Excel.Workbook, ByRef WSName As String) As Boolean
        Try
            If clsTreeView.CheckNodeName(WSName) = False Then
                WSName = clsTreeView.AdjustNodeName(WSName)
            End If

            Dim DiffByUInt As Boolean = False
            Dim Index As Integer = 0
            While WSNameExists(WB, WSName)
                Index = Index + 1
                If DiffByUInt Then
                    Dim slices As String() = WSName.Split("_"c)
                    Dim UInt As String = slices(slices.Length - 1)
                    If IsNumeric(UInt) Then
                        WSName = WSName.Substring(0, WSName.LastIndexOf("_"))
                    End If
                End If
                If WSName.Length > 28 Then
                    WSName = WSName.Substring(0, 28)
                End If
                WSName = WSName + "_" + Index.ToString
                DiffByUInt = True
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetTheRightWSName", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same renaming rules, checked against a workbook of the Old.Excel9.Interop type.
    ''' </summary>
    Public Function GetTheRightWSName(ByVal wb9 As Old.Excel9.Interop.Workbook, ByRef WSName As String) As Boolean
        Try

            If clsTreeView.CheckNodeName(WSName) = False Then
                WSName = clsTreeView.AdjustNodeName(WSName)
            End If

            Dim DiffByUInt As Boolean = False
            Dim Index As Integer = 0
            While WSNameExists(wb9, WSName)
                Index = Index + 1
                If DiffByUInt Then
                    Dim slices As String() = WSName.Split("_"c)
                    Dim UInt As String = slices(slices.Length - 1)
                    If IsNumeric(UInt) Then
                        WSName = WSName.Substring(0, WSName.LastIndexOf("_"))
                    End If
                End If
                If WSName.Length > 28 Then
                    WSName = WSName.Substring(0, 28)
                End If
                WSName = WSName + "_" + Index.ToString
                DiffByUInt = True
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetTheRightWSName", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SpreadsheetGear's worksheet collection is zero-based, hence the loop from 0 to Count - 1.
    ''' Both names are upper-cased because Excel treats sheet names that differ only in case as the
    ''' same name.
    ''' </summary>
    Private Function WSNameExists(ByVal WB As SpreadsheetGear.IWorkbook, ByVal WSName As String) As Boolean
        Dim FoundFlg As Boolean = False
        Dim WS As SpreadsheetGear.IWorksheet
        For i As Integer = 0 To WB.Worksheets.Count - 1
            WS = WB.Worksheets(i)
            If WSName.ToUpper = WS.Name.ToUpper Then
                FoundFlg = True
                Exit For
            End If
        Next
        Return FoundFlg
    End Function

    ''' <summary>
    ''' Interop worksheet collections are one-based, so this loop runs from 1 to Count. Otherwise
    ''' the check matches the SpreadsheetGear overload.
    ''' </summary>
    Private Function WSNameExists(ByVal WB As Excel.Workbook, ByVal WSName As String) As Boolean
        Dim FoundFlg As Boolean = False
        Dim CurWS As Excel.Worksheet
        For i As Integer = 1 To WB.Worksheets.Count
            CurWS = WB.Worksheets(i)
            If WSName.ToUpper = CurWS.Name.ToUpper Then
                FoundFlg = True
                Exit For
            End If
        Next
        Return FoundFlg
    End Function

    ''' <summary>
    ''' One-based, case-insensitive name check for Old.Excel9.Interop workbooks.
    ''' </summary>
    Private Function WSNameExists(ByVal wb As Old.Excel9.Interop.Workbook, ByVal WSName As String) As Boolean
        Dim FoundFlg As Boolean = False
        Dim CurWS As Old.Excel9.Interop.Worksheet
        For i As Integer = 1 To wb.Worksheets.Count
            CurWS = wb.Worksheets(i)
            If WSName.ToUpper = CurWS.Name.ToUpper Then
                FoundFlg = True
                Exit For
            End If
        Next
        Return FoundFlg
    End Function

    ''' <summary>
    ''' Builds the layout sheet without Excel. SpreadsheetGear's zero-based Worksheets(1) is the
    ''' second sheet, so the new sheet is inserted at that position. A workbook with a single sheet
    ''' has no index 1, so the call throws, the message is shown and Nothing is returned. The sheet
    ''' gets a unique WordLayout-based name, which is kept in m_DefaultSheet1Name.
    ''' </summary>
    Public Function CreateDefaultSheet1NoExcel(ByVal WB As SpreadsheetGear.IWorkbook) As SpreadsheetGear.IWorksheet
        Dim Sheet1 As SpreadsheetGear.IWorksheet = Nothing
        Try
            Sheet1 = WB.Worksheets.AddBefore(WB.Worksheets(0))
            m_DefaultSheet1Name = "WordLayout"
            GetTheRightWSName(WB, m_DefaultSheet1Name)
            Sheet1.Name = m_DefaultSheet1Name

            ' The first text box spans 300 by 30 points at (50, 40). The second starts at its
            ' bottom edge, 40 + 30 = 70, and is 300 by 300.
            Dim TextBox1 As SpreadsheetGear.Shapes.IShape = Sheet1.Shapes.AddTextBox(50, 40, 300, 30)
            Dim LinkRate2 As SpreadsheetGear.Shapes.IShape = Sheet1.Shapes.AddTextBox(50, 40 + TextBox1.Height, 300, 300)

            Return Sheet1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateDefaultSheet1NoExcel", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the layout sheet through Excel interop. It inserts a sheet before the first one,
    ''' gives it a unique WordLayout-based name kept in m_DefaultSheet1Name, and embeds blank.rtf
    ''' from the startup folder twice. Each embedded object is selected on creation, because its
    ''' shape is then reached through the application's Selection. That makes the Select call a
    ''' required step before each move.
    ''' </summary>
    Public Function CreateDefaultSheet1(ByVal ExApp As Excel.Application, ByVal WB As Excel.Workbook) As Excel.Worksheet
        Try
            Dim Sheet1 As Excel.Worksheet = WB.Worksheets.Add(WB.Worksheets.Item(1))
            m_DefaultSheet1Name = "WordLayout"
            GetTheRightWSName(WB, m_DefaultSheet1Name)
            Sheet1.Name = m_DefaultSheet1Name

            Sheet1.OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
            Dim MyRangeSelected As Excel.ShapeRange
            MyRangeSelected = ExApp.Selection.ShapeRange
            ' IncrementLeft and IncrementTop move a shape relative to where Excel placed it. The
            ' first object is shifted 50 points right and 40 down.
            MyRangeSelected.IncrementLeft(50)
            MyRangeSelected.IncrementTop(40)

            Sheet1.OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
            Dim MyRangeSelected2 As Excel.ShapeRange
            MyRangeSelected2 = ExApp.Selection.ShapeRange
            MyRangeSelected2.IncrementLeft(50)
            ' The second object is shifted down by 40 plus the first object's height plus 10. For
            ' a first object 150 points tall that is 200 points, leaving a 10-point gap below it
            ' when both start from the same spot.
            MyRangeSelected2.IncrementTop(40 + MyRangeSelected.Height + 10)

            Return Sheet1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateDefaultSheet1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same layout sheet and two embedded blank.rtf objects as the Excel.Application overload,
    ''' built with Old.Excel9.Interop types. It also relies on Selection right after each Select.
    ''' </summary>
    Public Function CreateDefaultSheet1(ByVal exApp9 As Old.Excel9.Interop.Application, ByVal wb9 As Old.Excel9.Interop.Workbook) As Old.Excel9.Interop.Worksheet
        Try
            Dim sheet1_9 As Old.Excel9.Interop.Worksheet = wb9.Worksheets.Add(wb9.Worksheets.Item(1))
            m_DefaultSheet1Name = "WordLayout"
            GetTheRightWSName(wb9, m_DefaultSheet1Name)
            sheet1_9.Name = m_DefaultSheet1Name

            sheet1_9.OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
            Dim MyRangeSelected As Old.Excel9.Interop.ShapeRange
            MyRangeSelected = exApp9.Selection.ShapeRange
            MyRangeSelected.IncrementLeft(50)
            MyRangeSelected.IncrementTop(40)

            sheet1_9.OLEObjects.Add(Link:=False, Filename:=Application.StartupPath & "\blank.rtf", DisplayAsIcon:=False).Select()
            Dim MyRangeSelected2 As Old.Excel9.Interop.ShapeRange
            MyRangeSelected2 = exApp9.Selection.ShapeRange
            MyRangeSelected2.IncrementLeft(50)
            MyRangeSelected2.IncrementTop(40 + MyRangeSelected.Height + 10)

            Return sheet1_9
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateDefaultSheet1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Inserts a sheet directly after Sheet1; the Before argument is left out and Sheet1 is passed
    ''' as After. The name is fixed, not passed through GetTheRightWSName, so an existing sheet with
    ''' that name makes the rename throw and Nothing is returned. Gridlines and headings are turned
    ''' off on the workbook's first window.
    ''' </summary>
    Public Function CreateTocWS(ByVal WB As Excel.Workbook, ByVal Sheet1 As Excel.Worksheet) As Excel.Worksheet
        Try
            Dim WS As Excel.Worksheet = WB.Worksheets.Add(, Sheet1)
            WS.Name = "Table of Content"
            WB.Windows(1).DisplayGridlines = False
            WB.Windows(1).DisplayHeadings = False
            Return WS
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateTocWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same table-of-contents sheet for Old.Excel9.Interop workbooks, placed after sheet1_9 under
    ''' the same fixed name.
    ''' </summary>
    Public Function CreateTocWS(ByVal wb9 As Old.Excel9.Interop.Workbook, ByVal sheet1_9 As Old.Excel9.Interop.Worksheet) As Old.Excel9.Interop.Worksheet
        Try
            Dim WS9 As Old.Excel9.Interop.Worksheet = wb9.Worksheets.Add(, sheet1_9)
            WS9.Name = "Table of Content"
            wb9.Windows(1).DisplayGridlines = False
            wb9.Windows(1).DisplayHeadings = False
            Return WS9
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateTocWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Appends a sheet named IndexTable after the last sheet and sets every cell to the General
    ''' number format. Columns A and C are made 35 wide; setting ColumnWidth through one cell
    ''' resizes its whole column. The name is not made unique, so an existing IndexTable sheet makes
    ''' this return Nothing after the message.
    ''' </summary>
    Public Function CreateIndexTableWS(ByVal WB As Excel.Workbook) As Excel.Worksheet
        Try
            Dim WS As Excel.Worksheet = WB.Worksheets.Add(, WB.Worksheets.Item(WB.Worksheets.Count))
            WS.Name = "IndexTable"
            WS.Cells.NumberFormat = "General"
            Dim Cell As Excel.Range = WS.Cells(1, 1)
            Cell.ColumnWidth = 35
            Cell = WS.Cells(1, 3)
            Cell.ColumnWidth = 35
            Return WS
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateIndexTableWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same IndexTable sheet for Old.Excel9.Interop workbooks: appended last, General format,
    ''' columns A and C 35 wide.
    ''' </summary>
    Public Function CreateIndexTableWS(ByVal wb9 As Old.Excel9.Interop.Workbook) As Old.Excel9.Interop.Worksheet
        Try
            Dim WS9 As Old.Excel9.Interop.Worksheet = wb9.Worksheets.Add(, wb9.Worksheets.Item(wb9.Worksheets.Count))
            WS9.Name = "IndexTable"
            WS9.Cells.NumberFormat = "General"
            Dim Cell9 As Old.Excel9.Interop.Range = WS9.Cells(1, 1)
            Cell9.ColumnWidth = 35
            Cell9 = WS9.Cells(1, 3)
            Cell9.ColumnWidth = 35
            Return WS9
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateIndexTableWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sets every sheet except the layout sheet, Table of Content and IndexTable to very hidden, a
    ''' state that the Excel interface cannot undo and only code can. Those three names are compared
    ''' case-sensitively, unlike WSNameExists. Call it after CreateDefaultSheet1 on this instance so
    ''' that m_DefaultSheet1Name holds the layout sheet's name.
    ''' </summary>
    Public Function MakeAllVeryHidden(ByRef WB As Excel.Workbook) As Boolean
        Try
            Dim WS As Excel.Worksheet
            For i As Integer = 1 To WB.Worksheets.Count
                WS = WB.Worksheets.Item(i)
                If WS.Name <> m_DefaultSheet1Name And WS.Name <> "Table of Content" And WS.Name <> "IndexTable" Then
                    WS.Visible = Excel.XlSheetVisibility.xlSheetVeryHidden
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MakeAllVeryHidden", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same very-hidden pass for Old.Excel9.Interop workbooks, sparing the same three sheet names.
    ''' </summary>
    Public Function MakeAllVeryHidden(ByRef wb9 As Old.Excel9.Interop.Workbook) As Boolean
        Try
            Dim WS9 As Old.Excel9.Interop.Worksheet
            For i As Integer = 1 To wb9.Worksheets.Count
                WS9 = wb9.Worksheets.Item(i)
                If WS9.Name <> m_DefaultSheet1Name And WS9.Name <> "Table of Content" And WS9.Name <> "IndexTable" Then
                    WS9.Visible = Old.Excel9.Interop.XlSheetVisibility.xlSheetVeryHidden
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MakeAllVeryHidden", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes sheets that have no matching WS item in LstVw, apart from the layout sheet, Table of
    ''' Content and IndexTable. For ProductType.MP, only the five named fixed sheets are candidates
    ''' for deletion. For CN and EXITPLANNER, every other sheet is a candidate. Any other product
    ''' type deletes nothing. Names are gathered first and deleted in a second pass, because
    ''' deleting inside the index loop would shift the indices being walked.
    ''' </summary>
    Public Function DeleteTheOthersPermanently(ByRef WB As Excel.Workbook, ByVal LstVw As ListView) As Boolean
        Try
            Dim GrpNodeID As Integer
            Dim foundRows() As DataRow
            Dim dtTable As DataTable
            ' A TreeNodes table without a row named Available Sheets makes foundRows(0) throw. The
            ' message is shown and False is returned before any sheet is deleted.
            dtTable = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")
            foundRows = dtTable.Select("NodeName = 'Available Sheets'")
            Dim DataRow As DataRow = foundRows(0)
            GrpNodeID = DataRow("NodeID")

            Dim CloneOnlyColl As New Collection
            Dim WS As Excel.Worksheet
            For i As Integer = 1 To WB.Worksheets.Count
                WS = WB.Worksheets.Item(i)
                If WS.Name <> m_DefaultSheet1Name And WS.Name <> "Table of Content" And WS.Name <> "IndexTable" Then
                    Select Case gbProdType
                        Case ProductType.MP
                            If WS.Name = "Client Overview" _
                                Or WS.Name = "Options" _
                                Or WS.Name = "Background" _
                                Or WS.Name = "Financial Options" _
                                Or WS.Name = "IndividualSheetCalc" Then
                                Dim FoundInTreeView As Boolean = False
                                ' The loop starts at item 1 because item 0 is taken to be the
                                ' Start Up Screen. Every other item's Tag must hold a
                                ' clsTreeView.TNodeInfo2, or the conversion throws.
                                For k As Integer = 1 To LstVw.Items.Count - 1 'the first item in listview is Start Up Screen'
                                    Dim lsvItem As ListViewItem = LstVw.Items.Item(k)
                                    Dim ninf As clsTreeView.TNodeInfo2 = lsvItem.Tag
                                    If ninf.NodeType.ToUpper = "WS" Then
                                        ' The name test is exact and case-sensitive, so a list
                                        ' item whose text differs only in case from the sheet name
                                        ' still counts as missing.
                                        If lsvItem.Text = WS.Name Then
                                            FoundInTreeView = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                If FoundInTreeView = False Then
                                    ' The name is stored without a key, so a duplicate name would
                                    ' simply be added twice.
                                    CloneOnlyColl.Add(WS.Name, Nothing, Nothing)
                                End If
                            End If
                        Case ProductType.CN, ProductType.EXITPLANNER
                            Dim FoundInTreeView As Boolean = False
                            For k As Integer = 1 To LstVw.Items.Count - 1 'the first item in listview is Start Up Screen'
                                Dim lsvItem As ListViewItem = LstVw.Items.Item(k)
                                Dim ninf As clsTreeView.TNodeInfo2 = lsvItem.Tag
                                If ninf.NodeType.ToUpper = "WS" Then
                                    If lsvItem.Text = WS.Name Then
                                        FoundInTreeView = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If FoundInTreeView = False Then
                                CloneOnlyColl.Add(WS.Name, Nothing, Nothing)
                            End If
                    End Select
                End If
            Next

            ' appear in Avail Sheet Node but has no nodeid associated with treeview node,  appear in treeview but no ws attached

            WB.Application.DisplayAlerts = False
            ' DisplayAlerts is False at this point, so Excel does not stop to ask for confirmation
            ' on each Delete. For each collected name, only the first sheet with exactly that name
            ' is deleted, and the search stops there.
            For j As Integer = 1 To CloneOnlyColl.Count
                For i As Integer = 1 To WB.Worksheets.Count
                    WS = WB.Worksheets.Item(i)
                    If CloneOnlyColl.Item(j) = WS.Name Then
                        WS.Delete()
                        Exit For
                    End If
                Next
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteTheOthersPermanently", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same selection and two-pass delete as the Excel.Workbook overload, for Old.Excel9.Interop
    ''' workbooks.
    ''' </summary>
    Public Function DeleteTheOthersPermanently(ByRef wb9 As Old.Excel9.Interop.Workbook, ByVal LstVw As ListView) As Boolean
        Try
            Dim GrpNodeID As Integer
            Dim foundRows() As DataRow
            Dim dtTable As DataTable
            dtTable = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")
            foundRows = dtTable.Select("NodeName = 'Available Sheets'")
            Dim DataRow As DataRow = foundRows(0)
            GrpNodeID = DataRow("NodeID")

            Dim CloneOnlyColl As New Collection
            Dim WS9 As Old.Excel9.Interop.Worksheet
            For i As Integer = 1 To wb9.Worksheets.Count
                WS9 = wb9.Worksheets.Item(i)
                If WS9.Name <> m_DefaultSheet1Name And WS9.Name <> "Table of Content" And WS9.Name <> "IndexTable" Then
                    Select Case gbProdType
                        Case ProductType.MP
                            If WS9.Name = "Client Overview" _
                                Or WS9.Name = "Options" _
                                Or WS9.Name = "Background" _
                                Or WS9.Name = "Financial Options" _
                                Or WS9.Name = "IndividualSheetCalc" Then
                                Dim FoundInTreeView As Boolean = False
                                For k As Integer = 1 To LstVw.Items.Count - 1 'the first item in listview is Start Up Screen'
                                    Dim lsvItem As ListViewItem = LstVw.Items.Item(k)
                                    Dim ninf As clsTreeView.TNodeInfo2 = lsvItem.Tag
                                    If ninf.NodeType.ToUpper = "WS" Then
                                        If lsvItem.Text = WS9.Name Then
                                            FoundInTreeView = True
                                            Exit For
                                        End If
                                    End If
                                Next
                                If FoundInTreeView = False Then
                                    CloneOnlyColl.Add(WS9.Name, Nothing, Nothing)
                                End If
                            End If
                        Case ProductType.CN, ProductType.EXITPLANNER
                            Dim FoundInTreeView As Boolean = False
                            For k As Integer = 1 To LstVw.Items.Count - 1 'the first item in listview is Start Up Screen'
                                Dim lsvItem As ListViewItem = LstVw.Items.Item(k)
                                Dim ninf As clsTreeView.TNodeInfo2 = lsvItem.Tag
                                If ninf.NodeType.ToUpper = "WS" Then
                                    If lsvItem.Text = WS9.Name Then
                                        FoundInTreeView = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If FoundInTreeView = False Then
                                CloneOnlyColl.Add(WS9.Name, Nothing, Nothing)
                            End If
                    End Select
                End If
            Next

            ' appear in Avail Sheet Node but has no nodeid associated with treeview node,  appear in treeview but no ws attached

            wb9.Application.DisplayAlerts = False
            ' Collection indexes run from 1, matching the one-based worksheet loop inside.
            For j As Integer = 1 To CloneOnlyColl.Count
                For i As Integer = 1 To wb9.Worksheets.Count
                    WS9 = wb9.Worksheets.Item(i)
                    If CloneOnlyColl.Item(j) = WS9.Name Then
                        WS9.Delete()
                        Exit For
                    End If
                Next
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteTheOthersPermanently", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the file at XlsFilePath in its own new WorkbookView, not the form's view, so the shown
    ''' workbook is not affected. It protects every sheet with the shared password and saves back to
    ''' the same file. If an exception occurs before Save, the file on disk is left unchanged.
    ''' </summary>
    Public Function ProtectAllWorkSheets(ByVal XlsFilePath As String) As Boolean
        Dim WorkbookView As New SpreadsheetGear.Windows.Forms.WorkbookView
        WorkbookView.GetLock()
        Try
            Dim WB As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook(XlsFilePath, System.Globalization.CultureInfo.CurrentCulture)
            WorkbookView.ActiveWorkbook = WB
            For i As Integer = 0 To WB.Worksheets.Count - 1
                WB.Worksheets(i).Protect("9957")
            Next
            WB.Save()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProtectAllWorkSheets", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            WorkbookView.ReleaseLock()
        End Try
    End Function

    ''' <summary>
    ''' The mirror of ProtectAllWorkSheets on a file. Only sheets whose ProtectContents is set are
    ''' unprotected, then the file is saved. Unprotect needs the same password that was used to
    ''' protect.
    ''' </summary>
    Public Function UnProtectAllWorkSheets(ByVal XlsFilePath As String) As Boolean
        Dim WorkbookView As New SpreadsheetGear.Windows.Forms.WorkbookView
        WorkbookView.GetLock()
        Try
            Dim WB As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook(XlsFilePath, System.Globalization.CultureInfo.CurrentCulture)
            WorkbookView.ActiveWorkbook = WB
            For i As Integer = 0 To WB.Worksheets.Count - 1
                If WB.Worksheets(i).ProtectContents Then
                    WB.Worksheets(i).Unprotect("9957")
                End If
            Next
            WB.Save()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UnProtectAllWorkSheets", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            WorkbookView.ReleaseLock()
        End Try
    End Function

    ''' <summary>
    ''' Protects every sheet of an in-memory SpreadsheetGear workbook. It neither saves nor takes a
    ''' view lock, so the caller must hold any lock its workbook set needs and save afterwards.
    ''' </summary>
    Public Function ProtectAllMSExcelWorkSheets(ByVal WB As SpreadsheetGear.IWorkbook) As Boolean
        Try
            For i As Integer = 0 To WB.Worksheets.Count - 1
                WB.Worksheets(i).Protect("9957")
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProtectAllMSExcelWorkSheets", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same in-memory protection for an Excel interop workbook, looping over its one-based
    ''' collection. Nothing is saved here.
    ''' </summary>
    Public Function ProtectAllMSExcelWorkSheets(ByVal WB As Excel.Workbook) As Boolean
        Try
            For i As Integer = 1 To WB.Worksheets.Count
                WB.Worksheets.Item(i).Protect("9957")
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProtectAllMSExcelWorkSheets", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same in-memory protection for an Old.Excel9.Interop workbook, also one-based and without
    ''' saving.
    ''' </summary>
    Public Function ProtectAllMSExcelWorkSheets(ByVal wb As Old.Excel9.Interop.Workbook) As Boolean
        Try
            For i As Integer = 1 To wb.Worksheets.Count
                wb.Worksheets.Item(i).Protect("9957")
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProtectAllMSExcelWorkSheets", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
End Class
