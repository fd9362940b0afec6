Imports SpreadsheetGear
Imports SpreadsheetGear.Advanced.Cells
Imports SubSystems
Imports SubSystems.PDForms
Imports SubSystems.TE
Imports SubSystems.TG
Imports System.IO
Imports SubSystems.QbDBLib

''' <summary>
''' Assembles a report in the form's main editor (toc). Each included template is merged in a
''' scratch editor (temp_toc) and then appended to toc, with merge fields filled from an open
''' workbook, detail tables and saved text blocks. Charts and text blocks take two passes. First the
''' merge callback writes a fresh GUID as placeholder text and records it in ChartCol or RTFCol.
''' Then AddChartsToToc and DoInsertRTF find each GUID and replace it with the picture or RTF. Set
''' ParentForm before calling StartMerge.
''' </summary>
Public Class clsMerge
    ''' <summary>
    ''' Maps a GUID placeholder written into the document to the chart reference merge field that
    ''' produced it, such as "Data![Book.xls]Data Chart 1". It is recreated for every template and
    ''' again before the final merge of toc, so it only holds the placeholders of the document being
    ''' merged.
    ''' </summary>
    Private ChartCol As System.Collections.Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' Maps a GUID placeholder to the name of a saved text block, taken from a merge field ending
    ''' in .rtf. Like ChartCol, it is recreated for every template and again before the final merge
    ''' of toc.
    ''' </summary>
    Private RTFCol As System.Collections.Generic.Dictionary(Of String, String)

    ''' <summary>
    ''' The form's main editor, which receives every merged template; it is declared WithEvents so
    ''' toc_MergeData answers its merge callbacks.
    ''' </summary>
    Private WithEvents toc As SubSystems.TE.Tern
    ''' <summary>
    ''' The form's scratch editor: each template is cleared into it, merged there and then copied
    ''' into toc as an RTF buffer.
    ''' </summary>
    Private WithEvents temp_toc As SubSystems.TE.Tern

    ''' <summary>
    ''' Progress text for the caller to show, with one message per step, template and merged value.
    ''' </summary>
    Public Event UpdateListBox(ByVal data As String)
    ''' <summary>
    ''' Raised from StartMerge's Finally block, so it fires whether the merge succeeded or failed.
    ''' </summary>
    Public Event Finished()

    ''' <summary>
    ''' Only one handle set is used per run, chosen by the global excelVersion: 1 uses the Excel9
    ''' interop pair, above 1 the current interop pair, anything else the SpreadsheetGear workbook.
    ''' GetMergeData reads cells through whichever is open, so it must stay open until every merge
    ''' has finished.
    ''' </summary>
    Private ExApp As Microsoft.Office.Interop.Excel.Application
    Private WB As Microsoft.Office.Interop.Excel.Workbook
    Private NewWB As SpreadsheetGear.IWorkbook
    Private _exApp9 As Old.Excel9.Interop.Application
    Private _wb9 As Old.Excel9.Interop.Workbook

    Private m_RTFInst As clsRTF
    ''' <summary>
    ''' The GUID text inserted right after the title template; a new one is made each time a title
    ''' template is imported.
    ''' </summary>
    Private m_TOCGuidStr As String
    ''' <summary>
    ''' Set to True when a template whose file name contains TITLE is imported; this class never
    ''' sets it back to False.
    ''' </summary>
    Private m_IsTitleRTFImported As Boolean

    Private m_ParentForm As frmMain
    Private m_MDIParent1Form As MDIParent1

    Property TOCGuidStr() As String
        Get
            Return m_TOCGuidStr
        End Get
        Set(ByVal value As String)
            m_TOCGuidStr = value
        End Set
    End Property

    Property IsTitleRTFImported() As Boolean
        Get
            Return m_IsTitleRTFImported
        End Get
        Set(ByVal value As Boolean)
            m_IsTitleRTFImported = value
        End Set
    End Property

    ''' <summary>
    ''' Wires this instance to a form: both editors become event sources for the MergeData handlers,
    ''' and clsRTF gets the same form. m_RTFInst is created in New, so it already exists when this
    ''' setter runs.
    ''' </summary>
    WriteOnly Property ParentForm() As frmMain
        Set(ByVal value As frmMain)
            m_ParentForm = value
            toc = m_ParentForm.MTern
            temp_toc = m_ParentForm.TempTern
            m_RTFInst.ParentForm = m_ParentForm
            m_MDIParent1Form = m_ParentForm.MdiParent
        End Set
    End Property

    ''' <summary>
    ''' Runs the whole merge in order: open the client workbook, build toc from the templates,
    ''' restyle TickStyle, merge the fields left in toc, add its charts and text blocks, then close
    ''' Excel. The workbook must be open before the templates load because their merge callbacks
    ''' read cells from it.
    ''' </summary>
    Public Sub StartMerge()
        Try
            ' Looks up the display word for Report in TerminologyDtTable; a missing 'Report' row
            ' makes index (0) throw, and the Catch then reports it.
            RaiseEvent UpdateListBox("Preparing " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "...")
            RaiseEvent UpdateListBox("loading client data file")

            If excelVersion = 1 Then
                _exApp9 = New Old.Excel9.Interop.Application
                _wb9 = _exApp9.Workbooks.Open(m_ParentForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, False)
            ElseIf excelVersion > 1 Then
                ExApp = New Microsoft.Office.Interop.Excel.Application
                ' Version 3 additionally skips Office file validation before the workbook is
                ' opened.
                If excelVersion = 3 Then
                    ExApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
                End If
                ' The second argument of Workbooks.Open is UpdateLinks; False keeps external links
                ' from being refreshed on open.
                WB = ExApp.Workbooks.Open(m_ParentForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, False)
            Else
                NewWB = SpreadsheetGear.Factory.GetWorkbook(m_ParentForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath)
            End If

            ' Templates must be in toc before the TickStyle edit and the final merge, since both
            ' act on the assembled document.
            LoadMasterRTFTemplatesToTern()
            ModifiyTickStyle(toc)

            ' Fresh dictionaries for toc's own merge; otherwise they would still hold the last
            ' template's placeholders, which were already resolved.
            ChartCol = New Dictionary(Of String, String)
            RTFCol = New Dictionary(Of String, String)

            ' Fires toc_MergeData for every field still in toc; chart fields come back as GUID
            ' placeholders that AddChartsToToc resolves next.
            toc.TerMergeFields("MergeFields", "MergeData", True)

            If excelVersion = 1 Then
                AddChartsToToc(_wb9, toc)
            ElseIf excelVersion > 1 Then
                AddChartsToToc(WB, toc)
            Else
                AddChartsToToc(NewWB, toc)
            End If

            DoInsertRTF(toc)

            ' Closes without saving, and sets the fields to Nothing so the Finally block skips a
            ' second Close on success; the interop application objects are only quit there.
            If excelVersion = 1 Then
                _wb9.Close(False)
                _wb9 = Nothing
            ElseIf excelVersion > 1 Then
                WB.Close(False)
                WB = Nothing
            Else
                NewWB.Close()
            End If

            toc.TerSetPagePos(0, 0)
            RaiseEvent UpdateListBox("Loading Report...")

        Catch ex As Exception
            ' On any failure the error is shown, toc is marked unmodified and TerCommand(626) is
            ' issued; the Finally block still releases Excel and raises Finished.
            MessageBox.Show(ex.Message, "Error in CMerge.StartMerge", MessageBoxButtons.OK, MessageBoxIcon.Error)
            toc.TerSetModify(False)
            toc.TerCommand(626)
        Finally
            ' Runs on success and on failure: after a failure the workbook may still be open, so
            ' it is closed unsaved here, and the Excel process is quit either way.
            If excelVersion = 1 Then
                If _wb9 IsNot Nothing Then
                    _wb9.Close(False)
                    _wb9 = Nothing
                End If

                If _exApp9 IsNot Nothing Then
                    _exApp9.Quit()
                    _exApp9 = Nothing
                End If
            ElseIf excelVersion > 1 Then
                If WB IsNot Nothing Then
                    WB.Close(False)
                    WB = Nothing
                End If

                If ExApp IsNot Nothing Then
                    ExApp.Quit()
                    ExApp = Nothing
                End If
            End If

            NewWB = Nothing

            RaiseEvent Finished()
        End Try
    End Sub

    ''' <summary>
    ''' Appends every included template to toc in the row order of the form's RepGenMRTFDtTable,
    ''' adding breaks so each template gets its orientation. A FileName containing "_L" in any case
    ''' marks a landscape template; all others are portrait. An orientation change gets a section
    ''' break, two portrait neighbours get a page break, and two landscape neighbours get no break
    ''' at all. An error is shown and ends the loop, leaving toc with the templates appended so far.
    ''' </summary>
    Private Sub LoadMasterRTFTemplatesToTern()
        Dim MasterRTFDataRow As DataRow
        Dim MasterRTFDataRowMatch As DataRow
        Dim data As String = String.Empty
        Dim IsLandscape As Boolean = False
        Dim SectsLevel As Integer
        Dim LeftTwip As Integer
        Dim RightTwip As Integer
        Dim PageOrientation As Boolean
        Dim MasterRTFContentDtTable As DataTable
        Dim rowCounter As Integer = 0
        Dim BASE_FONT_NAME As String = String.Empty
        Dim TemplateFileName As String
        Dim TempRTFFilePath As String
        Dim rowCounterEx As Integer
        Dim MasterRTFDataRowMatches As DataRow()
        Dim SecGroupName As String
        Dim RepGenMasteRTFDataRowMatches As DataRow()
        Dim strSQL As String

        Try
            ' The clipboard is cleared before any chart is pasted through it.
            My.Computer.Clipboard.Clear()
            MasterRTFContentDtTable = Nothing

            RaiseEvent UpdateListBox("Loading Master Content")
            MasterRTFContentDtTable = m_ParentForm.RepGenMRTFDtTable
            RaiseEvent UpdateListBox("Start importing template files")

            ' Only included rows go into the FileID list, and the query needs at least one, since
            ' the Substring below removes the comma after the last ID.
            RepGenMasteRTFDataRowMatches = MasterRTFContentDtTable.Select("Included=TRUE")

            strSQL = "SELECT * FROM MasterRTFContent where FileID in("

            For counter As Integer = 1 To RepGenMasteRTFDataRowMatches.Length Step 1
                strSQL += RepGenMasteRTFDataRowMatches(counter - 1)("FileID") & ","
            Next

            ' With FileIDs 4 and 9, the trim and the closing bracket give "SELECT * FROM
            ' MasterRTFContent where FileID in(4,9)".
            strSQL = strSQL.Substring(0, strSQL.Length - 1)
            strSQL += ")"

            RaiseEvent UpdateListBox("Querying RTF files")
            ' The database rows carry each template's file name, section group and content; the
            ' form's table only decides which templates are included and in what order.
            Dim MasterRTFContentDtTableOld As Data.DataTable = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)

            For rowCounter = 0 To MasterRTFContentDtTable.Rows.Count - 1 Step 1
                MasterRTFDataRow = MasterRTFContentDtTable.Rows.Item(rowCounter)
                If CBool(MasterRTFDataRow("Included")) = True Then
                    ' Each included row needs a matching FileID in the query result; an empty
                    ' match throws at index 0 and ends the import through the Catch.
                    MasterRTFDataRowMatches = MasterRTFContentDtTableOld.Select("FileID = " & MasterRTFDataRow("FileID"))
                    MasterRTFDataRowMatch = MasterRTFDataRowMatches(0)
                    TemplateFileName = CStr(MasterRTFDataRowMatch("FileName"))
                    SecGroupName = CStr(MasterRTFDataRowMatch("SecGroup"))
                    RaiseEvent UpdateListBox("Importing " & SecGroupName & "...")

                    ' Writes the stored template to the temp directory; the same path is used to
                    ' delete the file afterwards.
                    TempRTFFilePath = m_RTFInst.WriteMRTFToTempDir(MasterRTFDataRowMatch, "")
                    ' Loads the template into temp_toc, merges it and resolves its charts and text
                    ' blocks, so toc receives finished content.
                    LoadTemplateAndMerge(TempRTFFilePath, temp_toc)

                    ' Only needed while nothing has switched to landscape yet, such as for the
                    ' first template or the one after the title; elsewhere the look-ahead below
                    ' has already set the orientation.
                    If TemplateFileName.ToUpper.Contains("_L") = True AndAlso IsLandscape = False Then
                        toc.TerSetSectOrient(False, True)
                        ' The current section's settings are read back and rewritten through
                        ' TerSetSectEx with True and 0, keeping its SectsLevel and LeftTwip.
                        toc.TerGetSectInfo(SectsLevel, LeftTwip, PageOrientation, RightTwip)
                        toc.TerSetSectEx(SectsLevel, LeftTwip, True, 0)
                        IsLandscape = True
                    End If

                    ' Inserts the whole merged buffer of temp_toc into toc with -1,-1 position
                    ' arguments; the temp file is deleted whether this succeeds or not.
                    If toc.InsertRtfBuf(temp_toc.GetTerBuffer, -1, -1, True) Then
                        If File.Exists(TempRTFFilePath) = True Then
                            Kill(TempRTFFilePath)
                        End If

                        RaiseEvent UpdateListBox("Importing " & SecGroupName & "...   Succeeded!")
                        ' A title template is never followed by a look-ahead: it always gets the
                        ' GUID marker and a page break, and the landscape check at the top of the
                        ' loop handles a landscape successor.
                        If TemplateFileName.ToUpper.Contains("TITLE") = True Then
                            m_IsTitleRTFImported = True
                            toc.TerCommand(763) 'tpnBreakRestart()
                            ' A new GUID is written as plain text into toc after the title and
                            ' kept in m_TOCGuidStr, which TOCGuidStr exposes.
                            m_TOCGuidStr = Guid.NewGuid.ToString
                            toc.InsertTerText(m_TOCGuidStr, True)
                            toc.TerPageBreak(True)
                        Else
                            'get next row
                            'if _L is TRUE then insert a section break
                            For rowCounterEx = rowCounter + 1 To MasterRTFContentDtTable.Rows.Count - 1 Step 1
                                ' The look-ahead only decides the break after the current
                                ' template. The Exit For statements stop at the first included
                                ' row, and after the last template nothing is inserted.
                                MasterRTFDataRow = MasterRTFContentDtTable.Rows.Item(rowCounterEx)
                                If CBool(MasterRTFDataRow("Included")) = True Then
                                    MasterRTFDataRowMatches = MasterRTFContentDtTableOld.Select("FileID = " & MasterRTFDataRow("FileID"))
                                    MasterRTFDataRowMatch = MasterRTFDataRowMatches(0)
                                    TemplateFileName = CStr(MasterRTFDataRowMatch("FileName"))
                                    ' Example with templates A portrait, B and C landscape, D
                                    ' portrait: after A a section break switches to landscape,
                                    ' after B nothing is added, after C a section break returns to
                                    ' portrait, and after D nothing follows.
                                    If TemplateFileName.ToUpper.Contains("_L") = True Then 'need page setup to landscape
                                        If IsLandscape = True Then 'current page setup is landscape, don't do anything
                                            Exit For
                                        Else 'cureent page setup is portrat, to change it to landscape
                                            ' The section break comes first, so only the new
                                            ' section turns landscape and the pages before it keep
                                            ' their portrait setup.
                                            toc.TerSectBreak(True)
                                            toc.TerSetSectOrient(False, True)
                                            toc.TerGetSectInfo(SectsLevel, LeftTwip, PageOrientation, RightTwip)
                                            toc.TerSetSectEx(SectsLevel, LeftTwip, True, 0)
                                            IsLandscape = True
                                            Exit For
                                        End If
                                    Else 'need page setup portrait
                                        If IsLandscape = True Then 'current page setup is landscape, need to change it to portrat
                                            ' The flag is reset before the break so it matches the
                                            ' new portrait section.
                                            IsLandscape = False
                                            toc.TerSectBreak(True)
                                            toc.TerSetSectOrient(True, True)
                                            toc.TerGetSectInfo(SectsLevel, LeftTwip, PageOrientation, RightTwip)
                                            toc.TerSetSectEx(SectsLevel, LeftTwip, True, 0)
                                        Else 'current page setup is portrait
                                            ' Same orientation on both sides, so a plain page
                                            ' break is enough.
                                            toc.TerPageBreak(True)
                                        End If
                                        Exit For
                                    End If

                                End If
                            Next
                        End If
                    Else
                        ' On a failed insert the temp file is removed, nothing is appended, no
                        ' break is added and IsLandscape is unchanged.
                        If File.Exists(TempRTFFilePath) = True Then
                            Kill(TempRTFFilePath)
                        End If
                        RaiseEvent UpdateListBox("Importing " & SecGroupName & "...   Failed!")
                    End If
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadMasterRTFTemplatesToTern", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Restyles an existing TickStyle, matched in any case, to Wingdings at 20 points with
    ''' SetTerCharStyle flags 2 on and 3 off. A document without that style is left as it is. The
    ''' edits are bracketed by TerEditStyle calls with True and then False.
    ''' </summary>
    Private Sub ModifiyTickStyle(ByVal Tern1 As SubSystems.TE.Tern)
        Dim TickStyleExist As Boolean
        Dim StyleCount As Integer
        Dim iLoop As Integer
        Dim StyleName As String = String.Empty
        Dim dummy1 As Integer

        TickStyleExist = False
        ' The value of TerGetParam(4) is used as the number of styles to visit, by index from 0.
        StyleCount = Tern1.TerGetParam(4)
        For iLoop = 0 To StyleCount - 1 Step 1
            Tern1.TerGetStyleInfo(iLoop, StyleName, dummy1)
            If StyleName.ToUpper = "TICKSTYLE" Then
                TickStyleExist = True
                Exit For
            End If
        Next

        If TickStyleExist = True Then
            Tern1.TerEditStyle(True, "TickStyle", False, 2, True)
            Tern1.SetTerFont("Wingdings", True)
            Tern1.SetTerPointSize(20, True)
            Tern1.SetTerCharStyle(2, True, True)
            Tern1.SetTerCharStyle(3, False, True)
            Tern1.TerEditStyle(False, "TickStyle", False, 2, True)
        End If
    End Sub

    ''' <summary>
    ''' Resolves a template path, falling back to an Edit subfolder beside it; for example
    ''' Templates\a.rtf becomes Templates\Edit\a.rtf. Because the path is ByRef, the caller's
    ''' variable holds the Edit path whenever the first file is missing, even when False is
    ''' returned.
    ''' </summary>
    Private Function CheckFileExist(ByRef TemplateFilePath As String) As Boolean
        If File.Exists(TemplateFilePath) = False Then
            TemplateFilePath = Path.GetDirectoryName(TemplateFilePath) & "\Edit\" & Path.GetFileName(TemplateFilePath)
            If File.Exists(TemplateFilePath) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' SpreadsheetGear variant: renders the chart shape itself to a bitmap, so no Excel process or
    ''' clipboard is needed. After each replacement the search starts again at position 0, so
    ''' repeated copies of a key are all filled, up to 11 per key before iLoop exceeds 10.
    ''' </summary>
    Private Sub AddChartsToToc(ByVal WB As SpreadsheetGear.IWorkbook, ByVal Tern1 As SubSystems.TE.Tern)
        Dim ChartKey As String
        Dim DictValue As String
        Dim iLoop As Integer
        Dim ChartName As String
        Dim SheetName As String
        Dim TempPath As String
        Dim SearchIndex As Integer
        Dim ChartImage As SpreadsheetGear.Drawing.Image
        Dim NewTmpImageFileName As String
        Dim FullNewTmpImageFileName As String

        Try
            TempPath = My.Computer.FileSystem.SpecialDirectories.Temp

            For Each ChartKey In ChartCol.Keys
                iLoop = 0
                Do
                    SearchIndex = 0
                    ' Searches for the placeholder from the start of the document; -1 means no
                    ' copy is left.
                    SearchIndex = Tern1.TerSearchReplace2(ChartKey, "", 35, SearchIndex, 0)
                    If SearchIndex > -1 Then
                        ' The span from SearchIndex to SearchIndex + key length - 1 covers exactly
                        ' the placeholder's characters, so the picture goes where the GUID was.
                        Tern1.TerSearchReplace2(String.Empty, String.Empty, TerConst.TER_REPL_REPLACE, SearchIndex, SearchIndex + ChartKey.Length - 1)
                        DictValue = ChartCol(ChartKey)
                        ' SheetName is the text before the first "!", and ChartName is the text
                        ' after the first "]" with the sheet name removed and trimmed;
                        ' "Data![Book.xls]Data Chart 1" gives sheet "Data" and chart "Chart 1".
                        SheetName = Microsoft.VisualBasic.Left(DictValue, InStr(DictValue, "!") - 1)
                        ChartName = Microsoft.VisualBasic.Right(DictValue, Len(DictValue) - InStr(DictValue, "]"))
                        ChartName = Trim(Replace(ChartName, SheetName, ""))
                        ' Needs a shape of exactly that name on the sheet; a missing one throws,
                        ' and the Catch skips all remaining charts for this document.
                        ChartImage = New SpreadsheetGear.Drawing.Image(WB.Worksheets(SheetName).Shapes(ChartName))
                        ' A GUID file name keeps each bitmap's temp file distinct; the file is
                        ' deleted once the picture is inserted.
                        NewTmpImageFileName = Guid.NewGuid.ToString & ".bmp"
                        FullNewTmpImageFileName = TempPath & "\" & NewTmpImageFileName
                        Using ChartBitmap As System.Drawing.Bitmap = ChartImage.GetBitmap
                            ChartBitmap.Save(FullNewTmpImageFileName)
                        End Using
                        System.Threading.Thread.Sleep(10)
                        Tern1.TerInsertPictureFile(FullNewTmpImageFileName, True, 0, True)
                        System.Threading.Thread.Sleep(10)
                        IO.File.Delete(FullNewTmpImageFileName)

                        iLoop += 1
                        If iLoop > 10 Then Exit Do
                    Else
                        Exit Do
                    End If
                Loop

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddChartsToToc", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Current-interop variant: Excel copies the chart onto the clipboard, and TerCommand(630) is
    ''' then issued on the editor. SearchIndex carries over from one key to the next instead of
    ''' restarting at 0, and only the first occurrence of each key is replaced.
    ''' </summary>
    Private Sub AddChartsToToc(ByVal WB As Microsoft.Office.Interop.Excel.Workbook, ByVal Tern1 As SubSystems.TE.Tern)
        Dim ChartKey As String
        Dim DictValue As String
        Dim SearchIndex As Integer
        Dim ChartName As String
        Dim SheetName As String

        Try
            SearchIndex = 0
            For Each ChartKey In ChartCol.Keys
                SearchIndex = Tern1.TerSearchReplace2(ChartKey, "", 35, SearchIndex, 0)
                If SearchIndex > -1 Then
                    Tern1.TerSearchReplace2(String.Empty, String.Empty, TerConst.TER_REPL_REPLACE, SearchIndex, SearchIndex + ChartKey.Length - 1)
                    DictValue = ChartCol(ChartKey)
                    SheetName = Microsoft.VisualBasic.Left(DictValue, InStr(DictValue, "!") - 1)
                    ChartName = Microsoft.VisualBasic.Right(DictValue, Len(DictValue) - InStr(DictValue, "]"))
                    ChartName = Trim(Replace(ChartName, SheetName, ""))

                    RaiseEvent UpdateListBox("Adding " & ChartName & "...")

                    ' Clearing before and after keeps an older clipboard entry from reaching
                    ' TerCommand(630); when the chart cannot be copied, the clipboard holds the
                    ' text NoGraph instead.
                    My.Computer.Clipboard.Clear()
                    GetChartOnClipboard(WB, SheetName, ChartName)
                    Tern1.TerCommand(630)
                    My.Computer.Clipboard.Clear()

                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddChartsToToc", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the current-interop overload, using the Excel9 interop types.
    ''' </summary>
    Private Sub AddChartsToToc(ByVal wb9 As Old.Excel9.Interop.Workbook, ByVal Tern1 As SubSystems.TE.Tern)
        Dim ChartKey As String
        Dim DictValue As String
        Dim SearchIndex As Integer
        Dim ChartName As String
        Dim SheetName As String

        Try
            SearchIndex = 0
            For Each ChartKey In ChartCol.Keys
                SearchIndex = Tern1.TerSearchReplace2(ChartKey, "", 35, SearchIndex, 0)
                If SearchIndex > -1 Then
                    Tern1.TerSearchReplace2(String.Empty, String.Empty, TerConst.TER_REPL_REPLACE, SearchIndex, SearchIndex + ChartKey.Length - 1)
                    DictValue = ChartCol(ChartKey)
                    SheetName = Microsoft.VisualBasic.Left(DictValue, InStr(DictValue, "!") - 1)
                    ChartName = Microsoft.VisualBasic.Right(DictValue, Len(DictValue) - InStr(DictValue, "]"))
                    ChartName = Trim(Replace(ChartName, SheetName, ""))

                    RaiseEvent UpdateListBox("Adding " & ChartName & "...")

                    My.Computer.Clipboard.Clear()
                    GetChartOnClipboard(wb9, SheetName, ChartName)
                    Tern1.TerCommand(630)
                    My.Computer.Clipboard.Clear()

                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddChartsToToc", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each text-block placeholder with the saved RTF found by node name: a TreeNodes row
    ''' of type RTF joined to UserText, whose Answer column is inserted. When no such node exists,
    ''' the placeholder is still removed and nothing is inserted. SearchIndex carries over between
    ''' keys, as in the interop chart overloads.
    ''' </summary>
    Private Sub DoInsertRTF(ByVal Tern1 As SubSystems.TE.Tern)
        Dim SearchIndex As Integer = 0
        Dim DictKey As String
        Dim NoGuid As String = String.Empty
        Dim DictValue As String
        Dim rtfdata As String
        Dim nodeData As DataTable
        Dim row As DataRow

        Try

            For Each DictKey In RTFCol.Keys
                SearchIndex = Tern1.TerSearchReplace2(DictKey, "", 35, SearchIndex, 0)
                If SearchIndex > -1 Then
                    Tern1.TerSearchReplace2(String.Empty, NoGuid, TerConst.TER_REPL_REPLACE, SearchIndex, SearchIndex + DictKey.Length - 1)
                    DictValue = RTFCol.Item(DictKey)
                    ' Single quotes are doubled so the name fits in the SQL literal; O'Brien
                    ' becomes O''Brien.
                    nodeData = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes INNER JOIN UserText ON TreeNodes.NodeID = UserText.NodeID WHERE TreeNodes.NodeName = '" & Replace(DictValue, "'", "''") & "' AND TreeNodes.NodeType = 'RTF'")
                    If nodeData.Rows.Count > 0 Then
                        row = nodeData.Rows.Item(0)
                        ' Only the first matching row is used when several nodes share a name.
                        rtfdata = row("Answer")
                        If Tern1.InsertRtfBuf(rtfdata, -1, -1, True) = True Then
                            RaiseEvent UpdateListBox("Adding " & DictValue)
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DoInsertRTF", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the clipboard bitmap to TempPics\Chart.bmp under the application folder, replacing
    ''' the file each time. It does nothing when the clipboard holds no bitmap, and the TempPics
    ''' folder must already exist for Save to succeed.
    ''' </summary>
    Private Sub SaveImageFromClipboardToFile()
        Dim iData As IDataObject
        Dim thisImage As Image
        If (Clipboard.GetDataObject Is Nothing) = False Then
            iData = Clipboard.GetDataObject
            If iData.GetDataPresent(DataFormats.Bitmap) Then
                thisImage = CType(iData.GetData(DataFormats.Bitmap, True), Image)
                thisImage.Save(Application.StartupPath & "\" & "TempPics" & "\" & "Chart.bmp", System.Drawing.Imaging.ImageFormat.Bmp)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts an on-screen-appearance bitmap of the named chart object on the clipboard. Any failure,
    ''' such as an unknown sheet or chart, is swallowed: ChartName becomes NoGraph for the caller
    ''' and the clipboard holds that text.
    ''' </summary>
    Private Sub GetChartOnClipboard(ByVal WB As Microsoft.Office.Interop.Excel.Workbook, ByVal WorkSheetName As String, ByRef ChartName As String)
        Try
            Dim Sheet As Microsoft.Office.Interop.Excel.Worksheet = WB.Worksheets.Item(WorkSheetName)
            Dim Chart As Microsoft.Office.Interop.Excel.ChartObject = Sheet.ChartObjects(ChartName)

            Chart.CopyPicture(Microsoft.Office.Interop.Excel.XlPictureAppearance.xlScreen, Microsoft.Office.Interop.Excel.XlCopyPictureFormat.xlBitmap)

        Catch ex As Exception
            ChartName = "NoGraph"
            My.Computer.Clipboard.SetText(ChartName)
        End Try
    End Sub

    ''' <summary>
    ''' Excel9 interop version of the same copy, with the same NoGraph fallback.
    ''' </summary>
    Private Sub GetChartOnClipboard(ByVal wb9 As Old.Excel9.Interop.Workbook, ByVal WorkSheetName As String, ByRef ChartName As String)
        Try
            Dim Sheet As Old.Excel9.Interop.Worksheet = wb9.Worksheets.Item(WorkSheetName)
            Dim Chart As Old.Excel9.Interop.ChartObject = Sheet.ChartObjects(ChartName)

            Chart.CopyPicture(Old.Excel9.Interop.XlPictureAppearance.xlScreen, Old.Excel9.Interop.XlCopyPictureFormat.xlBitmap)

        Catch ex As Exception
            ChartName = "NoGraph"
            My.Computer.Clipboard.SetText(ChartName)
        End Try
    End Sub

    ''' <summary>
    ''' Merge callback for toc: only a name with exactly one "!" is looked up, and every other name
    ''' or any error yields NoData. It always returns True. Progress is sent only for plain values,
    ''' since chart and text-block lookups return GUIDs.
    ''' </summary>
    Private Function toc_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles toc.MergeData
        Dim IsChartOrRTF As Boolean

        Try
            data = ""
            If CountOccurencies(name, "!") = 1 Then
                data = GetMergeData(name, IsChartOrRTF)
                If IsChartOrRTF = False Then RaiseEvent UpdateListBox("Adding " & data & "...")
            Else
                data = "NoData"
            End If
            Return True
        Catch ex As Exception
            data = "NoData"
            RaiseEvent UpdateListBox("Adding " & data & "...")
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Counts matches by making each one a character longer and measuring the growth; "A!B!C" (5
    ''' characters) becomes "A!*B!*C" (7), giving 2.
    ''' </summary>
    Private Function CountOccurencies(ByVal source As String, _
                         ByVal search As String) As Integer
        Return Len(Replace(source, search, search & "*")) - Len(source)
    End Function

    ''' <summary>
    ''' Resolves one merge field. A name containing ".xls]" is a chart and a name ending in .rtf in
    ''' any case is a text block. Both are recorded under a new GUID, which is returned as the
    ''' field's text for AddChartsToToc or DoInsertRTF to replace later. Any other name is
    ''' Sheet!Range: detail sheets read data tables, NONTABLE gives the date or the selected node
    ''' name, and other sheets read the open workbook. Failures return NoData.
    ''' </summary>
    Public Function GetMergeData(ByVal sMergeField As String, ByRef IsChartOrRTF As Boolean) As String
        Dim DataRow As DataRow
        Dim Range, SheetName, GuidStr, newcolumn As String
        Dim CurValue As String
        Dim WkSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim WkSheet9 As Old.Excel9.Interop.Worksheet
        Dim data As String
        Dim SPWorksheet As SpreadsheetGear.IRange

        Try
            If InStr(sMergeField, ".xls]") > 0 Then
                GuidStr = Guid.NewGuid.ToString
                ' ChartCol must already exist; a new GUID per call gives each field occurrence its
                ' own key, even for the same chart.
                ChartCol.Add(GuidStr, sMergeField)
                IsChartOrRTF = True
                Return GuidStr
            End If
            If sMergeField.ToUpper.EndsWith(".RTF") = True Then
                ' Takes the text between the first "!" and the four-character extension;
                ' "Blocks!Intro.rtf" gives "Intro".
                CurValue = sMergeField.Substring(InStr(sMergeField, "!"), sMergeField.Length - InStr(sMergeField, "!") - 4)
                GuidStr = Guid.NewGuid.ToString
                RTFCol.Add(GuidStr, CurValue)
                IsChartOrRTF = True
                Return GuidStr
            End If

            ' Splits at the first "!"; "Data!B4" gives sheet "Data" and range "B4".
            SheetName = Microsoft.VisualBasic.Left(sMergeField, InStr(sMergeField, "!") - 1)
            Range = Microsoft.VisualBasic.Right(sMergeField, Len(sMergeField) - InStr(sMergeField, "!"))

            ' R1C1 references become A1. For "R5C3", the text after the first C is "3", giving
            ' "C"; then "C" plus "5C3" is "C5C3", which is cut before the C found after the column
            ' letters, giving "C5".
            If Range Like "R*C*" Then
                GuidStr = Microsoft.VisualBasic.Right(Range, Len(Range) - InStr(Range, "C"))
                newcolumn = ColumnToLetters(CInt(Val(GuidStr)))
                Range = newcolumn & Microsoft.VisualBasic.Right(Range, Len(Range) - 1)
                Range = Microsoft.VisualBasic.Left(Range, InStr(Len(newcolumn) + 1, Range, "C") - 1)
            End If

            IsChartOrRTF = False

            If SheetName.ToUpper <> "NONTABLE" Then
                ' Range is used as a column name in the first row of the chosen table, so
                ' ClientDetails!Name reads column Name. Consultant editions read client and
                ' company fields from IMDClientDetailsDtTable and consultant fields from
                ' GINIConsultantDetailsDtTable. Other editions read client and company fields from
                ' GINICompanyDetailsDtTable and return NoData for consultant fields.
                If SheetName.ToUpper = "CLIENTDETAILS" Or SheetName.ToUpper = "COMPANYDETAILS" Or SheetName.ToUpper = "CONSULTANTDETAILS" Then
                    ' IsNewPiracy only chooses where the edition is read from, the MDI parent's
                    ' activation data when True and MyAppInfo otherwise; the table choice is the
                    ' same in both branches.
                    If IsNewPiracy = True Then  'Fix for 3324. See clsGINI.SaveToIMDFile()
                        If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Then
                            If SheetName.ToUpper = "CLIENTDETAILS" Or SheetName.ToUpper = "COMPANYDETAILS" Then
                                DataRow = IMDClientDetailsDtTable.Rows(0)
                                Return DataRow.Item(Range)
                            ElseIf SheetName.ToUpper = "CONSULTANTDETAILS" Then
                                DataRow = GINIConsultantDetailsDtTable.Rows(0)
                                Return DataRow.Item(Range)
                            Else
                                Return "NoData"
                            End If
                        Else
                            If SheetName.ToUpper = "COMPANYDETAILS" Or SheetName.ToUpper = "CLIENTDETAILS" Then
                                DataRow = GINICompanyDetailsDtTable.Rows(0)
                                Return DataRow.Item(Range)
                            Else
                                Return "NoData"
                            End If
                        End If
                    Else
                        If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                            If SheetName.ToUpper = "CLIENTDETAILS" Or SheetName.ToUpper = "COMPANYDETAILS" Then
                                DataRow = IMDClientDetailsDtTable.Rows(0)
                                Return DataRow.Item(Range)
                            ElseIf SheetName.ToUpper = "CONSULTANTDETAILS" Then
                                DataRow = GINIConsultantDetailsDtTable.Rows(0)
                                Return DataRow.Item(Range)
                            Else
                                Return "NoData"
                            End If
                        Else
                            If SheetName.ToUpper = "COMPANYDETAILS" Or SheetName.ToUpper = "CLIENTDETAILS" Then
                                DataRow = GINICompanyDetailsDtTable.Rows(0)
                                Return DataRow.Item(Range)
                            Else
                                Return "NoData"
                            End If
                        End If

                    End If

                Else

                    ' Cells are read through Text, the value as displayed with its number format.
                    ' In SpreadsheetGear an empty cell gives "", and an unknown sheet or bad range
                    ' gives NoData.
                    Try
                        If excelVersion = 1 Then
                            WkSheet9 = _wb9.Worksheets.Item(SheetName)
                            data = WkSheet9.Range(Range).Text
                        ElseIf excelVersion > 1 Then
                            WkSheet = WB.Worksheets.Item(SheetName)
                            data = WkSheet.Range(Range).Text
                        Else
                            SPWorksheet = NewWB.Worksheets(SheetName).Cells
                            If SPWorksheet(Range).Value Is Nothing Then
                                data = ""
                            Else
                                data = SPWorksheet(Range).Text
                            End If
                        End If
                        Return data
                    Catch ex As Exception
                        Return "NoData"
                    End Try
                End If
            Else
                ' TDATE gives today's date as a long date string in the current culture.
                If Range.ToUpper = "TDATE" Then
                    Return Now.Date.ToLongDateString
                ElseIf Range.ToUpper = "NODENAME" Then
                    '*** Change coded for 4488. Return NoData when tree node is not selectted. ***
                    If Not m_ParentForm.TreeControl1.SelectedNode Is Nothing Then
                        Return m_ParentForm.TreeControl1.SelectedNode.Text
                    Else
                        Return "NoData"
                    End If
                End If
            End If

        Catch ex As Exception
            Return "NoData"
        End Try
    End Function

    ''' <summary>
    ''' Converts a 1-based column number to letters: 1 to 26 give A to Z, larger values give two
    ''' letters. For 28, (27 \ 26) + 64 = 65 is "A" and (27 Mod 26) + 65 = 66 is "B", so "AB". The
    ''' two-letter form reaches 702, which gives "ZZ".
    ''' </summary>
    Private Function ColumnToLetters(ByVal iColumn As Integer) As String
        Dim letter1 As String
        Dim letter2 As String
        Dim letter As String

        If iColumn < 27 Then
            letter = Chr(64 + iColumn)
        Else
            letter1 = Chr(Int((iColumn - 1) \ 26) + 64)
            letter2 = Chr(((iColumn - 1) Mod 26) + 65)
            letter = letter1 & letter2
        End If

        ColumnToLetters = letter
    End Function

    ''' <summary>
    ''' m_RTFInst is created here, before ParentForm can pass the form to it, and it writes
    ''' templates to the user's temp folder.
    ''' </summary>
    Public Sub New()
        m_RTFInst = New clsRTF(My.Computer.FileSystem.SpecialDirectories.Temp)
    End Sub


    ''' <summary>
    ''' Clears the given editor, then loads a .docx with ReadTerFile or inserts an .rtf. Only when
    ''' loading worked does it merge: new ChartCol and RTFCol, the merge fields (answered by that
    ''' editor's MergeData handler), charts, then text blocks. A path with neither extension is left
    ''' unloaded and unmerged.
    ''' </summary>
    Private Sub LoadTemplateAndMerge(ByVal TempRTFFilePath As String, ByRef tmpToc As SubSystems.TE.Tern)
        Dim LoadTemplateSuccessed As Boolean = False
        Try
            tmpToc.Data = ""

            If TempRTFFilePath.Contains(".docx") = True Then
                If tmpToc.ReadTerFile(TempRTFFilePath) = True Then
                    LoadTemplateSuccessed = True
                End If
            ElseIf TempRTFFilePath.Contains(".rtf") = True Then
                If tmpToc.TerInsertRtfFile(TempRTFFilePath, -1, -1, True) = True Then
                    LoadTemplateSuccessed = True
                End If
            End If

            If LoadTemplateSuccessed = True Then
                ' New dictionaries per template, so placeholders from earlier templates are never
                ' searched for in this one.
                ChartCol = New Dictionary(Of String, String)
                RTFCol = New Dictionary(Of String, String)
                tmpToc.TerMergeFields("MergeFields", "MergeData", True)

                If excelVersion = 1 Then
                    AddChartsToToc(_wb9, tmpToc)
                ElseIf excelVersion > 1 Then
                    AddChartsToToc(WB, tmpToc)
                Else
                    AddChartsToToc(NewWB, tmpToc)
                End If

                ' Text blocks come after charts; each pass searches the editor only for its own
                ' GUID keys.
                DoInsertRTF(tmpToc)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadTemplateAndMerge (New)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the editor overload but always on temp_toc, and it saves the merged result back
    ''' to disk. For a .docx the ByRef path is changed to the .rtf name, so report.docx becomes
    ''' report.rtf and the caller gets the file that was written.
    ''' </summary>
    Private Sub LoadTemplateAndMerge(ByRef TempRTFFilePath As String)
        Try
            temp_toc.Data = ""
            Dim LoadTemplateSuccessed As Boolean = False
            Dim IsDOCX As Boolean = False
            If TempRTFFilePath.Contains(".docx") = True Then
                If temp_toc.ReadTerFile(TempRTFFilePath) = True Then
                    LoadTemplateSuccessed = True
                End If
                IsDOCX = True
            ElseIf TempRTFFilePath.Contains(".rtf") = True Then
                If temp_toc.TerInsertRtfFile(TempRTFFilePath, -1, -1, True) = True Then
                    LoadTemplateSuccessed = True
                End If
            End If

            If LoadTemplateSuccessed = True Then
                ChartCol = New Dictionary(Of String, String)
                RTFCol = New Dictionary(Of String, String)
                temp_toc.TerMergeFields("MergeFields", "MergeData", True)
                If excelVersion = 1 Then
                    AddChartsToToc(_wb9, temp_toc)
                ElseIf excelVersion > 1 Then
                    AddChartsToToc(WB, temp_toc)
                Else
                    AddChartsToToc(NewWB, temp_toc)
                End If

                DoInsertRTF(temp_toc)

                If IsDOCX = True Then
                    ' Drops the last four characters, "docx", keeping the dot before "rtf" is
                    ' appended.
                    TempRTFFilePath = TempRTFFilePath.Substring(0, TempRTFFilePath.Length - 4) & "rtf"
                End If
                temp_toc.SaveTerFile(TempRTFFilePath)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadTemplateAndMerge", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Merge callback for temp_toc, behaving like toc_MergeData: exactly one "!" is required, other
    ''' names and errors give NoData, and True is always returned.
    ''' </summary>
    Private Function temp_toc_MergeData(ByVal Sender As Object, ByVal name As String, ByRef data As String) As Boolean Handles temp_toc.MergeData
        Dim IsChartOrRTF As Boolean
        Try
            data = ""
            If CountOccurencies(name, "!") = 1 Then
                data = GetMergeData(name, IsChartOrRTF)
                If IsChartOrRTF = False Then RaiseEvent UpdateListBox("Adding " & data & "...")
            Else
                data = "NoData"
            End If
            Return True
        Catch ex As Exception
            data = "NoData"
            RaiseEvent UpdateListBox("Adding " & data & "...")
            Return True
        End Try
    End Function


End Class
