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
        Dim workbook As Byte() = If(args(1) = "MP", MakeMPWorkbook(), MakeSampleWorkbook())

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

    ''' <summary>
    ''' MP's workbook: the sheets and cells the Preliminary Setup Wizard reads and writes (named
    ''' cells Company, CompanyShort and Prodct1Revenue..4 among them), and the product and benefit
    ''' rows that Write the Plan shows as many of as Product Overview's D3 and D5 say. The other
    ''' sheets take the names from Product Overview by formula; input cells are unlocked.
    ''' </summary>
    Private Function MakeMPWorkbook() As Byte()
        Dim workbook As New HSSFWorkbook()
        Dim inputStyle As HSSFCellStyle = CType(workbook.CreateCellStyle(), HSSFCellStyle)
        inputStyle.IsLocked = False
        Dim cell = Function(sheetName As String, address As String) As NPOI.SS.UserModel.ICell
                       Dim sheet = workbook.GetSheet(sheetName)
                       If sheet Is Nothing Then
                           sheet = workbook.CreateSheet(sheetName)
                           sheet.SetColumnWidth(1, 24 * 256)
                       End If
                       Dim ref As New CellReference(address)
                       Dim row = If(sheet.GetRow(ref.Row), sheet.CreateRow(ref.Row))
                       Return If(row.GetCell(ref.Col), row.CreateCell(ref.Col))
                   End Function
        ' A label (if any) in column B of the row, the value in the given cell (unlocked), which may be named.
        Dim input = Sub(sheetName As String, address As String, label As String, value As Object, name As String)
                        If label <> "" Then cell(sheetName, "B" & New CellReference(address).Row + 1).SetCellValue(label)
                        Dim c = cell(sheetName, address)
                        If TypeOf value Is String Then c.SetCellValue(CStr(value)) Else c.SetCellValue(CDbl(value))
                        c.CellStyle = inputStyle
                        If name IsNot Nothing Then
                            Dim n = workbook.CreateName()
                            n.NameName = name
                            n.RefersToFormula = "'" & sheetName & "'!$" & address.Substring(0, 1) & "$" & address.Substring(1)
                        End If
                    End Sub
        ' Rows first..first+count-1 of column B take Product Overview's rows from source on.
        Dim names = Sub(sheetName As String, first As Integer, count As Integer, source As Integer)
                        For i As Integer = 0 To count - 1
                            cell(sheetName, "B" & first + i).SetCellFormula("'Product Overview'!B" & source + i)
                        Next
                    End Sub

        input("Client Overview", "C3", "Business name", "My Business Pty Ltd", "Company")
        input("Client Overview", "C4", "Short name", "My Business", "CompanyShort")
        input("Financial Options", "D6", "Starting year", 2024, Nothing)
        input("Financial Options", "D8", "Starting month", 7, Nothing)
        input("Product Overview", "D3", "Number of products", 4, Nothing)
        input("Product Overview", "D5", "Number of benefits", 2, Nothing)
        cell("Product Overview", "B9").SetCellValue("Products and their revenue")
        cell("Product Overview", "B36").SetCellValue("Benefits")
        For i As Integer = 1 To 18
            input("Product Overview", "B" & 9 + i, "", If(i <= 4, "Product " & i, ""), Nothing)
            If i <= 4 Then input("Product Overview", "C" & 9 + i, "", 10000 * (5 - i), "Prodct1Revenue" & If(i = 1, "", CStr(i)))
        Next
        For i As Integer = 1 To 4
            input("Product Overview", "B" & 36 + i, "", "Benefit " & i, Nothing)
        Next
        input("Competitor Positioning", "C9", "Best-selling product", "Product 1", Nothing)
        For i As Integer = 1 To 4
            input("Competitor Positioning", "C" & 9 + i, "Competitor " & i, "", Nothing)
        Next
        input("Historical Financials", "D9", "Financial year", 2022, Nothing)
        input("Historical Financials", "D12", "Revenue", 100000, Nothing)
        input("Historical Financials", "D15", "Gross profit", 40000, Nothing)
        input("Historical Financials", "D24", "Net profit", 10000, Nothing)
        names("Long Forecast", 7, 18, 10) : names("Long Forecast", 33, 4, 37)
        names("Revenue", 10, 18, 10) : names("Revenue", 31, 4, 37)
        names("Statement", 10, 18, 10) : names("Statement", 41, 18, 10)
        names("Statement", 31, 4, 37) : names("Statement", 62, 4, 37)
        names("LTForecasts", 9, 18, 10) : names("LTForecasts", 77, 18, 10)
        names("LTForecasts", 30, 4, 37) : names("LTForecasts", 98, 4, 37)

        Using stream As New MemoryStream()
            workbook.Write(stream)
            Return stream.ToArray()
        End Using
    End Function

End Module
