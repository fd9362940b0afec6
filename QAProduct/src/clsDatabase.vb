Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports System.Environment
Imports System.IO

''' <summary>
''' Wraps one Access database reached through the Jet OLE DB provider. Each method opens its own
''' connection and closes it in a Finally block, so no connection stays open between calls. Errors
''' are caught inside each method, usually shown in a message box, and turned into a default return
''' value instead of being thrown. The SpreadSheet methods share one layout: a single row with ID 1
''' whose second column holds the workbook bytes and whose third holds its file name.
''' WriteXLSToAccessAsBLOB builds that layout, IsSpreadSheetTableLatest checks it, and
''' ReadXLSFromAccessAsBLOB reads it back by column position.
''' </summary>
Public Class clsDatabase

    Private m_ConnectionString As String
    Private m_Connection As OleDbConnection
    Private m_Command As OleDbCommand
    Private m_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' Every read builds a new, unopened connection and overwrites m_Connection, so each caller
    ''' gets its own instance and must open, close and dispose it.
    ''' </summary>
    Public ReadOnly Property Connection() As OleDbConnection
        Get
            m_Connection = New OleDbConnection(m_ConnectionString)
            Return m_Connection
        End Get

    End Property

    ''' <summary>
    ''' This contructor represents Access Table. User have no
    ''' need to pass in connection to Access when using this
    ''' constructor except Access file path, User Name and Password.
    ''' </summary>
    ''' <param name="DBPath">Input, path to database</param>
    ''' <param name="Uid">Input, User name</param>
    ''' <param name="Pwd">Input, Password</param>
    ''' <remarks></remarks>
    Sub New(ByVal DBPath As String, ByVal Uid As String, ByVal Pwd As String)

        ' The path, user and password are joined into the string as given, so a value containing a
        ' semicolon would change how the string is parsed.
        m_ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBPath & ";User Id=" & Uid & ";Password=" & Pwd & ";"

    End Sub

#Region " Common ADO.NET Accessors "

    ''' <summary>
    ''' Returns one more than the largest value in ColumnID among rows not marked Deleted, so new
    ''' IDs can be chosen from in-memory edits before they are saved. For example, values 3, 7 and 5
    ''' give 8, and an empty table gives 1.
    ''' </summary>
    Public Function GetNextNodeIDFromDtTable(ByVal dtTable As DataTable, ByVal ColumnID As String) As Integer

        Dim LastNodeID As Integer
        ' Starts at 0, so if every value is zero or negative the result is 1.
        Dim NextNodeID As Integer
        Dim thisRow As DataRow

        For LastNodeID = 0 To dtTable.Rows.Count - 1

            thisRow = dtTable.Rows(LastNodeID)
            ' Deleted rows are skipped because reading their current values raises an exception.
            If thisRow.RowState <> DataRowState.Deleted Then

                ' With Option Strict Off this compares against the cell value through late
                ' binding, converting it at run time.
                If NextNodeID < thisRow.Item(ColumnID) Then
                    NextNodeID = CType(thisRow.Item(ColumnID), Integer)
                End If

            End If

        Next LastNodeID

        Return NextNodeID + 1


    End Function

    ''' <summary>
    ''' This function is used to retrieve next available node ID in DB
    ''' </summary>
    ''' <returns>Next available node ID</returns>
    Public Function GetNextNodeIDInTreeNodes() As Integer

        ' Declaration Block
        Dim cmd As OleDbCommand
        Dim cnn As OleDb.OleDbConnection = Nothing
        Dim drDataReader As OleDbDataReader = Nothing
        Dim NextNodeID As Integer

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cmd = New OleDbCommand
            cmd.Connection = cnn

            cnn.Open()

            cmd.CommandText = "SELECT MAX(NodeID) AS MaxNodeID FROM TreeNodes"
            drDataReader = cmd.ExecuteReader()
            drDataReader.Read()

            ' MAX over an empty table returns NULL, so the first node gets ID 1.
            If drDataReader.IsDBNull(0) Then
                NextNodeID = 1
            Else
                NextNodeID = CType(drDataReader.Item(0), Integer) + 1
            End If

            drDataReader.Close()
            cnn.Close()

            Return NextNodeID

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetNextNodeIDInTreeNodes", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            ' After a failure this returns whatever NextNodeID held, which is 0 if the error came
            ' before it was assigned.
            Return NextNodeID

        Finally
            If drDataReader IsNot Nothing AndAlso Not drDataReader.IsClosed Then drDataReader.Close()
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()
        End Try

    End Function

    ''' <summary>
    ''' This functino is used to execute query
    ''' </summary>
    ''' <returns>DataTable holding the query result</returns>
    Public Function ExecuteReader(ByVal SQL As String) As DataTable

        ' Declaration Block
        Dim cmd As OleDbCommand
        Dim cnn As OleDb.OleDbConnection = Nothing
        Dim drDataReader As OleDbDataReader = Nothing
        Dim dtTable As DataTable

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cmd = New OleDbCommand
            cmd.Connection = cnn

            cnn.Open()

            cmd.CommandText = SQL
            drDataReader = cmd.ExecuteReader()
            dtTable = New System.Data.DataTable
            ' Load consumes the reader to the end, so it reads every row before the connection
            ' closes.
            dtTable.Load(drDataReader)

            drDataReader.Close()
            cnn.Close()

            Return dtTable

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExecuteReader", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return Nothing

        Finally
            If drDataReader IsNot Nothing AndAlso Not drDataReader.IsClosed Then drDataReader.Close()
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()

            cmd = Nothing
            cnn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' This procedure is used to execute a SQL statement that returns no rows
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ExecuteNonQuery(ByVal SQL As String)

        ' Declaration Block
        Dim cmd As OleDbCommand
        Dim cnn As OleDb.OleDbConnection = Nothing

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cmd = New OleDbCommand
            cmd.Connection = cnn

            cnn.Open()

            cmd.CommandText = SQL
            cmd.ExecuteNonQuery()

            cnn.Close()

        Catch ex As Exception
            ' Inside the Catch block the VB Err object describes the same exception, which is why
            ' the message can use Err.Number and Err.Description.
            MessageBox.Show("Error Number: " & Err.Number & vbCrLf & "Error Description: " & Err.Description, "Error in ExecuteNonQuery", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()
        End Try


    End Sub

    ''' <summary>
    ''' This functino is used to write Excel files to access file as
    ''' Binary Large Object(BLOB)
    ''' </summary>
    ''' <param name="XlsFilePath">Path to Excel file</param>
    ''' <param name="XlsFileNameOnly">File name only of Excel file</param>
    ''' <returns>True if write succeed</returns>
    Public Function WriteXLSToAccessAsBLOB(ByVal XlsFilePath As String, ByVal XlsFileNameOnly As String) As Boolean

        ' Declaration Block
        Dim cmd As OleDbCommand
        Dim cnn As OleDbConnection
        Dim drDataReader As OleDbDataReader = Nothing
        Dim dtTable As DataTable
        Dim oleParm As OleDbParameter
        Dim fsXls As FileStream = Nothing
        Dim arrXls() As Byte
        Dim TotalRows As Integer

        cnn = Nothing

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cmd = New OleDbCommand
            cmd.Connection = cnn
            cnn.Open()

            ' Get no. of SpreadSheet
            cmd.CommandText = "SELECT COUNT(*) AS NoOfSpreadSheet FROM SpreadSheet"
            drDataReader = cmd.ExecuteReader()
            drDataReader.Read()
            TotalRows = CInt(drDataReader.Item("NoOfSpreadSheet"))
            drDataReader.Close()

            ' Check if SpreadSheet table has ExcelFileName column
            cmd.CommandText = "SELECT * FROM SpreadSheet"
            drDataReader = cmd.ExecuteReader()
            dtTable = New System.Data.DataTable
            dtTable.Load(drDataReader)
            drDataReader.Close()

            ' Fewer than three columns means the table lacks ExcelFileName. The column is added
            ' through this same connection.
            If dtTable.Columns.Count < 3 Then

                ' Add ExcelFileName field to SpreadSheet table
                cmd.CommandText = "ALTER TABLE SpreadSheet ADD ExcelFileName TEXT(100)"
                cmd.ExecuteNonQuery()

            End If

            ' The UPDATE below changes only an existing row, so an empty table first gets row ID
            ' 1.
            If TotalRows = 0 Then

                ' If there exists no spreadsheet, insert a record(ID)
                cmd.CommandText = "INSERT INTO SpreadSheet(ID) VALUES (1)"
                cmd.ExecuteNonQuery()

            End If

            ' Update value of Binary Large Object(BLOB) column in Access
            cmd.CommandText = "UPDATE SpreadSheet SET ExcelFile = ?, ExcelFileName = '" & Replace(XlsFileNameOnly, "'", "''") & "' WHERE ID = 1"
            fsXls = New FileStream(XlsFilePath, FileMode.Open, FileAccess.Read)
            ' ReDim takes an upper bound, so Length minus 1 gives exactly Length bytes.
            ReDim arrXls((fsXls.Length - 1))
            fsXls.Read(arrXls, 0, arrXls.Length)
            fsXls.Close()

            ' OleDb matches parameters by position, not by name, so this single parameter fills
            ' the single ? in the command text.
            oleParm = New OleDbParameter("@Xls", OleDbType.LongVarBinary, arrXls.Length, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), Nothing, DataRowVersion.Current, arrXls)
            cmd.Parameters.Add(oleParm)
            cmd.ExecuteNonQuery()
            cnn.Close()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in WriteXLSToAccessAsBLOB", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False

        Finally
            If fsXls IsNot Nothing Then fsXls.Close()
            If drDataReader IsNot Nothing AndAlso Not drDataReader.IsClosed Then drDataReader.Close()
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()
        End Try

    End Function

    ''' <summary>
    ''' This function is used to read Excel file from Access file
    ''' </summary>
    ''' <param name="XlsFilePath">Path to Excel file</param>
    ''' <param name="XlsFileName">File name of Excel file</param>
    ''' <returns>True if read succeed</returns>
    Public Function ReadXLSFromAccessAsBLOB(ByRef XlsFilePath As String, ByRef XlsFileName As String, Optional ByVal DesignatedPath As String = "") As Boolean

        ' Declaration Block
        Dim cmd As OleDbCommand
        Dim cnn As OleDbConnection = Nothing
        Dim drDataReader As OleDbDataReader = Nothing
        Dim fsXls As FileStream = Nothing
        Dim outByte As Byte()
        Dim xlsLength As Integer
        Dim startIndex As Long
        Dim FileNameOnly As String

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cmd = New OleDbCommand("SELECT * FROM SpreadSheet WHERE ID = 1", cnn)
            cnn.Open()

            drDataReader = cmd.ExecuteReader()
            If drDataReader.Read() = False Then

                ' No Spreadsheet exists
                Return False

            End If

            ' Column 1 holds the workbook bytes, read as a byte array through late binding. Its
            ' Length sets the buffer size, so the GetBytes call below copies the whole value in
            ' one call.
            xlsLength = CInt(drDataReader.Item(1).Length)
            ' Column 2 holds the stored file name. Its extension is used to name the temp file.
            XlsFileName = drDataReader.Item(2)
            ReDim outByte(xlsLength - 1)

            startIndex = 0
            startIndex = drDataReader.GetBytes(1, startIndex, outByte, 0, outByte.Length)

            drDataReader.Close()
            cnn.Close()

            If String.IsNullOrEmpty(DesignatedPath) Then

                ' Use a file in the temporary folder
                FileNameOnly = Guid.NewGuid.ToString
                XlsFilePath = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, FileNameOnly & System.IO.Path.GetExtension(XlsFileName))

            Else

                ' Used DesignatedPath
                XlsFilePath = DesignatedPath

            End If
            ' FileMode.Create overwrites any file already at the path, including a DesignatedPath
            ' supplied by the caller.
            fsXls = New IO.FileStream(XlsFilePath, System.IO.FileMode.Create, IO.FileAccess.Write)
            fsXls.Write(outByte, 0, outByte.Length)
            fsXls.Close()

            Return True

        Catch ex As Exception
            Return False

        Finally
            If fsXls IsNot Nothing Then fsXls.Close()
            If drDataReader IsNot Nothing AndAlso Not drDataReader.IsClosed Then drDataReader.Close()
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()
        End Try

    End Function

    ''' <summary>
    ''' This procedure is used to update quickstart guid in QuickStartGuide table
    ''' </summary>
    ''' <param name="UpdateStr">Text to be updated</param>
    Public Sub UpdateQuickStartGuideWithParameters(ByVal UpdateStr As String)

        ' Declaration Block
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim cnn As OleDb.OleDbConnection = Nothing

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cmd = cnn.CreateCommand
            cnn.Open()

            ' Declare and initialize DataAdapter object
            adp = New OleDbDataAdapter("SELECT * FROM QuickStartGuide", cnn)

            ' Declare and initialize DataTable object
            Dim dt As DataTable = New DataTable()

            ' Fill DataTable object
            adp.Fill(dt)

            ' Update the quick start guid with updateStr
            dt.Rows(0)("GuideText") = UpdateStr

            ' Create UPDATE statement
            cmd.CommandText = "UPDATE QuickStartGuide SET GuideText = @GuideText"

            ' Specify the parameters
            cmd.Parameters.Add("@GuideText", OleDb.OleDbType.Char).SourceColumn = "GuideText"

            ' Set the UpdateCommand
            adp.UpdateCommand = cmd

            ' Update the database
            adp.Update(dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateFieldWithParameters", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Finally
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()
        End Try

    End Sub

#End Region

#Region " Update "

    ''' <summary>
    ''' This function is used to check whether table exists in DB file
    ''' </summary>
    ''' <param name="TableName">Name of table</param>
    ''' <returns>True if exists</returns>
    ''' <remarks></remarks>
    Public Function CheckIfTableExists(ByVal TableName As String) As Boolean

        ' Declaration block
        Dim cnn As OleDbConnection = Nothing
        Dim dtSchema As DataTable

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cnn.Open()

            ' Get schema of table name passed in
            dtSchema = cnn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, TableName, "TABLE"})

            If dtSchema.Rows.Count > 0 Then

                ' Table Name exists
                CheckIfTableExists = True

            Else

                ' Table Name not exists
                CheckIfTableExists = False

            End If

            cnn.Close()

            Return CheckIfTableExists

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CheckIfTableExists", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False

        Finally
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then cnn.Close()
        End Try

    End Function

    ''' <summary>
    ''' This function is used to check whether SpreadSheet table exists.
    ''' If exists, check whether it is the latest version
    ''' </summary>
    ''' <returns>True if it is the latest version</returns>
    ''' <remarks></remarks>
    Public Function IsSpreadSheetTableLatest() As Boolean

        ' Declaration Block
        Dim dtTable As DataTable

        ' Read the SpreadSheet table
        dtTable = ExecuteReader("SELECT * FROM SpreadSheet")

        ' ExecuteReader returns Nothing after an error. In that case there is no table to
        ' check, so the layout is not treated as the latest.
        If dtTable Is Nothing OrElse dtTable.Columns.Count < 3 Then

            ' Table layout not the latest
            Return False

        ElseIf dtTable.Rows.Count = 0 Then

            ' No record
            Return False

        End If

        Return True
    End Function

    ''' <summary>
    ''' This function is used to check whether field exists in table
    ''' </summary>
    ''' <param name="tblName">Table name</param>
    ''' <param name="fldName">Field namme</param>
    ''' <returns>True if exists</returns>
    ''' <remarks></remarks>
    Public Function DoesFieldExist(ByVal tblName As String, ByVal fldName As String) As Boolean

        ' Declaration Block
        Dim cnn As OleDbConnection = Nothing
        Dim dataAdapter As OleDb.OleDbDataAdapter
        Dim dt As DataTable

        Try
            cnn = New OleDbConnection(m_ConnectionString)
            cnn.Open()
            dt = New DataTable
            Dim strSQL As String
            ' The table name is placed directly in the SQL, so it must be a valid name exactly as
            ' it appears in the database.
            strSQL = "Select TOP 1 * from " & tblName
            dataAdapter = New OleDb.OleDbDataAdapter(strSQL, cnn)
            dataAdapter.Fill(dt)

            Dim colIndex As Integer
            colIndex = dt.Columns.IndexOf(fldName)
            If colIndex = -1 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DoesFieldExist", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If cnn IsNot Nothing AndAlso cnn.State <> ConnectionState.Closed Then
                cnn.Close()
                cnn.Dispose()
            End If
            cnn = Nothing
            dataAdapter = Nothing
            dt = Nothing
        End Try
    End Function

#End Region

End Class
