Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Generates the manual into an editor control on the main form. The caller sets MainForm (and
''' SelHTMLFilePath for HTML output), then calls GenerateManual. The progress dialog's RunManual
''' event builds the rows, inserts every field, and finishes either as an RTF document shown in the
''' main form or as HTML files opened by the timer. Landscape, heading and title state is kept in
''' fields across the per-row calls, so rows must be processed in order.
''' </summary>
Public Class clsManual

#Region " Form Declarations "
    ''' <summary>
    ''' Modal progress dialog. Its RunManual event drives the whole generation, and
    ''' PopulateTocWindow advances its ProgressBar1 one step per row.
    ''' </summary>
    Private WithEvents m_ManualProg As frmProgBar
#End Region

#Region " Variables "

    Private m_MainForm As frmMain
    ''' <summary>
    ''' Cast from the main form's MdiParent when MainForm is set. It is used only to read the
    ''' activation edition in GetHeaderFooterConfig.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    Private m_SelStyleFilePath As String 'Set the style path for the report generated and SSE Report

    'Additional variables for rtf Manual
    Private m_CurInsHeader As String
    ''' <summary>
    ''' Style ids returned when "heading 1" and "heading 2" are opened for editing in
    ''' InsertFieldToTocWin. They are applied to the inserted section and question title ranges
    ''' right after insertion.
    ''' </summary>
    Private m_heading1_Id As Integer
    Private m_heading2_Id As Integer
    ''' <summary>
    ''' Byte limit for the TempGenReport folder. Once the total size of its files exceeds
    ''' 50,000,000, AdjustTempGenReportDirSize deletes copies until it no longer does.
    ''' </summary>
    Private TempGenRepDirCapacity As Long = 50000000
    ''' <summary>
    ''' Set when row 0 is the title row. Together with m_IsTitleBlank it decides whether
    ''' InsertHDR_FTR leaves the first section without header and footer. It is not reset inside
    ''' this class.
    ''' </summary>
    Private m_IsFirstPageTitle As Boolean
    ''' <summary>
    ''' Set when the title row exists but is marked not to be inserted, so no title section is
    ''' produced and headers start at the first section.
    ''' </summary>
    Private m_IsTitleBlank As Boolean

    'Additional variables for Html Manual
    Private m_SelHTMLFilePath As String
    ''' <summary>
    ''' Enabled only after an HTML run, so the generated page is opened once the progress dialog has
    ''' closed.
    ''' </summary>
    Private WithEvents m_Timer1 As Timer
    ''' <summary>
    ''' Line and column where the last question title was inserted. If the following answer contains
    ''' a landscape page, a section break is placed here so the title moves into the landscape
    ''' section with its answer. Both are reset to 0 after use.
    ''' </summary>
    Private m_QTitleLine As Integer
    Private m_QTitleCol As Integer
    ''' <summary>
    ''' m_CurSecHasLandscape reflects the answer just inserted, and m_PrevSecHasLandscape carries it
    ''' to the next row. There it suppresses page breaks and a second section break, because a
    ''' landscape answer already ends in its own section break.
    ''' </summary>
    Private m_CurSecHasLandscape As Boolean
    Private m_PrevSecHasLandscape As Boolean

    Private Enum HTRFTRShow As Integer
        Yes = 1
        No = 0
    End Enum

    ''' <summary>
    ''' Settings for a header or footer read from configuration: whether to show it, and the text,
    ''' with a company, client or consultant name possibly appended.
    ''' </summary>
    Private Structure RepHDRFTR
        Dim Show As HTRFTRShow

        Dim Text As String
    End Structure

    Private Header As RepHDRFTR
    Private Footer As RepHDRFTR
    ''' <summary>
    ''' Whether page numbers go into each section's footer; read from the third configuration row by
    ''' GetPageNumConfig.
    ''' </summary>
    Private PgNumShow As Boolean

    ''' <summary>
    ''' Chosen in the constructor. False builds the RTF manual in MTern; True builds HTML from
    ''' HtmlTern and opens it in the browser afterwards.
    ''' </summary>
    Private m_IsHTML As Boolean

#End Region

#Region " Properties "
    ''' <summary>
    ''' Must be set before GenerateManual, since every step reads the editors, database and controls
    ''' through this form. The MDI parent is cast here, and an exception follows if it is not an
    ''' MDIParent1.
    ''' </summary>
    Public WriteOnly Property MainForm() As frmMain
        Set(ByVal value As frmMain)
            m_MainForm = value
            Me.m_MDIParent1Form = CType(m_MainForm.MdiParent, MDIParent1)
        End Set
    End Property

    Public WriteOnly Property SelStyleFilePath() As String
        Set(ByVal value As String)
            m_SelStyleFilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Appends "\HTMLRepGen" to the given folder, then either deletes that folder's files
    ''' (subfolders stay) or creates it, so old section and question pages never mix with new ones.
    ''' Set it before an HTML run, because every .htm file is written under this path.
    ''' </summary>
    Public WriteOnly Property SelHTMLFilePath() As String
        Set(ByVal value As String)
            m_SelHTMLFilePath = value
            m_SelHTMLFilePath = m_SelHTMLFilePath & "\HTMLRepGen"
            If Directory.Exists(m_SelHTMLFilePath) = True Then
                'Delete all the files in the "HTMLRepGen" folder before writing new files
                Dim f As String
                For Each f In Directory.GetFiles(m_SelHTMLFilePath)
                    File.Delete(f)
                Next
            Else
                Directory.CreateDirectory(m_SelHTMLFilePath)
            End If
        End Set
    End Property
#End Region

#Region " Methods/Functions "

    ''' <summary>
    ''' Blocks on the modal dialog. All generation happens in the dialog's RunManual handler, and
    ''' the reference is cleared once the dialog returns.
    ''' </summary>
    Public Sub GenerateManual()
        m_ManualProg = New frmProgBar
        m_ManualProg.ShowDialog()
        m_ManualProg.Dispose()
        m_ManualProg = Nothing
    End Sub

    ''' <summary>
    ''' Runs the generation chosen by m_IsHTML. For RTF it loads header, footer and page-number
    ''' settings first, because InsertHDR_FTR needs them at the end of PopulateTocWindow; it then
    ''' moves the finished MTern into APanel and rearranges the main form around it. For HTML it
    ''' only builds the files and enables the timer, so the browser is launched after the dialog has
    ''' closed.
    ''' </summary>
    Private Sub m_ManualProg_RunManual() Handles m_ManualProg.RunManual
        Try
            If m_IsHTML = False Then
                GetHeaderFooterConfig()
                GetPageNumConfig()

                ' Builds the whole manual into MTern; the UI steps below run only after it
                ' returns.
                Call PopulateTocWindow(m_MainForm.MTern)

                ' TmpPanel stays visible while the editor is saved and moved into APanel, and is
                ' hidden again once the layout is rearranged.
                m_MainForm.TmpPanel.Visible = True
                m_MainForm.dockingManager.HideContent(m_MainForm.c1)
                m_MainForm.MTern.TerPosPage(0)


                ' The backup copy in TempGenReport is skipped for the demo version.
                If IsDemoVersion = False Then
                    Call SaveTempGenReport()
                End If

                m_MainForm.APanel.Controls.Clear()

                m_MainForm.ATableLayoutPanel.RowStyles(0).Height = 31
                m_MainForm.ATableLayoutPanel.RowStyles(1).Height = 31

                ' Refills the style combo from MTern's styles, which now include the heading and
                ' toc styles added during generation.
                Call PopulateStyleComboBox()

                m_MainForm.APanel.Controls.Add(m_MainForm.MTern)

                m_MainForm.MTern.Dock = DockStyle.Fill

                m_MainForm.ExportReportToolStripMenuItem.Enabled = True

                m_MainForm.TabControl1.SelectedIndex = 1
                m_MainForm.SplitContainer2.Panel1Collapsed = True
                m_MainForm.TabControlA.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
                m_MainForm.TmpPanel.Visible = False

                Threading.Thread.Sleep(1000)
            Else
                Call PopulateTocWindow(Me.m_MainForm.HtmlTern)
                Threading.Thread.Sleep(1000)
            End If

            ' Closed here on the normal path. The Finally block closes it again only if it has not
            ' been disposed, which also covers the error path.
            m_ManualProg.Close()

            If m_IsHTML = True Then
                ' The timer's Tick handler disables it before opening the generated start page, so
                ' it fires once.
                m_Timer1.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in m_ManualProg_RunManual", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not m_ManualProg.IsDisposed Then
                m_ManualProg.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills Tern1 with the manual. It gets the row table, makes sure row 0 is a title row, and
    ''' inserts each row through InsertRecToTocWin. It then places the table of contents and
    ''' finishes by saving HTML or by applying margins, headers and footers to the RTF. In framed
    ''' HTML mode it also writes the navigation menu to left.htm as rows are processed.
    ''' </summary>
    Private Sub PopulateTocWindow(ByVal Tern1 As SubSystems.TE.Tern)
        Dim sectno, seqsectno, sectcount As Integer
        Dim sectflag As Boolean
        Dim i As Integer
        Dim IsTitleDiff As Boolean
        Dim ChtRowPg As Integer
        Dim ChtRowCol As Integer
        Dim LeftHTML As System.IO.StreamWriter = Nothing

        Try
            ' KeepGoing acts as a single-run gate. The method exits when it is False and clears it
            ' before working, so a second call does nothing until other code sets it again.
            If PlanSet.PlanSettings.KeepGoing = False Then
                Exit Sub
            End If

            PlanSet.PlanSettings.KeepGoing = False

            ' Framed HTML needs the menu file opened before any row is written. A Nothing stream
            ' aborts the run into the Catch.
            If (PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True) Then
                LeftHTML = Me.GetLeftHTMStreamW()
                If LeftHTML Is Nothing Then Throw New Exception
            End If

            Dim NewDtTable As DataTable = Nothing
            ' An empty table makes Rows(0) below throw, and the Catch reports it.
            Me.GetFormattedDataTable(NewDtTable)
            If NewDtTable Is Nothing Then Exit Sub

            ' When the first answered question is not titled "Title", a placeholder title row is
            ' put first so row 0 is always treated as the title. It has NodeID 9999, empty
            ' content, and the header copied from the first row. IsTitleDiff records this for the
            ' cursor commands run before saving the RTF.
            If NewDtTable.Rows(0).Item("QuestionTitle").ToString.ToUpper() <> "TITLE" Then
                IsTitleDiff = True
                Dim newRw As DataRow
                newRw = NewDtTable.NewRow
                newRw("NodeID") = 9999
                newRw("Header") = NewDtTable.Rows(0).Item("Header").ToString
                newRw("QuestionTitle") = "Title"
                newRw("Question") = ""
                newRw("Filedata") = ""
                newRw("InsertSample") = True
                NewDtTable.Rows.InsertAt(newRw, 0)
            End If

            ' One step per row, plus one final step after saving. For example, 10 rows give
            ' Maximum 11; after the loop i equals 10, so the last assignment sets 11.
            m_ManualProg.ProgressBar1.Maximum = NewDtTable.Rows.Count + 1
            m_ManualProg.ProgressBar1.Step = 1
            m_ManualProg.ProgressBar1.Style = ProgressBarStyle.Continuous

            For i = 0 To NewDtTable.Rows.Count - 1
                If PlanSet.PlanSettings.AnswersOnly = True Then
                    ' The title row is inserted, then a section break is added and the new
                    ' section's orientation and options are set. The title thus sits alone in the
                    ' first section, which InsertHDR_FTR relies on to skip that section.
                    If i = 0 And NewDtTable.Rows(i).Item("QuestionTitle").ToString.ToUpper = "TITLE" Then
                        m_IsFirstPageTitle = True
                        If NewDtTable.Rows(i).Item("InsertSample") = True Then
                            Call InsertRecToTocWin(NewDtTable.Rows(i), i, Tern1, LeftHTML)
                            Tern1.TerSectBreak()
                            Tern1.TerSetSectOrient(True, True)
                            Tern1.TerGetSectInfo(seqsectno, sectno, sectflag, sectcount)
                            Tern1.TerSetSectEx(seqsectno, sectno, True, 1)
                        Else
                            m_IsTitleBlank = True
                        End If
                    Else
                        ' In answers-only mode a row is inserted only when its InsertSample flag
                        ' is True. The next row is passed along so page breaks can account for a
                        ' following landscape answer.
                        If NewDtTable.Rows(i).Item("InsertSample") = True Then
                            If (i + 1) < NewDtTable.Rows.Count Then
                                Call InsertRecToTocWin(NewDtTable.Rows(i), i, Tern1, LeftHTML, NewDtTable.Rows(i + 1))
                            Else
                                Call InsertRecToTocWin(NewDtTable.Rows(i), i, Tern1, LeftHTML)
                            End If
                        End If
                    End If
                Else
                    If i = 0 And NewDtTable.Rows(i).Item("QuestionTitle").ToString.ToUpper = "TITLE" Then
                        m_IsFirstPageTitle = True
                        If NewDtTable.Rows(i).Item("InsertSample") = True Then
                            Call InsertRecToTocWin(NewDtTable.Rows(i), i, Tern1, LeftHTML)
                            Tern1.TerSectBreak()
                            Tern1.TerSetSectOrient(True, True)
                            Tern1.TerGetSectInfo(seqsectno, sectno, sectflag, sectcount)
                            Tern1.TerSetSectEx(seqsectno, sectno, True, 1)
                        Else
                            m_IsTitleBlank = True
                        End If
                    ElseIf (i + 1) < NewDtTable.Rows.Count Then
                        ' Outside answers-only mode every row is inserted regardless of
                        ' InsertSample, though InsertRecToTocWin still checks the flag before
                        ' inserting the answer.
                        Call InsertRecToTocWin(NewDtTable.Rows(i), i, Tern1, LeftHTML, NewDtTable.Rows(i + 1))
                    Else
                        Call InsertRecToTocWin(NewDtTable.Rows(i), i, Tern1, LeftHTML)
                    End If
                End If

                ' The table-of-contents heading goes right after the title. If there is no title
                ' section, a page break separates it from what came before. The cursor position
                ' after the heading is kept so TerInsertToc can later put the table there, once
                ' all headings exist.
                If i = 0 Then
                    If PlanSet.PlanSettings.TOC = True Then
                        If (PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True) = False Then
                            If PlanSet.Section.Display = True Or PlanSet.QuestionHeader.Display = True Then
                                If m_IsFirstPageTitle = False Then
                                    Tern1.TerPageBreak()
                                End If
                                Call Me.InsertFieldToTocWin("Table of Contents", PlanSet.TOC_Heading, Tern1)
                                Tern1.GetTerCursorPos(ChtRowPg, ChtRowCol)
                                Tern1.TerPageBreak()
                            End If
                        End If
                    End If
                End If

                m_ManualProg.ProgressBar1.Value = i + 1
            Next

            ' Closes the last submenu span and the body opened by GetLeftHTMStreamW.
            If PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True Then
                LeftHTML.WriteLine("</span>")
                LeftHTML.WriteLine("</div>")
                LeftHTML.WriteLine("</BODY>")
                LeftHTML.WriteLine("</HTML>")
            End If

            'Reset the m_CurInsHeader 
            m_CurInsHeader = String.Empty

            ' Inserted after all rows so the table covers every heading. The toc styles are then
            ' restyled only for the heading levels that are displayed: toc 1 for section headings,
            ' toc 2 for question titles.
            If PlanSet.PlanSettings.TOC = True Then
                If (PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True) = False Then
                    If PlanSet.Section.Display = True Or PlanSet.QuestionHeader.Display = True Then
                        Tern1.SetTerCursorPos(ChtRowPg, ChtRowCol, True)
                        Tern1.TerInsertToc(True)
                    End If

                    If PlanSet.Section.Display = True And PlanSet.QuestionHeader.Display = False Then
                        Call EditTocNStyle("toc 1", Tern1)
                    ElseIf PlanSet.Section.Display = False And PlanSet.QuestionHeader.Display = True Then
                        Call EditTocNStyle("toc 2", Tern1)
                    ElseIf PlanSet.Section.Display = True And PlanSet.QuestionHeader.Display = True Then
                        Call EditTocNStyle("toc 1", Tern1)
                        Call EditTocNStyle("toc 2", Tern1)
                    End If
                End If
            End If

            ' Unframed HTML saves the whole document as Manual.htm. Framed HTML needs nothing
            ' more, because each page was saved per row. Output format 4 is used for every .htm
            ' save here, and 2 for every .rtf save.
            If PlanSet.PlanSettings.HTML = True Then
                If PlanSet.PlanSettings.Frames = True Then

                Else
                    Tern1.TerRepaginate()
                    Tern1.TerPosPage(0)
                    Tern1.TerSetOutputFormat(4)
                    Tern1.SaveTerFile(m_SelHTMLFilePath & "\Manual.htm")
                End If
            Else
                'Added for inserting Header and Footer and Set margin in each section
                Call SetMarginsOfAllSections(Tern1)
                ' Headers and footers are removed from MTern, whatever Tern1 is, before new ones
                ' are written for each section.
                Call RemoveHDR_FTRInSSE()
                Call InsertHDR_FTR(Tern1)

                Tern1.TerRepaginate()
                Tern1.TerPosPage(0)
                ' Runs only when a placeholder title row was added.
                If IsTitleDiff = True Then
                    Tern1.SetTerCursorPos(1, 0)
                    Tern1.TerCommand(606)
                    Tern1.TerCommand(606)
                End If
                Tern1.TerSetOutputFormat(2)

                'This is repair to avoid the error "File Locked" when ThreadPool is used (if this code runs in seperate thread).
                Dim rtfFile As String = System.Guid.NewGuid.ToString
                Tern1.SaveTerFile(TmpRTFSavedPath & "\" & rtfFile & ".rtf")

                Tern1.ReadTerFile(TmpRTFSavedPath & "\" & rtfFile & ".rtf")
                If System.IO.File.Exists(TmpRTFSavedPath & "\" & rtfFile & ".rtf") = True Then
                    System.IO.File.Delete(TmpRTFSavedPath & "\" & rtfFile & ".rtf")
                End If

                Tern1.Focus()
            End If

            ' After the loop i equals Rows.Count, so this fills the bar to its Maximum.
            m_ManualProg.ProgressBar1.Value = i + 1

            If PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True Then
                LeftHTML.Flush()
                LeftHTML.Close()
                LeftHTML = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateTocWindow", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Ensures left.htm is closed even when an error stops the run; on success it was
            ' already closed and set to Nothing.
            If PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True Then
                If LeftHTML IsNot Nothing Then LeftHTML.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the table of answered questions. Top-level tree nodes (PNodeID 0, except 'Available
    ''' Sheets') become headers in NodeOrder, and their direct RTF children become rows in
    ''' NodeOrder; deeper levels are not visited. A child is kept only if its UserText answer is
    ''' non-null and non-empty and, once loaded into TempTern, has a word count above zero. A blank
    ''' formatted answer is therefore dropped.
    ''' </summary>
    Public Sub GetFormattedDataTable(ByRef NewDtTable As DataTable)
        Dim RowHolder As DataRow
        Dim TempRow1 As DataRow
        Dim TempRow2 As DataRow
        Dim NewColumn As DataColumn
        Dim i, j, wc As Integer

        Dim DtCMDS1 As DataTable = Nothing
        Dim DtCMDS2 As DataTable = Nothing
        Try
            DtCMDS1 = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeOrder ASC")
            DtCMDS2 = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM UserText")

            Dim result() As DataRow = DtCMDS1.Select("PNodeID = 0 AND NodeName <> 'Available Sheets'", "NodeOrder ASC")
            Dim childresulta(), childresultb() As DataRow

            'Create NewDtTable structure
            NewDtTable = New DataTable()
            NewColumn = New DataColumn()
            NewColumn.DataType = System.Type.GetType("System.Int32")
            NewColumn.ColumnName = "NodeID"
            NewDtTable.Columns.Add(NewColumn)

            NewColumn = New DataColumn()
            NewColumn.DataType = System.Type.GetType("System.String")
            NewColumn.ColumnName = "Header"
            NewDtTable.Columns.Add(NewColumn)

            NewColumn = New DataColumn()
            NewColumn.DataType = System.Type.GetType("System.String")
            NewColumn.ColumnName = "QuestionTitle"
            NewDtTable.Columns.Add(NewColumn)

            NewColumn = New DataColumn()
            NewColumn.DataType = System.Type.GetType("System.String")
            NewColumn.ColumnName = "Question"
            NewDtTable.Columns.Add(NewColumn)

            NewColumn = New DataColumn()
            NewColumn.DataType = System.Type.GetType("System.String")
            NewColumn.ColumnName = "Filedata"
            NewDtTable.Columns.Add(NewColumn)

            'Add a new column with a value True which needs to be changed programatically later 
            'if the particular node is to be inserted in the manual, the ultimate objective 
            'in this section being selecting the records from the tree nodes which have nodetype still rtf 
            'if they have empty record(Usertext field answer field) it don't write them to the manual
            NewColumn = New DataColumn()
            NewColumn.DataType = System.Type.GetType("System.Boolean")
            NewColumn.ColumnName = "InsertSample"
            NewDtTable.Columns.Add(NewColumn)

            'Insert rows selected from TreeNodes to the datatable
            For i = 0 To result.GetLength(0) - 1
                TempRow1 = result(i)
                childresulta = DtCMDS1.Select("PNodeID = " & TempRow1("NodeID"), "NodeOrder ASC")

                For j = 0 To childresulta.GetLength(0) - 1
                    TempRow2 = childresulta(j)
                    If TempRow2("NodeType").ToString.ToUpper = "RTF" Then
                        childresultb = DtCMDS2.Select("NodeID = " & TempRow2("NodeID"))

                        ' Takes the first UserText row for the node. A node with no UserText row
                        ' throws here; the Catch shows the error, and the caller receives Nothing.
                        RowHolder = childresultb(0)
                        If IsDBNull(RowHolder("Answer")) = False AndAlso String.IsNullOrEmpty(RowHolder("Answer")) = False Then
                            m_MainForm.TempTern.Data = RowHolder("Answer")

                            wc = m_MainForm.TempTern.TerGetWordCount(1)
                            If wc > 0 Then
                                Dim newRow As DataRow
                                newRow = NewDtTable.NewRow
                                newRow("NodeID") = TempRow2("NodeID")
                                newRow("Header") = TempRow1("NodeName")
                                newRow("QuestionTitle") = TempRow2("NodeName")
                                newRow("Question") = RowHolder("Question")
                                ' Every row added here ends up with InsertSample True. The column
                                ' exists so the title placeholder and answers-only mode can test
                                ' it.
                                newRow("InsertSample") = False
                                newRow("Filedata") = RowHolder("Answer")
                                newRow("InsertSample") = True

                                NewDtTable.Rows.Add(newRow)
                            End If
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetFormattedDataTable", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            NewDtTable = Nothing
        Finally
            If DtCMDS1 IsNot Nothing Then
                DtCMDS1.Dispose()
                DtCMDS1 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This procedure is called to insert a record in the manual window
    ''' </summary>
    ''' <param name="dtRow"></param>
    ''' <param name="rowIndex"></param>
    ''' <remarks></remarks>
    Private Sub InsertRecToTocWin(ByVal dtRow As DataRow, ByVal rowIndex As Integer, _
    ByVal Tern1 As SubSystems.TE.Tern, ByVal LeftHTM As System.IO.StreamWriter, Optional ByVal NextDtRow As DataRow = Nothing)
        ' Detects a change of header to start a new section: a page break, the section heading and
        ' a menu entry. It then inserts the question title, question text and answer, and chooses
        ' page breaks from the landscape content of this row and the next. In framed HTML mode,
        ' whatever was written is saved as its own .htm file and the editor is cleared.
        Dim IsDiffHeading As Boolean

        Try
            ' An empty m_CurInsHeader also counts as a new section, which is the case for the
            ' first row after the title.
            If String.IsNullOrEmpty(m_CurInsHeader) Or m_CurInsHeader <> dtRow.Item("Header") Then
                IsDiffHeading = True

                'New Heading

                If PlanSet.PlanSettings.PageBreaks = 2 Then
                    ' PageBreaks 2, and any value other than 1, break before each new section;
                    ' mode 1 breaks after questions instead (see below). No break precedes the
                    ' first section. None follows a landscape answer either, since it already
                    ' ended in a section break, and the flag is cleared when consumed.
                    If String.IsNullOrEmpty(m_CurInsHeader) = False Then
                        If m_PrevSecHasLandscape = False Then
                            Tern1.TerPageBreak()
                        Else
                            m_PrevSecHasLandscape = False
                        End If
                    End If
                ElseIf PlanSet.PlanSettings.PageBreaks = 1 Then

                Else
                    If String.IsNullOrEmpty(m_CurInsHeader) = False Then
                        If m_PrevSecHasLandscape = False Then
                            Tern1.TerPageBreak()
                        Else
                            m_PrevSecHasLandscape = False
                        End If
                    End If
                End If

                If PlanSet.Section.Display = True Then
                    ' Row 0 is the title, so it never gets a section heading.
                    If rowIndex > 0 Then
                        Tern1.TerCommand(763)
                        Tern1.TerCommand(763)
                        Tern1.TerCommand(763)
                        Tern1.TerCommand(763)
                        Call Me.InsertFieldToTocWin(dtRow.Item("Header"), PlanSet.Section, Tern1, 1)

                        'Find whether the current section contains landscape, if not add page brk
                        If IsDBNull(dtRow.Item("Filedata")) = False Then
                            ' When the section's first answer has no landscape page, the heading
                            ' is followed by a page break. With a landscape answer, the section
                            ' break at the question title does the separating instead.
                            m_MainForm.TempTern.Data = dtRow.Item("Filedata")
                            If Me.LandscapeExists(m_MainForm.TempTern) = False Then
                                Tern1.TerPageBreak()
                            End If
                        End If
                        'Finish finding land

                        If (PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True) Then
                            ' Each section heading becomes its own Sec<NodeID>.htm page, and the
                            ' editor is emptied so the next page starts blank.
                            Tern1.TerSetOutputFormat(4)
                            Tern1.SaveTerFile(m_SelHTMLFilePath & "\" & "Sec" & dtRow.Item("NodeID") & ".htm")
                            Tern1.Data = String.Empty
                        End If
                    End If
                End If

                ' Each section opens a menu title and a submenu span. The previous section's span
                ' is closed first, and the last one is closed by PopulateTocWindow. Without a
                ' displayed section heading, the menu title only toggles the submenu, because no
                ' Sec page was written.
                If (PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True) And rowIndex > 0 Then
                    If String.IsNullOrEmpty(m_CurInsHeader) = False Then
                        LeftHTM.WriteLine("</span>")
                    End If

                    If PlanSet.Section.Display = True Then
                        LeftHTM.Write("<div class=""menutitle"" onclick=""SwitchMenu('subMenu" & dtRow.Item("NodeID") & "','Sec" & dtRow.Item("NodeID") & ".htm')"">")
                    Else
                        LeftHTM.Write("<div class=""menutitle"" onclick=""SwitchMenu('subMenu" & dtRow.Item("NodeID") & "',null)"">")
                    End If

                    LeftHTM.Write(dtRow.Item("Header"))
                    LeftHTM.WriteLine("</div>")
                    LeftHTM.WriteLine("<span class=""submenu"" id=""subMenu" & dtRow.Item("NodeID") & """>")
                End If

                ' Keeping the header empty after row 0 forces row 1 to start a section even when
                ' its header equals the title row's. This is always the case for the placeholder
                ' title, which copies its header.
                If rowIndex = 0 Then
                    m_CurInsHeader = String.Empty
                Else
                    m_CurInsHeader = dtRow.Item("Header")
                End If
            End If

            If PlanSet.QuestionHeader.Display = True Then
                If rowIndex > 0 Then
                    Call Me.InsertFieldToTocWin(dtRow.Item("QuestionTitle"), PlanSet.QuestionHeader, Tern1, 2)
                End If
            End If

            If PlanSet.QuestionText.Display = True Then
                If rowIndex > 0 Then
                    Call Me.InsertFieldToTocWin(dtRow("Question"), PlanSet.QuestionText, Tern1)
                End If
            End If

            If PlanSet.Answers.Display = True Then
                If dtRow("InsertSample") = True Then
                    ' A new section starts with no landscape carry-over, so InsertFieldToTocWin
                    ' will break at the question title if this answer is landscape.
                    If IsDiffHeading = True Then
                        m_PrevSecHasLandscape = False
                    End If

                    Call Me.InsertFieldToTocWin(dtRow("Filedata"), PlanSet.Answers, Tern1, 0, True)
                End If
            End If

            ' Mode 1 breaks after each question. If the next answer is portrait, break unless this
            ' answer was landscape. If the next is landscape but in another section, the same rule
            ' applies. If the next is landscape in the same section, there is no break, as its own
            ' section break at the question title separates it. The last row never gets one.
            If PlanSet.PlanSettings.PageBreaks = 1 Then
                If rowIndex > 0 Then 'Not the first row
                    'Find out current and next Section contains landscape
                    If NextDtRow IsNot Nothing Then
                        If IsDBNull(NextDtRow.Item("Filedata")) = False Then
                            m_MainForm.TempTern.Data = NextDtRow.Item("Filedata")
                            If Me.LandscapeExists(m_MainForm.TempTern) = False Then
                                If m_CurSecHasLandscape = False Then
                                    Tern1.TerPageBreak()
                                End If
                            ElseIf m_CurInsHeader <> NextDtRow.Item("Header") Then
                                If m_CurSecHasLandscape = False Then
                                    Tern1.TerPageBreak()
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Every row is saved as <NodeID>.htm with a menu link to it. The title row instead
            ' adds a Home entry with an empty submenu, plus a script that loads the title page
            ' into the main frame.
            If (PlanSet.PlanSettings.HTML = True And PlanSet.PlanSettings.Frames = True) Then
                If rowIndex > 0 Then
                    LeftHTM.Write("<span style=""cursor:hand"" onclick=""ClickNode('" & dtRow.Item("NodeID") & ".htm')"">")
                    LeftHTM.Write("- " & dtRow.Item("QuestionTitle"))
                    LeftHTM.WriteLine("</span><br>")
                Else 'Title page
                    LeftHTM.Write("<div class=""menutitle"" onclick=""SwitchMenu('subMenu" & dtRow.Item("NodeID") & "','" & dtRow.Item("NodeID") & ".htm')"">")
                    LeftHTM.Write("Home")
                    LeftHTM.WriteLine("</div>")
                    LeftHTM.WriteLine("<span class=""submenu"" id=""subMenu" & dtRow.Item("NodeID") & """>")
                    LeftHTM.WriteLine("</span>")
                    LeftHTM.WriteLine("<script>")
                    LeftHTM.WriteLine("window.parent.frames(""main"").document.location.href = '" & dtRow.Item("NodeID") & ".htm';")
                    LeftHTM.WriteLine("</script>")
                End If

                Tern1.TerSetOutputFormat(4)
                Tern1.SaveTerFile(m_SelHTMLFilePath & "\" & dtRow.Item("NodeID") & ".htm")
                Tern1.Data = String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InsertRecToTocWin", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one value at Tern1's cursor, formatted by Sets. IndentLevel 1 and 2 insert section
    ''' and question headings with the "heading 1" and "heading 2" styles; 0 inserts plain text,
    ''' with the formatting applied to the content itself. IsAnswerData adds the landscape handling.
    ''' The value is loaded into TempTern first, and each call ends with a new line.
    ''' </summary>
    Private Sub InsertFieldToTocWin(ByVal dtField As Object, ByVal Sets As Settings, ByVal Tern1 As SubSystems.TE.Tern, _
    Optional ByVal IndentLevel As Integer = 0, Optional ByVal IsAnswerData As Boolean = False)
        Dim i, k As Integer
        Dim numwn As Integer
        Dim xWN As Integer
        Dim font_Exists As Boolean
        Dim r, C2, r_line, r_para As Integer
        Dim r_line_ssk_cnt, r_para_ssk_cnt As Integer
        Dim o_spcb, o_spca, o_lsp2, o_info, o_info2, o_info3 As Integer
        Dim n, m, q, p, linfo, pinfo, L, lline, lstyle, lbrk, epos As Integer
        Dim tt, r_info As Integer
        Dim r_styId As Integer = -1
        Dim r_name As String = String.Empty
        Dim u_stlid As Integer
        Dim IsHeading As Boolean
        Dim bstyl() As Integer
        Dim newbst As Boolean
        Dim StCHT As SubSystems.TE.tc.StrTerField


        Try
            Tern1.TerCommand(613)
            ' Character-style flags are summed: underline 1, bold 2, italic 4, strike 8. Bold plus
            ' underline gives 3.
            If Sets.BOLD = True Then r = r + 2
            If Sets.ITALIC = True Then r = r + 4
            If Sets.Underline = True Then r = r + 1
            If Sets.STRIKE = True Then r = r + 8

            m_MainForm.TempTern.Data = dtField.ToString
            m_MainForm.TempTern.TerCommand(625)

            ' With Ignore set, the content is inserted without any of this formatting.
            If Sets.Ignore = False Then

                ' TerEditStyle(True, ...) starts editing the heading style and returns its id. The
                ' font, size, colors and alignment set below become part of the style, and the
                ' matching False call ends the edit.
                If IndentLevel = 1 Then
                    m_heading1_Id = Tern1.TerEditStyle(True, "heading 1", True, 2, True)
                    IsHeading = True
                ElseIf IndentLevel = 2 Then
                    m_heading2_Id = Tern1.TerEditStyle(True, "heading 2", True, 2, True)
                    IsHeading = True
                End If

                If IndentLevel = 1 Or IndentLevel = 2 Then
                    If IsHeading = True Then
                        ' Font names are compared case-insensitively with the font combo's list;
                        ' an unknown font falls back to DefFont.typeface.
                        For i = 0 To m_MainForm.FontToolStripComboBox.Items.Count - 1
                            If UCase(m_MainForm.FontToolStripComboBox.Items(i).ToString) = UCase(Sets.Font) Then
                                font_Exists = True
                                Exit For
                            End If
                        Next i

                        If font_Exists = True Then
                            Tern1.SetTerFont(Sets.Font, True)
                        Else
                            Tern1.SetTerFont(DefFont.typeface, True)
                        End If

                        Tern1.SetTerPointSize(Sets.SIZE, True)
                        Tern1.SetTerCharStyle(r, True)

                        ' A ForeColor equal to &H80000012 is not converted; the color is built
                        ' from 0 instead. A BackColor equal to &H80000005 leaves the background
                        ' unset.
                        If Sets.ForeColor = vbButtonText Then
                            Tern1.SetTerColor(Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3)), True)
                        Else
                            Tern1.SetTerColor(Color.FromArgb(GetRGB(Sets.ForeColor, 1), GetRGB(Sets.ForeColor, 2), GetRGB(Sets.ForeColor, 3)), True)
                        End If

                        If Not Sets.BackColor = &H80000005 Then
                            Tern1.SetTerBkColor(Color.FromArgb(GetRGB(Sets.BackColor, 1), GetRGB(Sets.BackColor, 2), GetRGB(Sets.BackColor, 3)), True)
                        End If

                        Tern1.SetTerParaFmt(Sets.Align, True)
                        Tern1.TerSetBulletEx(False, False, 1, 0, 0, True)

                        If IndentLevel = 1 Then
                            Tern1.TerEditStyle(False, "heading 1", True, 2, True)
                        ElseIf IndentLevel = 2 Then
                            Tern1.TerEditStyle(False, "heading 2", True, 2, True)
                        End If

                        IsHeading = False
                    End If
                Else
                    ' For plain text, the same settings are applied to the content in TempTern
                    ' rather than to a style.
                    For i = 0 To m_MainForm.FontToolStripComboBox.Items.Count - 1
                        If UCase(m_MainForm.FontToolStripComboBox.Items(i).ToString) = UCase(Sets.Font) Then
                            font_Exists = True
                            Exit For
                        End If
                    Next i

                    If font_Exists = True Then
                        m_MainForm.TempTern.SetTerFont(Sets.Font, True)
                    Else
                        m_MainForm.TempTern.SetTerFont(DefFont.typeface, True)
                    End If

                    m_MainForm.TempTern.SetTerPointSize(Sets.SIZE, True)
                    m_MainForm.TempTern.SetTerCharStyle(r, True)

                    If Sets.ForeColor = vbButtonText Then
                        m_MainForm.TempTern.SetTerColor(Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3)), True)
                    Else
                        m_MainForm.TempTern.SetTerColor(Color.FromArgb(GetRGB(Sets.ForeColor, 1), GetRGB(Sets.ForeColor, 2), GetRGB(Sets.ForeColor, 3)), True)
                    End If

                    If Not Sets.BackColor = &H80000005 Then
                        m_MainForm.TempTern.SetTerBkColor(Color.FromArgb(GetRGB(Sets.BackColor, 1), GetRGB(Sets.BackColor, 2), GetRGB(Sets.BackColor, 3)), True)
                    End If

                    m_MainForm.TempTern.SetTerParaFmt(Sets.Align, True)
                End If

            End If

            m_MainForm.TempTern.DeselectTerText()
            ' The insertion point is saved before anything is inserted. The heading range, the
            ' question-title position and the Normal-style sweep all start from here.
            Tern1.GetTerCursorPos(r_line_ssk_cnt, r_para_ssk_cnt)

            ' Cleared on every call, so it stays True only right after a landscape answer.
            m_CurSecHasLandscape = False

            If IndentLevel = 2 Then
                m_QTitleLine = r_line_ssk_cnt
                m_QTitleCol = r_para_ssk_cnt
            End If

            ' For an answer with a landscape page, a section break is added at the end of the
            ' answer's last line, so what follows starts a new section. If the previous answer was
            ' not landscape, another break goes at the stored question title position so title and
            ' answer share a section. After a landscape answer, that section is already open.
            If IsAnswerData = True Then
                m_MainForm.TempTern.GetTerFields(StCHT)
                m_CurSecHasLandscape = Me.LandscapeExists(m_MainForm.TempTern)

                If m_CurSecHasLandscape = True Then
                    Dim numLine As Integer = StCHT.TotalLines - 1
                    ' TerGetLine returns the line length, so the cursor lands on the last
                    ' character before the break.
                    Dim lineLen As Integer = m_MainForm.TempTern.TerGetLine(numLine, r_name, bstyl)
                    m_MainForm.TempTern.SetTerCursorPos(numLine, lineLen - 1, True)
                    m_MainForm.TempTern.TerSectBreak(True)
                    m_MainForm.TempTern.TerGetSectInfo(xWN, numwn, newbst, u_stlid)
                    m_MainForm.TempTern.TerSetSectEx(xWN, numwn, True, 0)

                    If m_PrevSecHasLandscape = False Then
                        Tern1.SetTerCursorPos(m_QTitleLine, m_QTitleCol, True)
                        Tern1.TerSectBreak(True)
                        Tern1.TerGetSectInfo(xWN, numwn, newbst, u_stlid)
                        Tern1.TerSetSectEx(xWN, numwn, True, 0)
                    End If

                    m_QTitleLine = 0
                    m_QTitleCol = 0
                End If

                ' Carried to the next answer and to InsertRecToTocWin's page-break choices.
                m_PrevSecHasLandscape = m_CurSecHasLandscape
            End If

            Tern1.SetTerCursorPos(r_line_ssk_cnt, r_para_ssk_cnt)
            ' Pasted at the saved position, so the section break inserted earlier at the question
            ' title does not change where the answer goes.
            Tern1.InsertRtfBuf(m_MainForm.TempTern.Data, -1, -1, True)
            m_MainForm.TempTern.Data = String.Empty

            Tern1.GetTerCursorPos(r_line, r_para)

            ' The whole inserted range, from the saved start to the cursor after insertion, gets
            ' the heading style id obtained above.
            If IndentLevel = 1 Then
                Tern1.SelectTerText(r_line_ssk_cnt, r_para_ssk_cnt, r_line, r_para, True)
                Tern1.TerSelectParaStyle(m_heading1_Id)
                Tern1.DeselectTerText()
            ElseIf IndentLevel = 2 Then
                Tern1.SelectTerText(r_line_ssk_cnt, r_para_ssk_cnt, r_line, r_para, True)
                Tern1.TerSelectParaStyle(m_heading2_Id)
                Tern1.DeselectTerText()
            Else
                ' Walks the inserted lines. Whenever the C2 value from TerGetLineInfo differs from
                ' the previous one, the paragraph's style name is read; r_styId starts at -1, so
                ' the first line is always checked. If the name starts with "heading", the run of
                ' lines sharing that C2 value is set to "Normal". Only the generated section and
                ' question headings thus keep heading styles.
                For k = r_line_ssk_cnt To r_line
                    Tern1.TerGetLineInfo(k, C2, o_spcb, o_spca, o_lsp2, o_info, r_info, o_info2, o_info3)

                    If C2 <> r_styId Then
                        Tern1.TerGetParaInfo(k, r, m, q, p, linfo, pinfo, L, n, lline, lstyle, lbrk, epos)
                        Tern1.TerGetStyleInfo(linfo, r_name, 2)

                        If r_name.StartsWith("heading", StringComparison.CurrentCultureIgnoreCase) Then
                            ' If every remaining line matches, i ends at r_line + 1, so i - 1
                            ' still selects through r_line.
                            For i = k To r_line
                                Tern1.TerGetLineInfo(i, tt, o_spcb, o_spca, o_lsp2, o_info, r_info, o_info2, o_info3)
                                If tt <> C2 Then
                                    Exit For
                                End If
                            Next i
                            Tern1.SelectTerText(k, 0, i - 1, Tern1.TerGetLineParam(i - 1, 3))
                            Tern1.TerSelectParaStyle(Tern1.TerGetStyleId("Normal"))
                            Tern1.DeselectTerText()
                        End If


                        r_styId = C2
                    End If
                Next

                Tern1.SetTerCursorPos(r_line, r_para)

            End If
            ' Ends every field with a line break so the next field starts on a new line.
            Tern1.InsertTerText(vbCrLf & vbNullChar, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InsertFieldToTocWin", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Restyles an existing toc style from the TOC settings. The style is looked up in MTern, and
    ''' nothing happens if it is missing. Unlike headings, the font has no fallback.
    ''' </summary>
    Private Sub EditTocNStyle(ByVal StyleName As String, ByVal Tern1 As SubSystems.TE.Tern)
        Dim lb As Integer
        Dim IsStyExists As Boolean

        IsStyExists = Me.StyleExists(StyleName)

        If IsStyExists = False Then Exit Sub

        Tern1.TerEditStyle(True, StyleName, False, 2, True)

        If PlanSet.TOC.BOLD = True Then lb = lb + 2
        If PlanSet.TOC.ITALIC = True Then lb = lb + 4
        If PlanSet.TOC.Underline = True Then lb = lb + 1
        If PlanSet.TOC.STRIKE = True Then lb = lb + 8

        Tern1.SetTerFont(PlanSet.TOC.Font, True)
        Tern1.SetTerPointSize(PlanSet.TOC.SIZE, True)
        Tern1.SetTerCharStyle(lb, True)

        If PlanSet.TOC.ForeColor = vbButtonText Then
            Tern1.SetTerColor(Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3)), True)
        Else
            Tern1.SetTerColor(Color.FromArgb(GetRGB(PlanSet.TOC.ForeColor, 1), GetRGB(PlanSet.TOC.ForeColor, 2), GetRGB(PlanSet.TOC.ForeColor, 3)), True)
        End If

        If Not PlanSet.TOC.BackColor = &H80000005 Then
            Tern1.SetTerBkColor(Color.FromArgb(GetRGB(PlanSet.TOC.BackColor, 1), GetRGB(PlanSet.TOC.BackColor, 2), GetRGB(PlanSet.TOC.BackColor, 3)), True)
        End If

        Tern1.TerEditStyle(False, StyleName, False, 2, True)
    End Sub

    Private Sub SetMarginsOfAllSections(ByVal Tern1 As SubSystems.TE.Tern)
        ' Margins are kept in pixels and converted to twips with TwipsPerPixelX. Only left and
        ' right are set; the other values are passed as -1.
        Tern1.TerSetMarginEx(-1, CInt(TwipsPerPixelX * LeftMarginPixels), CInt(TwipsPerPixelX * RightMarginPixels), -1, -1, -1, -1, True)
    End Sub

    Private Sub PopulateStyleComboBox()
        Dim i, n, styletyp As Integer
        Dim sty As String = String.Empty

        m_MainForm.StyleToolStripComboBox.Items.Clear()
        ' TerGetParam(4) is used as the number of styles to enumerate.
        n = m_MainForm.MTern.TerGetParam(4)

        For i = 0 To n - 1 'style info
            m_MainForm.MTern.TerGetStyleInfo(i, sty, styletyp)
            m_MainForm.StyleToolStripComboBox.Items.Add(sty)
        Next i
    End Sub

    ''' <summary>
    ''' Keeps a copy of each generated RTF manual in TempGenReport under the startup folder, named
    ''' by a new GUID so copies never overwrite each other, then trims the folder.
    ''' </summary>
    Private Sub SaveTempGenReport()
        If Not Directory.Exists(Application.StartupPath & "\TempGenReport") Then
            Directory.CreateDirectory(Application.StartupPath & "\TempGenReport")
        End If

        m_MainForm.MTern.TerSetOutputFormat(2)
        m_MainForm.MTern.SaveTerFile(Application.StartupPath & "\TempGenReport\" & System.Guid.NewGuid.ToString & ".rtf")

        AdjustTempGenReportDirSize(Application.StartupPath & "\TempGenReport")
    End Sub

    ''' <summary>
    ''' The ListView is never shown; it only orders the .rtf files by the Date Created column (index
    ''' 2), so the loop deletes from the start of that order. For example, 60,000,000 bytes of
    ''' 5,000,000-byte copies loses two and stops at 50,000,000, since only a total above the limit
    ''' continues. Other file types count toward the size but are never deleted, and the loop also
    ''' stops when the list is exhausted.
    ''' </summary>
    Private Sub AdjustTempGenReportDirSize(ByVal TemGenRepDir As String)
        If Me.GetTempGenRepDirSize(TemGenRepDir) > TempGenRepDirCapacity Then 'Adjust TempGenReport directory size (bytes)
            Dim lv As New ListView
            Dim lvc As ListViewColumnSorter
            lvc = New ListViewColumnSorter
            lv.ListViewItemSorter = lvc
            lv.Sorting = SortOrder.Ascending
            lv.AutoArrange = True

            Dim m_ListView1 As ListView = lv
            With m_ListView1
                .View = View.Details
                .MultiSelect = False
                .FullRowSelect = True
                .HideSelection = False
                .Columns.Add("Name", 170, HorizontalAlignment.Left)
                .Columns.Add("Size", 100, HorizontalAlignment.Left)
                .Columns.Add("Date Created", 150, HorizontalAlignment.Left)
            End With

            Dim housedir As DirectoryInfo = New DirectoryInfo(TemGenRepDir)
            Dim Houses() As FileInfo = housedir.GetFiles
            Dim a As Integer
            For a = 0 To Houses.Length - 1
                Dim file As FileInfo = CType(Houses.GetValue(a), FileInfo)
                If LCase(file.Extension) = ".rtf" Then
                    Dim name As String = IO.Path.GetFileNameWithoutExtension(file.FullName)
                    Dim Item As ListViewItem = m_ListView1.Items.Add(name, 1)
                    Item.SubItems.Add(file.Length)
                    Item.SubItems.Add(file.CreationTime)
                    Item.Tag = file.FullName
                End If
            Next

            lvc.SortColumn = 2
            lvc.SortOrder = SortOrder.Ascending
            m_ListView1.Sort()

            Dim i As Integer = 0
            Do While Me.GetTempGenRepDirSize(TemGenRepDir) > TempGenRepDirCapacity
                Dim FileToDel As FileInfo = New FileInfo(m_ListView1.Items(i).Tag)
                FileToDel.Delete()

                i = i + 1

                If i >= m_ListView1.Items.Count Then Exit Do
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Sums the lengths of the files directly in the folder; subfolders are not included.
    ''' </summary>
    Private Function GetTempGenRepDirSize(ByVal BkUpFileDir As String) As Long
        Dim size As Long

        Dim housedir As DirectoryInfo = New DirectoryInfo(BkUpFileDir)
        Dim Houses() As FileInfo = housedir.GetFiles
        Dim a As Integer
        For a = 0 To Houses.Length - 1
            Dim file As FileInfo = CType(Houses.GetValue(a), FileInfo)
            size = size + file.Length
        Next

        Return size
    End Function

    ''' <summary>
    ''' Clears existing headers and footers of each kind given by these character codes, so only the
    ''' ones InsertHDR_FTR writes remain.
    ''' </summary>
    Private Sub RemoveHDR_FTRInSSE()
        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(17), False)
        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(16), False)
        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(25), False)
        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(26), False)

        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(2), False)
        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(3), False)
        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(7), False)
        m_MainForm.MTern.TerDeleteHdrFtr(ChrW(8), False)
    End Sub

    ''' <summary>
    ''' Writes header, footer and page number into each section. Pages are walked in order, and
    ''' TerGetPageSect maps each to its section; a change of section value marks the first page of a
    ''' new section. The first secPgCnt sections are skipped, and secPgCnt is 1 only when a title
    ''' page was inserted.
    ''' </summary>
    Private Sub InsertHDR_FTR(ByVal Tern1 As SubSystems.TE.Tern)
        Dim HxPos, HyPos, FxPos, FyPos As Integer
        Dim HdrInserted As Boolean
        Dim FtrInserted As Boolean
        Dim rt, bm, section_cnt, section_firstpos, section_currentpos, ps As Integer
        Dim section_prevpos As Integer
        Dim pa, pn As Integer

        Dim secPgCnt As Integer

        Try
            ' Example with a title: pages in sections 0,0,1,2,2 give section starts at pages 0, 2
            ' and 3. Section 0 is skipped, and sections 1 and 2 get headers and footers.
            If m_IsFirstPageTitle = True And m_IsTitleBlank = False Then
                secPgCnt = 1
            Else
                secPgCnt = 0
            End If

            'Set the Header no need as inserted the default header for Manual ie. left=Q&A Gen - heading of Manual, right=Section Name
            Tern1.TerGetPageCount(section_firstpos, section_cnt)
            section_prevpos = -1
            For ps = 0 To section_firstpos - 1
                section_currentpos = Tern1.TerGetPageSect(ps)

                If section_currentpos <> section_prevpos Then
                    section_prevpos = section_currentpos
                    pa = pa + 1
                    If pa > secPgCnt Then
                        pn = pn + 1
                    End If
                End If
            Next
            'set reset the value for actual inserting

            section_prevpos = -1
            pa = 0
            HdrInserted = False
            FtrInserted = False

            ' section_firstpos holds the page count from TerGetPageCount, so this visits every
            ' page once.
            For ps = 0 To section_firstpos - 1
                section_currentpos = Tern1.TerGetPageSect(ps)

                If section_currentpos <> section_prevpos Then
                    section_prevpos = section_currentpos
                    pa = pa + 1
                    If pa > secPgCnt Then
                        ' rt is read from the page's orientation info and used as its width. The
                        ' rule drawn under the header and above the footer spans rt minus both
                        ' margins in twips, so landscape sections get a longer rule.
                        Tern1.TerGetPageOrientEx(ps, rt, bm)
                        If Header.Show = HTRFTRShow.Yes Then
                            HdrInserted = True

                            ' TerGetSeqSect converts the section value from TerGetPageSect into
                            ' the sequence number TerPosHdrFtr takes. The flag chooses header
                            ' (True) or footer (False).
                            Tern1.TerPosHdrFtr(Tern1.TerGetSeqSect(section_currentpos), True, 0, True)

                            Call SetHeaderStyle(Tern1)
                            Tern1.InsertTerText(Header.Text, True)
                            Tern1.TerInsertDrawObject(3, 0, -1, _
                                CInt(rt - (TwipsPerPixelX * LeftMarginPixels + TwipsPerPixelX * RightMarginPixels)), -1)

                            Tern1.TerCommand(677)
                        End If

                        If Footer.Show = HTRFTRShow.Yes Then
                            FtrInserted = True
                            Tern1.TerPosHdrFtr(Tern1.TerGetSeqSect(section_currentpos), False, 0, True)

                            Call SetFooterStyle(Tern1)
                            Tern1.InsertTerText(Footer.Text, True)
                            Tern1.TerInsertDrawObject(3, 0, -100, _
                                CInt(rt - (TwipsPerPixelX * LeftMarginPixels + TwipsPerPixelX * RightMarginPixels)), -1)

                            Tern1.TerCommand(677)
                        End If

                        ' The page number goes into the footer, after three spaces when footer
                        ' text is already there, and its paragraph gets the footer style. The rule
                        ' is drawn here only when no footer text drew one.
                        If PgNumShow = True Then
                            Tern1.TerPosHdrFtr(Tern1.TerGetSeqSect(section_currentpos), False, 1, True)
                            Tern1.GetTerCursorPos(HyPos, HxPos)

                            If FtrInserted = True Then
                                Tern1.InsertTerText("   ", True)
                            End If

                            Tern1.TerCommand(719)

                            Tern1.GetTerCursorPos(FyPos, FxPos)
                            Tern1.TerSelectParaText()

                            Call SetFooterStyle(Tern1)
                            Tern1.DeselectTerText()

                            If FtrInserted = False Then
                                Tern1.TerInsertDrawObject(3, 0, -100, _
                                CInt(rt - (TwipsPerPixelX * LeftMarginPixels + TwipsPerPixelX * RightMarginPixels)), -1)
                            End If

                            Tern1.TerCommand(677)

                        End If


                    End If
                End If
            Next ps

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InsertHDR_FTR", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub SetHeaderStyle(ByVal Tern1 As SubSystems.TE.Tern)
        ' Fixed formatting for every header: black 8-point Times New Roman, independent of the
        ' manual's styles.
        Tern1.SetTerColor(Color.Black, True)
        Tern1.SetTerFont("Times New Roman", True)
        Tern1.SetTerPointSize(8, True)
        Tern1.SetTerParaFmt(1024, True)
    End Sub

    Private Sub SetFooterStyle(ByVal Tern1 As SubSystems.TE.Tern)
        Tern1.SetTerColor(Color.Black, True)
        Tern1.SetTerFont("Times New Roman", True)
        Tern1.SetTerPointSize(8, True)
        ' 4 is the italic flag under the scheme in InsertFieldToTocWin, so footers are italic
        ' 8-point Times New Roman.
        Tern1.SetTerCharStyle(4, True)
        Tern1.SetTerParaFmt(2, True)
    End Sub

    ''' <summary>
    ''' Configuration rows are read by position in ID order: 0 header, 1 footer, 2 page number.
    ''' SelProfileID -1 reads the shared table and a positive id reads the profile's rows; any other
    ''' value leaves the query empty. There is no Try here, so failures reach the Catch in the
    ''' RunManual handler.
    ''' </summary>
    Private Sub GetPageNumConfig()
        Dim DtCMDStr As String = String.Empty
        Dim dtRow As DataRow
        Dim DtCMDS1 As DataTable

        If m_MainForm.IMDFileInst.SelProfileID = -1 Then
            DtCMDStr = "SELECT * FROM HDRFTRPgNum ORDER BY ID ASC"
        ElseIf m_MainForm.IMDFileInst.SelProfileID > 0 Then
            DtCMDStr = "SELECT * FROM HDRFTRPgNumInst WHERE ProfileID = " & m_MainForm.IMDFileInst.SelProfileID & " ORDER BY ID ASC"
        End If

        DtCMDS1 = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader(DtCMDStr)
        dtRow = DtCMDS1.Rows(2)

        If dtRow("InsChecked") = True Then
            PgNumShow = True
        Else
            PgNumShow = False
        End If
    End Sub

    ''' <summary>
    ''' Fills Header and Footer from rows 0 and 1, taking the show flag from InsChecked and the text
    ''' from InsText. CompanyFormat may then append a name. Consultant editions take formats 1 or 2
    ''' from the file's ClientDetails and 3 or 4 from the global ConsultantDetails; other editions
    ''' take 1 or 2 from CompanyDetails. Any other format appends nothing.
    ''' </summary>
    Private Sub GetHeaderFooterConfig()
        Dim DtCMDStr As String = String.Empty
        Dim dtRow, PgRow As DataRow
        Dim DtCMDS1 As DataTable
        Dim PgDtTable As DataTable

        Try
            If m_MainForm.IMDFileInst.SelProfileID = -1 Then
                DtCMDStr = "SELECT * FROM HDRFTRPgNum ORDER BY ID ASC"
            ElseIf m_MainForm.IMDFileInst.SelProfileID > 0 Then
                DtCMDStr = "SELECT * FROM HDRFTRPgNumInst WHERE ProfileID = " & m_MainForm.IMDFileInst.SelProfileID & " ORDER BY ID ASC"
            End If

            DtCMDS1 = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader(DtCMDStr)
            dtRow = DtCMDS1.Rows(0)

            If dtRow("InsChecked") = True Then
                Header.Show = HTRFTRShow.Yes
            Else
                Header.Show = HTRFTRShow.No
            End If

            Header.Text = dtRow("InsText").ToString

            'Added for piracy
            If IsNewPiracy = True Then
                ' The edition is read from the MDI parent's activation info when IsNewPiracy is
                ' set, and otherwise from MyAppInfo. The CompanyFormat cases are the same in both
                ' branches.
                If Me.m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Or _
                    Me.m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Then

                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityName")
                        Case 3
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("ConShort")
                        Case 4
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("ConLong")
                    End Select
                Else
                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityName")
                    End Select
                End If
            Else
                If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityName")
                        Case 3
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("ConShort")
                        Case 4
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("ConLong")
                    End Select
                Else
                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Header.Text = Header.Text & " " & PgRow("BusiEntityName")
                    End Select
                End If
            End If

            ' Row 1 holds the footer settings, and the same CompanyFormat rules as for the header
            ' apply.
            dtRow = DtCMDS1.Rows(1)

            If dtRow("InsChecked") = True Then
                Footer.Show = HTRFTRShow.Yes
            Else
                Footer.Show = HTRFTRShow.No
            End If

            Footer.Text = dtRow("InsText").ToString

            'Added for piracy
            If IsNewPiracy = True Then
                If Me.m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Or _
                    Me.m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Then

                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityName")
                        Case 3
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("ConShort")
                        Case 4
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("ConLong")
                    End Select
                Else
                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityName")
                    End Select
                End If
            Else
                If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityName")
                        Case 3
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("ConShort")
                        Case 4
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("ConLong")
                    End Select
                Else
                    Select Case CInt(dtRow("CompanyFormat"))
                        Case 1
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityNameShort")
                        Case 2
                            PgDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            PgRow = PgDtTable.Rows(0)
                            Footer.Text = Footer.Text & " " & PgRow("BusiEntityName")
                    End Select
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetHeaderFooterConfig", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive search of MTern's style names. It checks MTern even when another editor is
    ''' being styled.
    ''' </summary>
    Private Function StyleExists(ByVal StyName As String) As Boolean
        Dim i, n, StTyp As Integer
        Dim objSt As String = String.Empty

        n = m_MainForm.MTern.TerGetParam(4)
        For i = 0 To n - 1 'style info
            m_MainForm.MTern.TerGetStyleInfo(i, objSt, StTyp)

            If StyName.ToUpper = objSt.ToUpper Then
                Return True
            End If
        Next i

        Return False
    End Function

#End Region

    ''' <summary>
    ''' IsHTML fixes the output type for this instance. The timer is created here so its Tick
    ''' handler is wired before any run.
    ''' </summary>
    Public Sub New(ByVal IsHTML As Boolean)
        m_IsHTML = IsHTML
        m_Timer1 = New Timer
    End Sub

    Private Sub DeleteFilesInFolder()
        'Delete all the files in the HTMLRepGen folder..
        Dim f As String
        For Each f In Directory.GetFiles(m_SelHTMLFilePath)
            File.Delete(f)
        Next
    End Sub

    ''' <summary>
    ''' Copies default.htm and left.htm from the startup folder, overwriting existing copies, and
    ''' opens left.htm for appending. It writes the TOC-based style block, then closes HEAD and
    ''' opens BODY and the masterdiv, so the copied left.htm must end inside its HEAD. Rows add the
    ''' menu entries, and PopulateTocWindow writes the closing tags. Returns Nothing on failure.
    ''' </summary>
    Private Function GetLeftHTMStreamW() As System.IO.StreamWriter
        Dim LeftHTM As System.IO.StreamWriter = Nothing
        Dim bgcolor As Color
        Dim fontstyle, linestyle, fontweight As String

        Try
            System.IO.File.Copy(Application.StartupPath & "\" & "default.htm", m_SelHTMLFilePath & "\" & "default.htm", True)
            System.IO.File.Copy(Application.StartupPath & "\" & "left.htm", m_SelHTMLFilePath & "\" & "left.htm", True)
            LeftHTM = System.IO.File.AppendText(m_SelHTMLFilePath & "\left.htm")

            If PlanSet.TOC.BOLD = True Then fontweight = "bold" Else fontweight = "normal"
            If PlanSet.TOC.ITALIC = True Then fontstyle = "italic" Else fontstyle = "normal"
            If PlanSet.TOC.Underline = True Then linestyle = "underline" Else linestyle = "none"

            ' Though named bgcolor, this holds the text color for the menu body. The font size is
            ' written as TOC.SIZE in px.
            If PlanSet.TOC.ForeColor = vbButtonText Then  '&H80000012 in ArgbColor
                bgcolor = Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3))
            Else
                bgcolor = Color.FromArgb(GetRGB(PlanSet.TOC.ForeColor, 1), GetRGB(PlanSet.TOC.ForeColor, 2), GetRGB(PlanSet.TOC.ForeColor, 3))
            End If


            LeftHTM.WriteLine()
            LeftHTM.WriteLine("<style type=""text/css"">")
            LeftHTM.WriteLine("BODY {font-family:" & PlanSet.TOC.Font & ";" & "font-size:" & PlanSet.TOC.SIZE & "px" & ";" & _
            "color:" & ColorTranslator.ToHtml(bgcolor) & ";" & "font-style:" & fontstyle & ";" & "text-decoration:" & linestyle & ";" & "font-weight:" & fontweight & "}")
            LeftHTM.WriteLine("</style>")
            LeftHTM.WriteLine()

            LeftHTM.WriteLine("</HEAD>")
            LeftHTM.WriteLine()

            LeftHTM.WriteLine("<BODY>")
            LeftHTM.WriteLine("<div id=""masterdiv"">")
            Return LeftHTM
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetLeftHTMStreamW", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fires once: the timer is disabled first, then the shell's default handler opens default.htm
    ''' for framed output or Manual.htm otherwise.
    ''' </summary>
    Private Sub m_Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Timer1.Tick
        m_Timer1.Enabled = False

        If PlanSet.PlanSettings.HTML = True Then
            If PlanSet.PlanSettings.Frames = True Then
                OpenDocument(m_SelHTMLFilePath & "\" & "default.htm")
            Else
                OpenDocument(m_SelHTMLFilePath & "\" & "Manual.htm")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Find whether the current Tern contains landscape
    ''' </summary>
    ''' <param name="TempTern"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LandscapeExists(ByVal TempTern As SubSystems.TE.Tern) As Boolean
        ' TerGetPageOrient returning False is treated as landscape, and the first such page ends
        ' the scan. Content with no pages returns False.
        Dim StRecCHT As SubSystems.TE.tc.StrTerField
        Dim m_BlnIsLand As Boolean
        Dim i As Integer

        TempTern.GetTerFields(StRecCHT)

        For i = 0 To StRecCHT.TotalPages - 1
            If TempTern.TerGetPageOrient(i) = False Then
                m_BlnIsLand = True
                Exit For
            End If
        Next

        Return m_BlnIsLand
    End Function

End Class
