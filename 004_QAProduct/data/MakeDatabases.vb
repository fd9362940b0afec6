' Makes the databases QA.exe ships, each from a script of SQL statements (ending with ; at the
' end of a line) run through the Jet stand-in (stubs/Jet), so they are the SQLite files that
' stand-in reads. Called by QAProduct.vbproj's build:
'   MakeDatabases <folder> <product> <script> <database> [<script> <database> ...]
' Each database is made anew in the folder. A statement takes the product's sample workbook,
' made here with NPOI, where it says @Workbook.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.Util

Module MakeDatabases

    Sub Main(ByVal args As String())
        Dim workbook As Byte() = MakeSampleWorkbook()

        For index As Integer = 2 To args.Length - 2 Step 2
            MakeDatabase(args(index), Path.Combine(args(0), args(index + 1)), workbook)
        Next
    End Sub

    Private Sub MakeDatabase(ByVal scriptPath As String, ByVal databasePath As String, ByVal workbook As Byte())
        Dim script As String = Regex.Replace(File.ReadAllText(scriptPath), "^\s*--.*$", "", RegexOptions.Multiline)

        Directory.CreateDirectory(Path.GetDirectoryName(databasePath))
        File.WriteAllBytes(databasePath, New Byte() {})
        Using connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & databasePath)
            connection.Open()
            For Each statement As String In Regex.Split(script, ";\s*$", RegexOptions.Multiline)
                If statement.Trim() <> String.Empty Then
                    Dim command As New OleDbCommand(statement, connection)
                    command.Parameters.Add("@Workbook", OleDbType.LongVarBinary).Value = workbook
                    command.ExecuteNonQuery()
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' One sheet, Budget: two unlocked input cells and a profit formula, inside the print area
    ''' that export and import go by.
    ''' </summary>
    Private Function MakeSampleWorkbook() As Byte()
        Dim workbook As New HSSFWorkbook()
        Dim sheet As HSSFSheet = CType(workbook.CreateSheet("Budget"), HSSFSheet)
        Dim inputStyle As HSSFCellStyle = CType(workbook.CreateCellStyle(), HSSFCellStyle)

        inputStyle.IsLocked = False
        sheet.CreateRow(0).CreateCell(0).SetCellValue("Item")
        sheet.GetRow(0).CreateCell(1).SetCellValue("Amount")
        sheet.CreateRow(1).CreateCell(0).SetCellValue("Sales")
        sheet.GetRow(1).CreateCell(1).SetCellValue(120000)
        sheet.GetRow(1).GetCell(1).CellStyle = inputStyle
        sheet.CreateRow(2).CreateCell(0).SetCellValue("Costs")
        sheet.GetRow(2).CreateCell(1).SetCellValue(80000)
        sheet.GetRow(2).GetCell(1).CellStyle = inputStyle
        sheet.CreateRow(3).CreateCell(0).SetCellValue("Profit")
        sheet.GetRow(3).CreateCell(1).SetCellFormula("B2-B3")
        workbook.SetPrintArea(0, "$A$1:$B$4")

        Using stream As New MemoryStream()
            workbook.Write(stream)
            Return stream.ToArray()
        End Using
    End Function

End Module
