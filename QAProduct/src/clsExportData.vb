Option Explicit On
Imports System.Data.OleDb
Imports System.Threading

Public Class clsExportData

    ''' <summary>
    ''' Form that supplies the export list view, the main form, and its workbook, database and
    ''' text-editor helpers. Every export method reads all of its state through this field, so it
    ''' must be assigned through ExportSheetsForm before any export method is called.
    ''' </summary>
    Private m_ExportSheetsForm As frmExportSheets
    Public WriteOnly Property ExportSheetsForm() As frmExportSheets
        Set(ByVal obj As frmExportSheets)
            ' The setter only stores the reference; nothing is checked or copied.
            m_ExportSheetsForm = obj
        End Set
    End Property

    ''' <summary>
    ''' Builds the export with SpreadsheetGear, with no Excel or Word automation. It works on a
    ''' temporary copy of the project workbook and keeps only the listed sheets. It fills a
    ''' hyperlinked table of contents and a hidden index, and turns each RTF item into a copy of a
    ''' template sheet whose two shapes get the question and answer text. It then protects the
    ''' sheets and saves to DestFilePath. It returns True on success; any exception shows a message
    ''' box and returns False.
    ''' </summary>
    Public Function ExportNoExcel(ByVal DestFilePath As String) As Boolean
        Dim frmProgress As frmWaitSplash
        Dim xlSheet1 As SpreadsheetGear.IWorksheet
        Dim xlSheet As SpreadsheetGear.IWorksheet
        Dim xlTocSheet As SpreadsheetGear.IWorksheet
        Dim xlIndexTable As SpreadsheetGear.IWorksheet
        Dim ActiveWS As SpreadsheetGear.IWorksheet
        Dim ListViewItemNo As Integer
        Dim NodeInfo As clsTreeView.TNodeInfo2
        Dim ErrStr As String
        Dim NewSheetName As String
        Dim StatusStr As String


        Dim StuffToCut() As String
        Dim FirstItem As Integer
        Dim LastItem As Integer
        Dim OutValue As String


        Dim NodeName As String
        Dim sqlstr As String
        Dim ResultTable As DataTable
        Dim row As DataRow

        Dim NodeID As Integer
        Dim AvailableSheets As DataRow()

        Dim bGoToTrashMode As Boolean

        Dim xlCountIndex As Integer
        Dim xlTocCountIndex As Integer
        Dim xlWorkBook As SpreadsheetGear.IWorkbook = Nothing
        Dim xlDefaultSheet As SpreadsheetGear.IWorksheet = Nothing
        Dim xlTocSheet1 As SpreadsheetGear.IWorksheet = Nothing
        Dim xlRange As SpreadsheetGear.IRange
        Dim TmpLvi As ListViewItem
        Dim RtfFilesCollection As Collection

        'Collecting names of Excel Sheets
        Dim xlSheetNames As Collection
        Dim xlResultsDoesExist As Boolean
        Dim ResultObj As Object
        Dim xlIndex As Integer
        Dim xlTocIndex As Integer

        Dim i As Integer

        Dim strSheetName As String

        xlSheet = Nothing
        xlSheet1 = Nothing
        xlTocSheet1 = Nothing

        Dim counter As Integer
        Dim bCollectionCount As Integer
        Dim ourCollection As Collection
        Dim ws As SpreadsheetGear.IWorksheet = Nothing
        Dim looper As Integer
        Dim InfoSheetPresent As Boolean
        Dim d As Integer
        Dim myShape As SpreadsheetGear.Shapes.IShape
        Dim myShape1 As SpreadsheetGear.Shapes.IShape
        Dim j As Integer
        Dim TmpExpSpreadSheetName As String
        ' Item 0 of the list view is the status row for the preparation stage (copy, cleanup, TOC
        ' setup). The item loop below starts at 1, so items 1 onward are the sheets to export, in
        ' the order they will appear.
        Try
            TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(0)
            TmpLvi.Selected = True
            TmpLvi.EnsureVisible()

            'We show the curren status
            TmpLvi.SubItems(1).Text = "In progress"
            m_ExportSheetsForm.ExportItemListView.Refresh()

            'We need to copy the excel file from the file system as a temp file 
            Dim TmpExpSpreadSheetGUID As System.Guid
            ' A fresh GUID names the temporary copy so each run gets its own file. The Finally
            ' block rebuilds the same path from this name to delete it.
            TmpExpSpreadSheetGUID = System.Guid.NewGuid()
            TmpExpSpreadSheetName = TmpExpSpreadSheetGUID.ToString()
            ' Overwrite is True, so an existing temp file with this name is replaced. All later
            ' edits go to the copy; the source workbook is only read here.
            System.IO.File.Copy(m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls", True)

            'We need to unprotect everything in the copied excel file
            If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.UnProtectAllWorkSheets(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls") = False Then
                Throw New Exception
            End If

            'We create the workbook
            xlWorkBook = SpreadsheetGear.Factory.GetWorkbook(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls")

            ' The returned sheet is the template copied once per RTF item. The RTF branch below
            ' reads Shapes(0) and Shapes(1) on each copy, so the template must carry at least two
            ' shapes, question first. At the end it is made very hidden rather than deleted.
            xlDefaultSheet = m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.CreateDefaultSheet1NoExcel(xlWorkBook)
            If xlDefaultSheet Is Nothing Then
                Throw New Exception
            End If
            ' AddBefore the sheet at index 0 makes the TOC the first tab. Its name is one of the
            ' three names that the keep and hide filters below always skip.
            xlTocSheet1 = xlWorkBook.Worksheets.AddBefore(xlWorkBook.Worksheets(0))
            xlTocSheet1.Name = "Table of Content"
            xlTocSheet1.WindowInfo.DisplayGridlines = False
            xlTocSheet1.WindowInfo.DisplayHeadings = False

            ' Worksheets.Add adds the index sheet. It gets one row per exported item and is made
            ' very hidden after the item loop.
            xlIndexTable = xlWorkBook.Worksheets.Add
            xlIndexTable.Name = "IndexTable"
            xlIndexTable.Cells.NumberFormat = "General"
            ' Columns 1 and 3 of the index hold the sheet name and the list text, so both get
            ' width 35. Setting ColumnWidth through one cell applies to its whole column.
            xlRange = xlIndexTable.Cells(1, 1)
            xlRange.ColumnWidth = 35
            xlRange = xlIndexTable.Cells(1, 3)
            xlRange.ColumnWidth = 35

            'We keep the WordLayout WS don't touch it.
            StatusStr = "WordLayout"

            'We collect the height Levels
            ResultTable = m_ExportSheetsForm.pMainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")
            ' Select returns an empty array when no row has this name. AvailableSheets(0) then
            ' throws and the export ends through the Catch block.
            AvailableSheets = ResultTable.Select("NodeName = 'Available Sheets'")
            row = AvailableSheets(0)
            NodeID = row("NodeID")

            'Here we gather the tmp collection which contains the name of the worksheets removed from view.
            ourCollection = New Collection
            ' First pass: only names are gathered, because deleting inside this loop would shift
            ' the indexes being walked. WordLayout, the TOC and the index are always kept, as is
            ' any sheet matching the text of a WS-type list item. For the MP product type, five
            ' fixed sheet names are kept as well; CN and EXITPLANNER have no such exceptions. Any
            ' other product type collects nothing, so no sheet is deleted.
            For bCollectionCount = 0 To xlWorkBook.Worksheets.Count - 1
                ActiveWS = xlWorkBook.Worksheets(bCollectionCount)
                If ActiveWS.Name <> StatusStr And ActiveWS.Name <> "Table of Content" And ActiveWS.Name <> "IndexTable" Then
                    Select Case gbProdType
                        Case ProductType.MP
                            If ActiveWS.Name <> "Client Overview" And ActiveWS.Name <> "Options" And ActiveWS.Name <> "Background" And ActiveWS.Name <> "Financial Options" And ActiveWS.Name <> "IndividualSheetCalc" Then
                                InfoSheetPresent = False
                                'Info sheets
                                For looper = 1 To m_ExportSheetsForm.ExportItemListView.Items.Count - 1
                                    TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(looper)
                                    NodeInfo = CType(TmpLvi.Tag, clsTreeView.TNodeInfo2)
                                    If NodeInfo.NodeType.ToUpper() = "WS" Then
                                        If TmpLvi.Text = ActiveWS.Name Then
                                            InfoSheetPresent = True
                                            Exit For
                                        End If
                                    End If
                                Next

                                If Not InfoSheetPresent Then
                                    ourCollection.Add(ActiveWS.Name)
                                End If
                            End If
                        Case ProductType.CN, ProductType.EXITPLANNER
                            InfoSheetPresent = False
                            'Info sheets
                            For looper = 1 To m_ExportSheetsForm.ExportItemListView.Items.Count - 1
                                TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(looper)
                                NodeInfo = CType(TmpLvi.Tag, clsTreeView.TNodeInfo2)
                                If NodeInfo.NodeType.ToUpper() = "WS" Then
                                    If TmpLvi.Text = ActiveWS.Name Then
                                        InfoSheetPresent = True
                                        Exit For
                                    End If
                                End If
                            Next

                            If Not InfoSheetPresent Then
                                ourCollection.Add(ActiveWS.Name)
                            End If
                    End Select
                End If
            Next

            'We remove permanently the worksheets missing from the list.
            For counter = 1 To ourCollection.Count
                For bCollectionCount = 0 To xlWorkBook.Worksheets.Count - 1
                    ActiveWS = xlWorkBook.Worksheets(bCollectionCount)

                    If ourCollection(counter) = ActiveWS.Name Then
                        ActiveWS.Delete()
                        Exit For
                    End If
                Next
            Next

            ' Every remaining sheet except WordLayout, the TOC and the index becomes very hidden,
            ' so it is not offered by Excel's Unhide dialog. The item loop later makes visible
            ' only the WS sheets it exports. When this loop ends, ActiveWS still refers to the
            ' last sheet in the collection, and the item loop uses it as the first anchor for
            ' moves and copies.
            For bCollectionCount = 0 To xlWorkBook.Worksheets.Count - 1
                ActiveWS = xlWorkBook.Worksheets(bCollectionCount)
                If ActiveWS.Name <> StatusStr And ActiveWS.Name <> "Table of Content" And ActiveWS.Name <> "IndexTable" Then
                    ActiveWS.Visible = SpreadsheetGear.SheetVisibility.VeryHidden
                End If
            Next

            'We fill the Toc sheet
            xlTocCountIndex = 1
            ' TOC layout: the title goes in B1, and the counter then jumps to 3, leaving row 2
            ' blank. Group headings go in column B and item links in column C. Example: items in
            ' groups A, A, B put A in B3, links in C4 and C5, B in B6 and a link in C7, leaving
            ' the counter at 8.
            xlRange = xlTocSheet1.Cells(xlTocCountIndex, 2)
            xlRange.Value = "Table of Content"
            xlTocCountIndex += 2
            xlRange.ColumnWidth = 35

            ' Column C holds the link labels and gets the same width as the heading column B.
            xlRange = xlTocSheet1.Cells(1, 3)
            xlRange.ColumnWidth = 35

            'We set the Wording Tool as Completed
            m_ExportSheetsForm.ExportItemListView.Items(0).SubItems(1).Text = "Completed"
            m_ExportSheetsForm.ExportItemListView.Refresh()

            ' RtfFilesCollection records the renamed RTF sheets so they can be found again after
            ' ProtectAllMSExcelWorkSheets. strSheetName holds the last group heading written to
            ' the TOC.
            RtfFilesCollection = New Collection
            strSheetName = ""
            'Here we iterate through all the Worksheets
            For ListViewItemNo = 1 To m_ExportSheetsForm.ExportItemListView.Items.Count - 1
                'Here we set to inprogress the current WS in the listview
                TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(ListViewItemNo)
                ' Selecting the row, scrolling it into view and refreshing show which item is
                ' being processed while the loop keeps the UI thread busy.
                TmpLvi.Selected = True
                TmpLvi.EnsureVisible()
                TmpLvi.SubItems(1).Text = "In progress"
                m_ExportSheetsForm.ExportItemListView.Refresh()

                'We retrieve the NodeInfo object with the ID etc.
                NodeInfo = CType(TmpLvi.Tag, clsTreeView.TNodeInfo2)
                ' Tag must hold a clsTreeView.TNodeInfo2, or CType throws. ErrStr keeps the list
                ' text for the TOC label and index column 3. NewSheetName is the name used for the
                ' sheet, the link target and index column 1.
                NodeName = NodeInfo.GroupName
                NewSheetName = TmpLvi.Text
                ErrStr = NewSheetName
                ' A heading row is written only when GroupName differs from the previous item's.
                ' Items of one group that are not next to each other in the list therefore get the
                ' same heading twice.
                If strSheetName <> NodeName Then 'New Group
                    strSheetName = NodeName
                    xlRange = xlTocSheet1.Cells(xlTocCountIndex, 2)
                    xlRange.Value = NodeName
                    xlTocCountIndex = xlTocCountIndex + 1
                End If

                If NodeInfo.NodeType.ToUpper() = "RTF" Then 'For all Rtf 
                    ' GetTheRightWSName is given the workbook and the name before the RTF sheet is
                    ' created. A False result aborts the whole export through the Catch block.
                    If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.GetTheRightWSName(xlWorkBook, NewSheetName) = False Then
                        Throw New Exception
                    End If
                End If

                'We copy the name into the Toc
                xlRange = xlTocSheet1.Cells(xlTocCountIndex, 3)
                xlRange.Value = ErrStr
                ' The target sheet name is wrapped in single quotes so that names with spaces
                ' still form a valid reference, for example 'My Sheet'!A1. The cell shows the list
                ' text.
                xlTocSheet1.Hyperlinks.Add(xlRange, "", "'" & NewSheetName & "'!A1", "", ErrStr)

                xlTocCountIndex = xlTocCountIndex + 1

                If NodeInfo.NodeType.ToUpper() = "WS" Then 'For all other worksheets
                    ' Worksheets(NewSheetName) needs a surviving sheet with exactly this name. The
                    ' cleanup passes kept it because a WS item with the same text exists.
                    xlSheet = xlWorkBook.Worksheets(NewSheetName)
                    'THis is the key line Visible
                    xlSheet.Visible = SpreadsheetGear.SheetVisibility.Visible

                    ' Cells BA1 to BA3 carry hide instructions stored in the sheet. Each is read
                    ' as text, cleared so the instruction does not remain in the export, split on
                    ' ':' and applied. BA1 holds a column span: "C:E" gives two parts, and columns
                    ' C through E are hidden. One part or three parts hide nothing.
                    xlRange = xlSheet.Range("BA1")
                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Column to hide
                            xlRange = xlSheet.Range(OutValue)
                            xlRange.EntireColumn.Hidden = True
                        End If
                    End If

                    ' BA2 holds either a column span, handled as in BA1, or a single value. A
                    ' single value such as "40" becomes the reference "40:R200", and the entire
                    ' rows of that range are hidden.
                    xlRange = xlSheet.Range("BA2")

                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Column to hide
                            xlRange = xlSheet.Range(OutValue)
                            xlRange.EntireColumn.Hidden = True
                        ElseIf StuffToCut.GetLength(0) = 1 Then
                            'Row to hide
                            OutValue = StuffToCut.GetValue(0) & ":R200" 'to the last row
                            xlRange = xlSheet.Range(OutValue)
                            xlRange.EntireRow.Hidden = True
                        End If
                    End If

                    ' BA3 holds a row span such as "12:15". Two parts hide the entire rows of that
                    ' reference; any other form is ignored.
                    xlRange = xlSheet.Range("BA3")
                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Row to hide
                            xlRange = xlSheet.Range(OutValue)
                            xlRange.EntireRow.Hidden = True
                        End If
                    End If

                    ' SpreadsheetGear's Shapes collection is indexed from 0, unlike the 1-based
                    ' loops in the interop methods. Every shape on an exported WS sheet is hidden.
                    For j = 0 To xlSheet.Shapes.Count - 1
                        'Here we hide all the shapes
                        myShape = xlSheet.Shapes(j)
                        myShape.Visible = False
                    Next

                    ' Each exported sheet is moved after the current anchor so sheets follow list
                    ' order. The anchor is then read back from ActiveSheet, so placement depends
                    ' on which sheet the workbook reports as active after the move.
                    If Not (ActiveWS Is Nothing) Then
                        xlSheet.MoveAfter(ActiveWS)
                    End If
                    ActiveWS = xlWorkBook.ActiveSheet
                ElseIf NodeInfo.NodeType.ToUpper() = "RTF" Then 'For all Rtf 
                    ' The template copy goes after the current anchor, or before the index sheet
                    ' when no anchor exists. The copy is then taken from ActiveSheet and renamed,
                    ' so the name must not clash with another sheet.
                    If ActiveWS IsNot Nothing Then
                        xlDefaultSheet.CopyAfter(ActiveWS)
                    Else
                        xlDefaultSheet.CopyBefore(xlIndexTable)
                    End If

                    ActiveWS = xlWorkBook.ActiveSheet
                    ActiveWS.Name = NewSheetName
                    RtfFilesCollection.Add(NewSheetName)

                    ' Gridlines and headings are switched off through the new sheet's own
                    ' WindowInfo, so other sheets keep their settings.
                    ActiveWS.WindowInfo.DisplayGridlines = False
                    ActiveWS.WindowInfo.DisplayHeadings = False

                    xlRange = ActiveWS.Cells(1, 1)

                    ' The UserText row for this node must exist. Rows(0) on an empty result
                    ' throws, which ends the export through Catch.
                    sqlstr = "SELECT * FROM UserText WHERE NodeID = " & NodeInfo.NodeID
                    ResultTable = m_ExportSheetsForm.pMainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlstr)
                    row = ResultTable.Rows(0)

                    ' TempTern on the main form is used as a scratch buffer. Its Data is cleared
                    ' before and after each use so text from one item or field never carries into
                    ' the next.
                    m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                    Dim wordcount As Integer = 0
                    If Not IsDBNull(row("Question")) Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = CStr(row("Question"))
                        ' TerGetWordCount decides whether the stored question has content. A null
                        ' column and a text with zero words both fall through to the placeholder
                        ' below.
                        wordcount = m_ExportSheetsForm.pMainForm.TempTern.TerGetWordCount(1)
                    End If

                    ' On this path only, the buffer is emptied and the placeholder is inserted at
                    ' 11 point, followed by the four TerCommand(763) calls. Real question text
                    ' skips all of this.
                    If wordcount = 0 Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerCursorPos(0, 0, True) '  go to end of text
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerPointSize(11, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerInsertText("(Question is missing.)", -1, -1, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                    End If
                    ' The first shape's text is read from the clipboard right after
                    ' TerCommand(625) and TerCommand(629). These calls and the clipboard read must
                    ' stay together and in this order; anything else writing to the clipboard in
                    ' between would end up in the shape.
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(625)
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(629)

                    ' The template's first shape receives the question. AutoSize lets its height
                    ' follow the text, and the answer shape's position is computed from that
                    ' height.
                    myShape1 = ActiveWS.Shapes(0)
                    myShape1.TextFrame.AutoSize = True
                    myShape1.TextFrame.HorizontalAlignment = SpreadsheetGear.HAlign.Left
                    myShape1.TextFrame.Characters.Text = My.Computer.Clipboard.GetText
                    myShape1.Select(False)

                    ' Clearing the clipboard means the answer shape cannot receive the question
                    ' text again if the answer steps leave the clipboard untouched.
                    My.Computer.Clipboard.Clear()

                    m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                    wordcount = 0
                    ' The answer goes through the same buffer, placeholder and clipboard sequence
                    ' as the question. Its fallback text differs.
                    If Not IsDBNull(row("Answer")) Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = CStr(row("Answer"))
                        wordcount = m_ExportSheetsForm.pMainForm.TempTern.TerGetWordCount(1)
                    End If

                    If wordcount = 0 Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerCursorPos(0, 0, True) '  go to end of text
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerPointSize(11, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerInsertText("(Please, write your answer.)", -1, -1, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                    End If
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(625)
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(629)

                    ' The template's second shape receives the answer text.
                    myShape = ActiveWS.Shapes(1)
                    myShape.TextFrame.AutoSize = True
                    myShape.TextFrame.HorizontalAlignment = SpreadsheetGear.HAlign.Left
                    ' Below, the answer shape is placed 10 points under the question shape, whose
                    ' top is taken as 40. With a question height of 120, the answer top is 40 +
                    ' 120 + 10 = 170. Both shapes are then set to a width of 500.
                    myShape.TextFrame.Characters.Text = My.Computer.Clipboard.GetText

                    'We move the second shape
                    myShape.Top = 40 + myShape1.Height + 10
                    'We resize the shape
                    myShape1.Width = 500
                    myShape.Width = 500

                    ' Clipboard and buffer are cleared so the next RTF item starts empty.
                    My.Computer.Clipboard.Clear()
                    m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                End If

                ' xlTocIndex is never set before the loop, so it starts at 0 and the first item's
                ' index row is 1. It advances once per item whatever the type, so index row n
                ' matches list item n.
                xlTocIndex = xlTocIndex + 1

                'Here we start filling the index table
                xlRange = xlIndexTable.Cells(xlTocIndex, 1)
                ' Index columns: 1 holds the sheet name, 2 the NodeID, 3 the list text (only when
                ' it differs from the sheet name), and 4 the NodeType exactly as stored, not
                ' upper-cased.
                xlRange.Value = NewSheetName
                xlRange = xlIndexTable.Cells(xlTocIndex, 2)
                xlRange.Value = NodeInfo.NodeID

                'If we're under the RTF node the ErrStr and NewSheetName are different
                If ErrStr <> NewSheetName Then
                    xlRange = xlIndexTable.Cells(xlTocIndex, 3)
                    xlRange.Value = ErrStr
                End If

                xlRange = xlIndexTable.Cells(xlTocIndex, 4)
                xlRange.Value = NodeInfo.NodeType

                ' Items whose NodeType is neither WS nor RTF still get a TOC link and an index
                ' row, but no sheet work.
                TmpLvi.SubItems(1).Text = "Completed"

                m_ExportSheetsForm.ExportItemListView.Refresh()
            Next ListViewItemNo

            ' The index and the template are hidden last. Both remain in the saved workbook as
            ' very hidden sheets.
            xlIndexTable.Visible = SpreadsheetGear.SheetVisibility.VeryHidden
            xlDefaultSheet.Visible = SpreadsheetGear.SheetVisibility.VeryHidden

            ' The note goes five rows below the next free TOC row. If the last link sits in row 7,
            ' the counter is 8 and the note is written to A13.
            xlRange = xlTocSheet1.Cells(xlTocCountIndex + 5, 1)
            xlRange.Value = "Copyright BRADANOR Business Systems All rights reserved worldwide"
            xlRange.Font.Name = "Arial"
            xlRange.Font.Size = 9
            xlRange.Font.Italic = True

            ' Selecting the TOC makes it the sheet shown when the file is opened. The tab bar is
            ' switched on so the exported sheets can also be reached directly.
            xlTocSheet1.Select()

            xlWorkBook.WindowInfo.DisplayWorkbookTabs = True

            ' Any existing file at the destination is removed before SaveAs writes the new one.
            If System.IO.File.Exists(DestFilePath) Then
                Kill(DestFilePath)
            End If

            ' Every sheet is protected first. Then each sheet listed in RtfFilesCollection is
            ' looked up by name (0-based, first match) and unprotected with the fixed password. In
            ' the saved file the question and answer sheets are therefore the unprotected ones.
            m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.ProtectAllMSExcelWorkSheets(xlWorkBook)

            'Here we unprotect the collection
            For bCollectionCount = 1 To RtfFilesCollection.Count
                For d = 0 To xlWorkBook.Worksheets.Count - 1
                    ActiveWS = xlWorkBook.Worksheets(d)
                    If RtfFilesCollection(bCollectionCount) = ActiveWS.Name Then
                        ActiveWS.Unprotect("9957")

                        Exit For
                    End If
                Next
            Next bCollectionCount

            ' FileFormat.Excel8 writes the binary .xls format, matching the extension of the
            ' temporary copy.
            xlWorkBook.SaveAs(DestFilePath, SpreadsheetGear.FileFormat.Excel8)

            Return True
        Catch ex As Exception
            ' Every failure, including the bare exceptions thrown after helper calls return False,
            ' ends here with a message and a False result.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in Export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        Finally
            'We need to delete the copy we just did
            If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls") Then
                ' The temporary copy is deleted whether the export succeeded or failed.
                Kill(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls")
            End If
            ' On both success and failure, cleanup waits three seconds and then calls
            ' KillWordAndExcelProcess on the form.
            System.Threading.Thread.Sleep(3000)
            m_ExportSheetsForm.KillWordAndExcelProcess()
        End Try
    End Function

    ''' <summary>
    ''' Same pipeline as ExportNoExcel, but driven through Excel automation. The temporary copy is
    ''' opened in a new Excel instance, and the TOC, index, sheet deletion and hiding come from
    ''' WorkSheetInst helpers. Each RTF item's question and answer are pasted into the two embedded
    ''' Word objects of a template copy. Interop collections here are indexed from 1. Returns True
    ''' after SaveAs, or False after showing any error.
    ''' </summary>
    Public Function Export(ByVal DestFilePath As String) As Boolean
        Dim frmProgress As frmWaitSplash
        Dim xlSheet1 As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlOleObj As Microsoft.Office.Interop.Excel.OLEObject
        Dim xlOleObj2 As Microsoft.Office.Interop.Excel.OLEObject
        Dim wdApp As Microsoft.Office.Interop.Word.Application
        Dim wdDoc As Microsoft.Office.Interop.Word.Document
        Dim wdTextFrameObj As Microsoft.Office.Interop.Word.Selection
        Dim xlNewSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlTocSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlIndexTable As Microsoft.Office.Interop.Excel.Worksheet
        Dim ActiveWS As Microsoft.Office.Interop.Excel.Worksheet
        Dim ListViewItemNo As Integer
        Dim NodeInfo As clsTreeView.TNodeInfo2
        Dim ErrStr As String
        Dim NewSheetName As String
        Dim StatusStr As String


        Dim StuffToCut() As String
        Dim FirstItem As Integer
        Dim LastItem As Integer
        Dim OutValue As String


        Dim NodeName As String
        Dim sqlstr As String
        Dim ResultTable As DataTable
        Dim row As DataRow

        Dim NodeID As Integer
        Dim AvailableSheets As DataRow()

        Dim bGoToTrashMode As Boolean

        Dim xlCountIndex As Integer
        Dim xlTocCountIndex As Integer
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlDefaultSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim xlTocSheet1 As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim xlRange As Microsoft.Office.Interop.Excel.Range
        Dim TmpLvi As ListViewItem
        Dim RtfFilesCollection As Collection

        'Collecting names of Excel Sheets
        Dim xlSheetNames As Collection
        Dim xlResultsDoesExist As Boolean
        Dim ResultObj As Object
        Dim xlIndex As Integer
        Dim xlTocIndex As Integer

        Dim i As Integer

        Dim strSheetName As String

        xlSheet = Nothing
        xlSheet1 = Nothing
        xlTocSheet1 = Nothing
        xlOleObj = Nothing
        xlOleObj2 = Nothing
        wdApp = Nothing
        wdDoc = Nothing
        wdTextFrameObj = Nothing

        Dim counter As Integer
        Dim bCollectionCount As Integer
        Dim ourCollection As Collection
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim looper As Integer
        Dim InfoSheetPresent As Boolean
        Dim d As Integer
        Dim myShape As Microsoft.Office.Interop.Excel.Shape
        Dim j As Integer
        Dim TmpExpSpreadSheetName As String
        Try
            ' As in ExportNoExcel, item 0 is the status row for the preparation stage and the item
            ' loop starts at 1.
            TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(0)
            TmpLvi.Selected = True
            TmpLvi.EnsureVisible()

            'We show the curren status
            TmpLvi.SubItems(1).Text = "In progress"
            m_ExportSheetsForm.ExportItemListView.Refresh()

            'We need to copy the excel file from the file system as a temp file 
            TmpExpSpreadSheetName = System.Guid.NewGuid().ToString()
            ' The GUID-named copy in the temp folder is the only file opened in Excel. The Finally
            ' block deletes it by rebuilding this path.
            System.IO.File.Copy(m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls", True)

            'We need to unprotect everything in the copied excel file
            If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.UnProtectAllWorkSheets(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls") = False Then
                Throw New Exception
            End If

            'We create the workbook
            xlApp = New Microsoft.Office.Interop.Excel.ApplicationClass

            ' File validation is switched off only when the global excelVersion equals 3. For
            ' other values the file opens under Excel's default validation.
            If excelVersion = 3 Then
                xlApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
            End If
            ' All sheet edits happen in this private Excel instance until SaveAs.
            xlWorkBook = xlApp.Workbooks.Open(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls")
            ' The template is built with the Excel application and workbook. It, the TOC and the
            ' index sheet each come from a helper, and a Nothing result from any of them aborts
            ' the export.
            xlDefaultSheet = m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.CreateDefaultSheet1(xlApp, xlWorkBook)
            If xlDefaultSheet Is Nothing Then
                Throw New Exception
            End If
            ' The TOC helper also receives the template sheet. Sheet placement and names for the
            ' TOC and the index are decided inside WorkSheetInst rather than here.
            xlTocSheet1 = m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.CreateTocWS(xlWorkBook, xlDefaultSheet)
            If xlTocSheet1 Is Nothing Then
                Throw New Exception
            End If
            xlIndexTable = m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.CreateIndexTableWS(xlWorkBook)
            If xlIndexTable Is Nothing Then
                Throw New Exception
            End If

            'We delete all the ws we don't need
            If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.DeleteTheOthersPermanently(xlWorkBook, m_ExportSheetsForm.ExportItemListView) = False Then
                Throw New Exception
            End If

            'We make all the sheet very hidden
            If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.MakeAllVeryHidden(xlWorkBook) = False Then
                Throw New Exception
            End If

            ' The TOC layout is the same as in ExportNoExcel: the title in B1, row 2 blank, then
            ' headings in column B and links in column C from row 3.
            xlTocCountIndex = 1
            xlRange = xlTocSheet1.Cells(xlTocCountIndex, 2)
            xlRange.Value = "Table of Content"
            xlTocCountIndex += 2
            xlRange.ColumnWidth = 35

            xlRange = xlTocSheet1.Cells(1, 3)
            xlRange.ColumnWidth = 35

            'We set the Wording Tool as Completed
            TmpLvi.SubItems(1).Text = "Completed"
            ' TmpLvi still points to item 0 here, so this marks the preparation row as done.
            m_ExportSheetsForm.ExportItemListView.Refresh()

            RtfFilesCollection = New Collection
            strSheetName = ""
            'Here we iterate through all the Worksheets
            For ListViewItemNo = 1 To m_ExportSheetsForm.ExportItemListView.Items.Count - 1
                'Here we set to inprogress the current WS in the listview
                TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(ListViewItemNo)
                ' The row is selected, scrolled into view and refreshed to show progress.
                TmpLvi.Selected = True
                TmpLvi.EnsureVisible()
                TmpLvi.SubItems(1).Text = "In progress"
                m_ExportSheetsForm.ExportItemListView.Refresh()

                'We retrieve the NodeInfo object with the ID etc.
                NodeInfo = CType(TmpLvi.Tag, clsTreeView.TNodeInfo2)
                ' Tag must be a clsTreeView.TNodeInfo2. ErrStr keeps the list text, while
                ' NewSheetName names the sheet, the link target and index column 1.
                NodeName = NodeInfo.GroupName
                NewSheetName = TmpLvi.Text
                ErrStr = NewSheetName
                ' A heading is written whenever GroupName changes from the previous item, so each
                ' run of adjacent items in one group gets one heading.
                If strSheetName <> NodeName Then 'New Group
                    strSheetName = NodeName
                    xlRange = xlTocSheet1.Cells(xlTocCountIndex, 2)
                    xlRange.Value = NodeName
                    xlTocCountIndex = xlTocCountIndex + 1
                End If

                If NodeInfo.NodeType.ToUpper() = "RTF" Then 'For all Rtf 
                    ' A False result from GetTheRightWSName aborts the export before the RTF sheet
                    ' is created.
                    If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.GetTheRightWSName(xlWorkBook, NewSheetName) = False Then
                        Throw New Exception
                    End If
                End If

                'We copy the name into the Toc
                xlRange = xlTocSheet1.Cells(xlTocCountIndex, 3)
                xlRange.Value = ErrStr
                ' The quoted sheet name keeps references valid for names with spaces.
                xlTocSheet1.Hyperlinks.Add(xlRange, "", "'" & NewSheetName & "'!A1", "", ErrStr)

                xlTocCountIndex = xlTocCountIndex + 1

                If NodeInfo.NodeType.ToUpper() = "WS" Then 'For all other worksheets
                    ' The sheet must still exist under this exact name after
                    ' DeleteTheOthersPermanently.
                    xlSheet = xlWorkBook.Worksheets(NewSheetName)
                    'THis is the key line Visible
                    xlSheet.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible
                    ' The BA1 to BA3 markers work as in ExportNoExcel. Each cell is read, cleared
                    ' and split on ':'. Here the two parts are passed to Range as separate corner
                    ' arguments, for example "C" and "E" for the text "C:E", instead of as one
                    ' string.
                    xlRange = xlSheet.Range("BA1")
                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Column to hide

                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), StuffToCut.GetValue(1))
                            xlRange.EntireColumn.Hidden = True
                        End If
                    End If

                    xlRange = xlSheet.Range("BA2")

                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Column to hide
                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), StuffToCut.GetValue(1))
                            ' The two parts of BA2 are handled as a column span, the same as BA1.
                            xlRange.EntireColumn.Hidden = True
                        ElseIf StuffToCut.GetLength(0) = 1 Then
                            'Row to hide
                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), "R200") 'to the last row
                            ' A single BA2 value x becomes Range(x, "R200"), and the entire rows
                            ' of that range are hidden.
                            xlRange.EntireRow.Hidden = True
                        End If
                    End If

                    ' BA3 holds a row span. Only a two-part value is applied.
                    xlRange = xlSheet.Range("BA3")
                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Row to hide
                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), StuffToCut.GetValue(1))
                            xlRange.EntireRow.Hidden = True
                        End If
                    End If

                    ' Interop Shapes are 1-based, so the loop runs from 1 to Count. Every shape on
                    ' the exported sheet is hidden.
                    For j = 1 To xlSheet.Shapes.Count
                        'Here we hide all the shapes
                        myShape = xlSheet.Shapes.Item(j)
                        myShape.Visible = False
                    Next

                    ' xlNewSheet starts as Nothing, so the first WS sheet stays where it is. Later
                    ' WS sheets follow the current anchor, and the anchor is then read back from
                    ' ActiveSheet.
                    If Not (xlNewSheet Is Nothing) Then
                        xlSheet.Move(After:=xlNewSheet)
                    End If
                    xlNewSheet = xlWorkBook.ActiveSheet
                ElseIf NodeInfo.NodeType.ToUpper() = "RTF" Then 'For all Rtf 
                    ' The first RTF sheet with no anchor is placed before the index sheet.
                    ' Worksheet.Copy activates the new copy, which is why ActiveSheet is read
                    ' right after to get and rename it.
                    If xlNewSheet IsNot Nothing Then
                        xlDefaultSheet.Copy(After:=xlNewSheet)
                    Else
                        xlDefaultSheet.Copy(Before:=xlIndexTable)
                    End If

                    xlNewSheet = xlWorkBook.ActiveSheet
                    xlNewSheet.Name = NewSheetName
                    RtfFilesCollection.Add(NewSheetName)

                    ' Windows(1) display settings apply to the sheet currently shown in the
                    ' window, which is the newly activated copy.
                    xlWorkBook.Windows(1).DisplayGridlines = False
                    xlWorkBook.Windows(1).DisplayHeadings = False

                    xlRange = xlNewSheet.Cells(1, 1)

                    sqlstr = "SELECT * FROM UserText WHERE NodeID = " & NodeInfo.NodeID
                    ' Rows(0) requires a UserText row for the node; an empty result throws and
                    ' ends the export.
                    ResultTable = m_ExportSheetsForm.pMainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlstr)
                    row = ResultTable.Rows(0)

                    ' The shared editor buffer is reset before the question is loaded.
                    m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                    Dim wordcount As Integer = 0
                    If Not IsDBNull(row("Question")) Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = CStr(row("Question"))
                        ' A null question, or one with zero words, falls through to the
                        ' placeholder.
                        wordcount = m_ExportSheetsForm.pMainForm.TempTern.TerGetWordCount(1)
                    End If

                    ' This placeholder path is the only one that runs the cursor, point size and
                    ' four TerCommand(763) calls.
                    If wordcount = 0 Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerCursorPos(0, 0, True) '  go to end of text
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerPointSize(11, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerInsertText("(Question is missing.)", -1, -1, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                    End If

                    ' The first embedded object is the question box. It is unlocked, opened for
                    ' editing with xlVerbOpen, and its Object is used as a Word Document, so the
                    ' template's first two OLE objects must be Word documents. Document.Select
                    ' selects the document's content, so the later Paste replaces the existing
                    ' text.
                    xlOleObj = xlNewSheet.OLEObjects.Item(1)
                    xlOleObj.Locked = False
                    xlOleObj.Verb(Microsoft.Office.Interop.Excel.XlOLEVerb.xlVerbOpen) 'Edit
                    wdDoc = xlOleObj.Object
                    wdApp = wdDoc.Application
                    wdDoc.Select()
                    wdTextFrameObj = wdApp.Selection

                    ' Paste inserts whatever the clipboard holds after TerCommand(625) and
                    ' TerCommand(629), so nothing else may touch the clipboard between these
                    ' lines.
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(625)
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(629)

                    wdTextFrameObj.Paste()

                    ' The question document is closed before the answer object is opened, so only
                    ' one embedded Word document is open at a time.
                    wdDoc.Close(0)

                    wdDoc = Nothing

                    My.Computer.Clipboard.Clear()
                    ' After the clipboard is cleared, only the question object is set back to
                    ' Locked. The answer object keeps Locked = False when the sheet is protected
                    ' below.
                    xlOleObj.Locked = True

                    ' DoEvents lets pending messages, including repaints of the progress list, run
                    ' between the two embedded edits.
                    System.Windows.Forms.Application.DoEvents()

                    m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                    ' The answer goes through the same buffer and placeholder steps as the
                    ' question.
                    wordcount = 0
                    If Not IsDBNull(row("Answer")) Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = CStr(row("Answer"))
                        wordcount = m_ExportSheetsForm.pMainForm.TempTern.TerGetWordCount(1)
                    End If

                    If wordcount = 0 Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerCursorPos(0, 0, True) 'go to end of text
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerPointSize(11, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerInsertText("(Please, write your answer.)", -1, -1, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                    End If

                    ' The second embedded object receives the answer through the same open, select
                    ' and paste sequence.
                    xlOleObj2 = xlNewSheet.OLEObjects.Item(2)
                    xlOleObj2.Locked = False
                    xlOleObj2.Verb(Microsoft.Office.Interop.Excel.XlOLEVerb.xlVerbOpen) 'Edit
                    wdDoc = xlOleObj2.Object
                    wdApp = wdDoc.Application
                    wdDoc.Select()
                    wdTextFrameObj = wdApp.Selection

                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(625)
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(629)
                    ' The answer object's top is then computed from the question object's height
                    ' after its paste. With a height of 90, the top is 40 + 90 + 10 = 140. Both
                    ' objects are then set to a width of 500.
                    wdTextFrameObj.Paste()

                    'We move the second OLEObj
                    xlOleObj2.Top = 40 + xlOleObj.Height + 10
                    'We resize the OLObj
                    xlOleObj.Width = 500
                    xlOleObj2.Width = 500

                    ' Close is called with no arguments here, unlike the question document closed
                    ' with 0 above.
                    wdDoc.Close()
                    wdDoc = Nothing

                    My.Computer.Clipboard.Clear()
                    System.Windows.Forms.Application.DoEvents()
                    ' Positional arguments to Worksheet.Protect: no password, drawing objects
                    ' protected, contents protected, scenarios not protected, all other options
                    ' left at their defaults. The sheet is protected before the final
                    ' ProtectAllMSExcelWorkSheets and unprotect passes below.
                    xlNewSheet.Protect(System.Reflection.Missing.Value, True, True, False, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)

                End If

                ' The index row counter starts at 0 and advances once per item, so item n lands in
                ' row n of the index.
                xlTocIndex = xlTocIndex + 1

                'Here we start filling the index table
                xlRange = xlIndexTable.Cells(xlTocIndex, 1)
                ' Index columns: 1 holds the sheet name, 2 the NodeID, 3 the list text (only when
                ' it differs), and 4 the NodeType as stored.
                xlRange.Value = NewSheetName
                xlRange = xlIndexTable.Cells(xlTocIndex, 2)
                xlRange.Value = NodeInfo.NodeID

                'If we're under the RTF node the ErrStr and NewSheetName are different
                If ErrStr <> NewSheetName Then
                    xlRange = xlIndexTable.Cells(xlTocIndex, 3)
                    xlRange.Value = ErrStr
                End If

                xlRange = xlIndexTable.Cells(xlTocIndex, 4)
                xlRange.Value = NodeInfo.NodeType

                ' Items of any other NodeType are still marked Completed after getting their TOC
                ' link and index row.
                TmpLvi.SubItems(1).Text = "Completed"

                m_ExportSheetsForm.ExportItemListView.Refresh()
            Next ListViewItemNo

            ' The index and template sheets stay in the workbook but are very hidden.
            xlIndexTable.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVeryHidden
            xlDefaultSheet.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVeryHidden

            ' The note is written five rows below the next free TOC row, in column A.
            xlRange = xlTocSheet1.Cells(xlTocCountIndex + 5, 1)
            xlRange.Value = "Copyright BRADANOR Business Systems All rights reserved worldwide"
            xlRange.Font.Name = "Arial"
            xlRange.Font.Size = 9
            xlRange.Font.Italic = True

            ' Selecting the TOC makes it the active sheet when the saved file opens.
            xlTocSheet1.Select()

            xlWorkBook.Windows(1).DisplayWorkbookTabs = True

            ' Any existing file at the destination is deleted before SaveAs.
            If System.IO.File.Exists(DestFilePath) Then
                Kill(DestFilePath)
            End If

            ' All sheets are protected, then each RTF sheet is found by name among the 1-based
            ' Worksheets and unprotected with the fixed password.
            m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.ProtectAllMSExcelWorkSheets(xlWorkBook)

            'Here we unprotect the collection
            For bCollectionCount = 1 To RtfFilesCollection.Count
                For d = 1 To xlWorkBook.Worksheets.Count
                    xlSheet = xlWorkBook.Worksheets(d)
                    If RtfFilesCollection(bCollectionCount) = xlSheet.Name Then
                        xlSheet.Unprotect("9957")

                        Exit For
                    End If
                Next
            Next bCollectionCount

            ' Only the path is passed to SaveAs, unlike the explicit Excel8 format used by
            ' ExportNoExcel.
            xlWorkBook.SaveAs(DestFilePath)

            Return True
        Catch ex As Exception
            ' Any failure shows its message and returns False. The Finally block still runs.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in Export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        Finally
            Try
                If xlWorkBook IsNot Nothing Then
                    xlWorkBook.Close(False)
                End If
                If xlApp IsNot Nothing Then
                    xlApp.Quit()
                End If
                'We need to delete the copy we just did
                If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls") Then
                    ' The temporary copy is removed on success and on failure.
                    Kill(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls")
                End If
            Catch
            End Try
            ' Cleanup waits three seconds, then calls KillWordAndExcelProcess on the form.
            System.Threading.Thread.Sleep(3000)
            m_ExportSheetsForm.KillWordAndExcelProcess()
        End Try
    End Function

    ''' <summary>
    ''' Same flow as Export, built on the Old.Excel9 and Old.Word9 interop types. There are three
    ''' differences. No FileValidation setting is made. Each RTF sheet is protected with Protect()
    ''' and its defaults. No pass unprotects the RTF sheets after ProtectAllMSExcelWorkSheets, so
    ''' they are saved in whatever protection state that call leaves them.
    ''' </summary>
    Public Function ExportEx9(ByVal DestFilePath As String) As Boolean
        Dim frmProgress As frmWaitSplash
        Dim xlSheet1 As Old.Excel9.Interop.Worksheet
        Dim xlSheet As Old.Excel9.Interop.Worksheet
        Dim xlOleObj As Old.Excel9.Interop.OLEObject
        Dim xlOleObj2 As Old.Excel9.Interop.OLEObject
        Dim wdApp As Old.Word9.Interop.Application
        Dim wdDoc As Old.Word9.Interop.Document
        Dim wdTextFrameObj As Old.Word9.Interop.Selection
        Dim xlNewSheet As Old.Excel9.Interop.Worksheet
        Dim xlTocSheet As Old.Excel9.Interop.Worksheet
        Dim xlIndexTable As Old.Excel9.Interop.Worksheet
        Dim ActiveWS As Old.Excel9.Interop.Worksheet
        Dim ListViewItemNo As Integer
        Dim NodeInfo As clsTreeView.TNodeInfo2
        Dim ErrStr As String
        Dim NewSheetName As String
        Dim StatusStr As String


        Dim StuffToCut() As String
        Dim FirstItem As Integer
        Dim LastItem As Integer
        Dim OutValue As String


        Dim NodeName As String
        Dim sqlstr As String
        Dim ResultTable As DataTable
        Dim row As DataRow

        Dim NodeID As Integer
        Dim AvailableSheets As DataRow()

        Dim bGoToTrashMode As Boolean

        Dim xlCountIndex As Integer
        Dim xlTocCountIndex As Integer
        Dim xlApp As Old.Excel9.Interop.Application = Nothing
        Dim xlWorkBook As Old.Excel9.Interop.Workbook = Nothing
        Dim xlDefaultSheet As Old.Excel9.Interop.Worksheet = Nothing
        Dim xlTocSheet1 As Old.Excel9.Interop.Worksheet = Nothing
        Dim xlRange As Old.Excel9.Interop.Range
        Dim TmpLvi As ListViewItem
        Dim RtfFilesCollection As Collection

        'Collecting names of Excel Sheets
        Dim xlSheetNames As Collection
        Dim xlResultsDoesExist As Boolean
        Dim ResultObj As Object
        Dim xlIndex As Integer
        Dim xlTocIndex As Integer

        Dim i As Integer

        Dim strSheetName As String

        xlSheet = Nothing
        xlSheet1 = Nothing
        xlTocSheet1 = Nothing
        xlOleObj = Nothing
        xlOleObj2 = Nothing
        wdApp = Nothing
        wdDoc = Nothing
        wdTextFrameObj = Nothing

        Dim counter As Integer
        Dim bCollectionCount As Integer
        Dim ourCollection As Collection
        Dim ws As Old.Excel9.Interop.Worksheet = Nothing
        Dim looper As Integer
        Dim InfoSheetPresent As Boolean
        Dim d As Integer
        Dim myShape As Old.Excel9.Interop.Shape
        Dim j As Integer
        Dim TmpExpSpreadSheetName As String
        Try
            ' Item 0 is the status row; items 1 onward are exported in list order.
            TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(0)
            TmpLvi.Selected = True
            TmpLvi.EnsureVisible()

            'We show the curren status
            TmpLvi.SubItems(1).Text = "In progress"
            m_ExportSheetsForm.ExportItemListView.Refresh()

            'We need to copy the excel file from the file system as a temp file 
            TmpExpSpreadSheetName = System.Guid.NewGuid().ToString()
            ' A GUID names the temporary copy, and the Finally block deletes it.
            System.IO.File.Copy(m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls", True)

            'We need to unprotect everything in the copied excel file
            If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.UnProtectAllWorkSheets(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls") = False Then
                Throw New Exception
            End If

            'We create the workbook
            xlApp = New Old.Excel9.Interop.Application()
            xlWorkBook = xlApp.Workbooks.Open(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls")
            ' Template, TOC and index come from the same WorkSheetInst helpers as in Export, here
            ' given the Old.Excel9 objects. A Nothing result from any of them aborts the export.
            xlDefaultSheet = m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.CreateDefaultSheet1(xlApp, xlWorkBook)
            If xlDefaultSheet Is Nothing Then
                Throw New Exception
            End If
            xlTocSheet1 = m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.CreateTocWS(xlWorkBook, xlDefaultSheet)
            If xlTocSheet1 Is Nothing Then
                Throw New Exception
            End If
            xlIndexTable = m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.CreateIndexTableWS(xlWorkBook)
            If xlIndexTable Is Nothing Then
                Throw New Exception
            End If

            'We delete all the ws we don't need
            If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.DeleteTheOthersPermanently(xlWorkBook, m_ExportSheetsForm.ExportItemListView) = False Then
                Throw New Exception
            End If

            'We make all the sheet very hidden
            If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.MakeAllVeryHidden(xlWorkBook) = False Then
                Throw New Exception
            End If

            ' The title goes in B1; headings and links start at row 3.
            xlTocCountIndex = 1
            xlRange = xlTocSheet1.Cells(xlTocCountIndex, 2)
            xlRange.Value = "Table of Content"
            xlTocCountIndex += 2
            xlRange.ColumnWidth = 35

            xlRange = xlTocSheet1.Cells(1, 3)
            xlRange.ColumnWidth = 35

            'We set the Wording Tool as Completed
            TmpLvi.SubItems(1).Text = "Completed"
            m_ExportSheetsForm.ExportItemListView.Refresh()

            RtfFilesCollection = New Collection
            strSheetName = ""
            'Here we iterate through all the Worksheets
            For ListViewItemNo = 1 To m_ExportSheetsForm.ExportItemListView.Items.Count - 1
                'Here we set to inprogress the current WS in the listview
                TmpLvi = m_ExportSheetsForm.ExportItemListView.Items(ListViewItemNo)
                TmpLvi.Selected = True
                TmpLvi.EnsureVisible()
                TmpLvi.SubItems(1).Text = "In progress"
                m_ExportSheetsForm.ExportItemListView.Refresh()

                'We retrieve the NodeInfo object with the ID etc.
                NodeInfo = CType(TmpLvi.Tag, clsTreeView.TNodeInfo2)
                ' Tag must be a clsTreeView.TNodeInfo2. A heading is written when GroupName
                ' changes.
                NodeName = NodeInfo.GroupName
                NewSheetName = TmpLvi.Text
                ErrStr = NewSheetName
                If strSheetName <> NodeName Then 'New Group
                    strSheetName = NodeName
                    xlRange = xlTocSheet1.Cells(xlTocCountIndex, 2)
                    xlRange.Value = NodeName
                    xlTocCountIndex = xlTocCountIndex + 1
                End If

                If NodeInfo.NodeType.ToUpper() = "RTF" Then 'For all Rtf 
                    ' GetTheRightWSName runs for RTF items before their sheet exists; a False
                    ' result ends the export.
                    If m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.GetTheRightWSName(xlWorkBook, NewSheetName) = False Then
                        Throw New Exception
                    End If
                End If

                'We copy the name into the Toc
                xlRange = xlTocSheet1.Cells(xlTocCountIndex, 3)
                xlRange.Value = ErrStr
                xlTocSheet1.Hyperlinks.Add(xlRange, "", "'" & NewSheetName & "'!A1", "", ErrStr)

                xlTocCountIndex = xlTocCountIndex + 1

                If NodeInfo.NodeType.ToUpper() = "WS" Then 'For all other worksheets
                    xlSheet = xlWorkBook.Worksheets(NewSheetName)
                    'THis is the key line Visible
                    xlSheet.Visible = Old.Excel9.Interop.XlSheetVisibility.xlSheetVisible
                    ' The BA1 to BA3 markers hide columns or rows exactly as in Export, passing
                    ' the split parts to Range as two corner arguments.
                    xlRange = xlSheet.Range("BA1")
                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Column to hide

                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), StuffToCut.GetValue(1))
                            xlRange.EntireColumn.Hidden = True
                        End If
                    End If

                    xlRange = xlSheet.Range("BA2")

                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Column to hide
                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), StuffToCut.GetValue(1))
                            xlRange.EntireColumn.Hidden = True
                        ElseIf StuffToCut.GetLength(0) = 1 Then
                            'Row to hide
                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), "R200") 'to the last row
                            ' A single BA2 value x hides the entire rows of Range(x, "R200").
                            xlRange.EntireRow.Hidden = True
                        End If
                    End If

                    xlRange = xlSheet.Range("BA3")
                    If xlRange.Value IsNot Nothing Then
                        OutValue = xlRange.Text
                        xlRange.Value = String.Empty
                        StuffToCut = OutValue.Split(":".ToCharArray())
                        If StuffToCut.GetLength(0) = 2 Then
                            'Row to hide
                            xlRange = xlSheet.Range(StuffToCut.GetValue(0), StuffToCut.GetValue(1))
                            xlRange.EntireRow.Hidden = True
                        End If
                    End If

                    ' Shapes are 1-based here as well; all of them are hidden on exported sheets.
                    For j = 1 To xlSheet.Shapes.Count
                        'Here we hide all the shapes
                        myShape = xlSheet.Shapes.Item(j)
                        myShape.Visible = False
                    Next

                    ' Sheets follow the anchor taken from ActiveSheet, so list order becomes tab
                    ' order.
                    If Not (xlNewSheet Is Nothing) Then
                        xlSheet.Move(After:=xlNewSheet)
                    End If
                    xlNewSheet = xlWorkBook.ActiveSheet
                ElseIf NodeInfo.NodeType.ToUpper() = "RTF" Then 'For all Rtf 
                    If xlNewSheet IsNot Nothing Then
                        xlDefaultSheet.Copy(After:=xlNewSheet)
                    Else
                        ' With no anchor yet, the template copy goes before the index sheet. The
                        ' copy becomes active and is then renamed.
                        xlDefaultSheet.Copy(Before:=xlIndexTable)
                    End If

                    xlNewSheet = xlWorkBook.ActiveSheet
                    xlNewSheet.Name = NewSheetName
                    RtfFilesCollection.Add(NewSheetName)

                    xlWorkBook.Windows(1).DisplayGridlines = False
                    xlWorkBook.Windows(1).DisplayHeadings = False

                    xlRange = xlNewSheet.Cells(1, 1)

                    sqlstr = "SELECT * FROM UserText WHERE NodeID = " & NodeInfo.NodeID
                    ResultTable = m_ExportSheetsForm.pMainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlstr)
                    ' A UserText row for the node is required; Rows(0) throws on an empty result.
                    row = ResultTable.Rows(0)

                    m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                    Dim wordcount As Integer = 0
                    If Not IsDBNull(row("Question")) Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = CStr(row("Question"))
                        wordcount = m_ExportSheetsForm.pMainForm.TempTern.TerGetWordCount(1)
                    End If

                    If wordcount = 0 Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerCursorPos(0, 0, True) '  go to end of text
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerPointSize(11, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerInsertText("(Question is missing.)", -1, -1, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                    End If

                    ' The question goes into the first embedded Word object through the open,
                    ' select and paste sequence. The clipboard content after TerCommand(625) and
                    ' TerCommand(629) is what gets pasted.
                    xlOleObj = xlNewSheet.OLEObjects.Item(1)
                    xlOleObj.Locked = False
                    xlOleObj.Verb(Old.Excel9.Interop.XlOLEVerb.xlVerbOpen) 'Edit
                    wdDoc = xlOleObj.Object
                    wdApp = wdDoc.Application
                    wdDoc.Select()
                    wdTextFrameObj = wdApp.Selection

                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(625)
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(629)

                    wdTextFrameObj.Paste()

                    wdDoc.Close(0)

                    wdDoc = Nothing

                    My.Computer.Clipboard.Clear()
                    ' The question object is relocked after its edit. The answer object below is
                    ' not.
                    xlOleObj.Locked = True

                    System.Windows.Forms.Application.DoEvents()

                    m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                    wordcount = 0
                    If Not IsDBNull(row("Answer")) Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = CStr(row("Answer"))
                        wordcount = m_ExportSheetsForm.pMainForm.TempTern.TerGetWordCount(1)
                    End If

                    If wordcount = 0 Then
                        m_ExportSheetsForm.pMainForm.TempTern.Data = String.Empty
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerCursorPos(0, 0, True) 'go to end of text
                        m_ExportSheetsForm.pMainForm.TempTern.SetTerPointSize(11, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerInsertText("(Please, write your answer.)", -1, -1, True)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                        m_ExportSheetsForm.pMainForm.TempTern.TerCommand(763)
                    End If

                    ' The answer goes into the second embedded Word object and is then placed 10
                    ' points below the question object.
                    xlOleObj2 = xlNewSheet.OLEObjects.Item(2)
                    xlOleObj2.Locked = False
                    xlOleObj2.Verb(Old.Excel9.Interop.XlOLEVerb.xlVerbOpen) 'Edit
                    wdDoc = xlOleObj2.Object
                    wdApp = wdDoc.Application
                    wdDoc.Select()
                    wdTextFrameObj = wdApp.Selection

                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(625)
                    m_ExportSheetsForm.pMainForm.TempTern.TerCommand(629)
                    wdTextFrameObj.Paste()

                    'We move the second OLEObj
                    xlOleObj2.Top = 40 + xlOleObj.Height + 10
                    'We resize the OLObj
                    xlOleObj.Width = 500
                    xlOleObj2.Width = 500

                    wdDoc.Close()
                    wdDoc = Nothing

                    My.Computer.Clipboard.Clear()
                    System.Windows.Forms.Application.DoEvents()
                    ' Protect() with no arguments uses Excel's default protection options and no
                    ' password.
                    xlNewSheet.Protect()

                End If

                ' Index row n receives list item n, as in the other two methods.
                xlTocIndex = xlTocIndex + 1

                'Here we start filling the index table
                xlRange = xlIndexTable.Cells(xlTocIndex, 1)
                xlRange.Value = NewSheetName
                xlRange = xlIndexTable.Cells(xlTocIndex, 2)
                xlRange.Value = NodeInfo.NodeID

                'If we're under the RTF node the ErrStr and NewSheetName are different
                If ErrStr <> NewSheetName Then
                    xlRange = xlIndexTable.Cells(xlTocIndex, 3)
                    xlRange.Value = ErrStr
                End If

                xlRange = xlIndexTable.Cells(xlTocIndex, 4)
                xlRange.Value = NodeInfo.NodeType

                TmpLvi.SubItems(1).Text = "Completed"

                m_ExportSheetsForm.ExportItemListView.Refresh()
            Next ListViewItemNo

            ' The index and template are very hidden before saving.
            xlIndexTable.Visible = Old.Excel9.Interop.XlSheetVisibility.xlSheetVeryHidden
            xlDefaultSheet.Visible = Old.Excel9.Interop.XlSheetVisibility.xlSheetVeryHidden

            ' The note is written five rows below the last TOC row used.
            xlRange = xlTocSheet1.Cells(xlTocCountIndex + 5, 1)
            xlRange.Value = "Copyright BRADANOR Business Systems All rights reserved worldwide"
            xlRange.Font.Name = "Arial"
            xlRange.Font.Size = 9
            xlRange.Font.Italic = True

            xlTocSheet1.Select()

            xlWorkBook.Windows(1).DisplayWorkbookTabs = True

            If System.IO.File.Exists(DestFilePath) Then
                Kill(DestFilePath)
            End If

            ' Unlike the other two methods, no loop after this call unprotects the RTF sheets.
            ' RtfFilesCollection is filled during the loop but not read again.
            m_ExportSheetsForm.pMainForm.IMDFileInst.WorkSheetInst.ProtectAllMSExcelWorkSheets(xlWorkBook)

            ' SaveAs receives only the path.
            xlWorkBook.SaveAs(DestFilePath)

            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in Export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            Return False
        Finally
            Try
                If xlWorkBook IsNot Nothing Then
                    xlWorkBook.Close(False)
                End If
                If xlApp IsNot Nothing Then
                    xlApp.Quit()
                End If
                'We need to delete the copy we just did
                If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls") Then
                    ' The temporary copy is deleted whatever the outcome.
                    Kill(My.Computer.FileSystem.SpecialDirectories.Temp & "\" & TmpExpSpreadSheetName & ".xls")
                End If
            Catch
            End Try
            System.Threading.Thread.Sleep(3000)
            ' After a three-second wait, KillWordAndExcelProcess runs on both success and failure.
            m_ExportSheetsForm.KillWordAndExcelProcess()
        End Try
    End Function

    ''' <summary>
    ''' Calls Marshal.ReleaseComObject on the argument and swallows any exception it raises, for
    ''' example when the argument is not a COM object. GC.Collect runs in the Finally block on every
    ''' call. Setting obj to Nothing changes only this ByVal parameter, not the caller's variable.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
End Class
