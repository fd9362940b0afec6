Imports System.Runtime.InteropServices
Imports LEAD.Button2005, TERN
Imports SubSystems.TE
Imports PiracyDotNET
Imports BldrInfo
Imports System.IO
Imports System.IO.IsolatedStorage
Imports System.Security.Cryptography
Imports BRADANOR_Product_Activation
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Drives report generation and HTML export around the editor controls on the parent form.
''' GenerateReport shows a modal progress form whose RunMerge event creates a clsMerge; when that
''' raises Finished, DoMerge_Finished lays out the pages, inserts the table of contents, headers,
''' footers and page numbers, applies styles, caches an RTF copy and shows the editor. ExportToHTML
''' likewise shows a modal form whose RunHTMLExport event runs GenerateTocHTML. ParentForm must be
''' assigned before any other member is used, because almost every method goes through m_ParentForm.
''' </summary>
Public Class clsReport

    'My Code
    ''''''''''''''''''''''''''''''''''''''
    ' MSG: Insert declarations of global var.
    ''''''''''''''''''''''''''''''''''''''
    '----------------------------------------------------------------
    Private Structure RepHDRFTR
        ''' <summary>
        ''' Yes when the stored InsChecked flag for this header or footer is set; InsertHDR_FTR
        ''' inserts text only when it is Yes.
        ''' </summary>
        Dim Show As HTRFTRShow
        ''' <summary>
        ''' Stored InsText, with a space and a client, company or consultant name appended when the
        ''' CompanyFormat setting asks for one.
        ''' </summary>
        Dim Text As String
    End Structure
    ''' <summary>
    ''' The values 1 and 0 match a checked and an unchecked InsChecked flag.
    ''' </summary>
    Private Enum HTRFTRShow
        Yes = 1
        No = 0
    End Enum

    ''' <summary>
    ''' Page margins in screen pixels. SetPageSizeAndMargin and InsertHDR_FTR turn them into twips
    ''' with TwipsPerPixelX; at 15 twips per pixel, 70 pixels becomes 1050 twips.
    ''' </summary>
    Private LeftMarginPixels As Integer = 70
    Private RightMarginPixels As Integer = 70

    ''' <summary>
    ''' Form that owns the editor controls MTern and HtmlTern. Nearly every method reads or changes
    ''' it, so it must be set before any report work starts.
    ''' </summary>
    Private m_ParentForm As frmMain

    ''' <summary>
    ''' Progress form for the merge. Its RunMerge event starts the work, so the whole merge and the
    ''' finishing steps run while its ShowDialog call in GenerateReport is still open.
    ''' </summary>
    Private WithEvents MerProg As frmMergeProgress
    ''' <summary>
    ''' Created anew for each merge in MerProg_RunMerge and released at the end of DoMerge_Finished.
    ''' InsertTableOfContents and InsertHDR_FTR read its flags, so they work only while a merge is
    ''' being finished.
    ''' </summary>
    Private WithEvents DoMerge As clsMerge

    ''' <summary>
    ''' Upper limit in bytes (50,000,000) on the total size of the files in the TempGenReport
    ''' folder; AdjustTempGenReportDirSize deletes files when the total goes above it.
    ''' </summary>
    Private TempGenRepDirCapacity As Long = 50000000

    Private m_MDIParent1Form As MDIParent1

    ''' <summary>
    ''' Set by the constructor. True selects the built-in TOC and TOC Heading formats and skips
    ''' ApplyAllHeadingStyles; False applies the formats stored in PlanHDSet.
    ''' </summary>
    Private m_IsDefaultStyle As Boolean
    ''' <summary>
    ''' Copied from the merger in DoMerge_Finished, so it reflects only the most recent merge.
    ''' </summary>
    Private m_IsTitleRTFImported As Boolean

    Public ReadOnly Property IsTitleRTFImported() As Boolean
        Get
            Return m_IsTitleRTFImported
        End Get
    End Property

    ''' <summary>
    ''' Also keeps the parent form's MdiParent as an MDIParent1; GetHeaderFooterConfig reads the
    ''' activation edition through it.
    ''' </summary>
    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal NewValue As frmMain)
            m_ParentForm = NewValue
            m_MDIParent1Form = m_ParentForm.MdiParent
        End Set
    End Property

    '-----------------------------------------------------------------
    Private WithEvents m_HTMLExpProg As frmHTMLExpProg
    ''' <summary>
    ''' Header, Footer and PgNumShow are reloaded from the database at the start of each merge and
    ''' read later by InsertHDR_FTR.
    ''' </summary>
    Private Header As RepHDRFTR
    Private Footer As RepHDRFTR
    Private PgNumShow As Boolean
    ''' <summary>
    ''' Output folder for the HTML export, always ending in \HTMLRepGen once the property below has
    ''' been set.
    ''' </summary>
    Private m_SelHTMLFilePath As String
    ''' <summary>
    ''' Armed at the end of GenerateTocHTML. Its first tick opens the exported pages and closes the
    ''' export progress form. Its Interval is never set, so the default interval applies.
    ''' </summary>
    Private WithEvents m_Timer1 As Timer
    ''' <summary>
    ''' Must be set before ExportToHTML. A value X becomes X\HTMLRepGen. An existing folder is
    ''' emptied of its files so that pages from an earlier export do not remain; otherwise the
    ''' folder is created.
    ''' </summary>
    Public WriteOnly Property SelHTMLFilePath() As String
        Set(ByVal NewValue As String)
            m_SelHTMLFilePath = NewValue
            m_SelHTMLFilePath &= "\HTMLRepGen"

            If Directory.Exists(m_SelHTMLFilePath) = True Then
                Dim MyFiles As String() = Directory.GetFiles(m_SelHTMLFilePath)
                Dim S As String
                ' Only files directly in the folder are deleted; subfolders and their contents are
                ' kept.
                For Each S In MyFiles
                    File.Delete(S)
                Next
            Else
                Directory.CreateDirectory(m_SelHTMLFilePath)
            End If

        End Set
    End Property

    ''' <summary>
    ''' ShowDialog blocks until the progress form closes. DoMerge_Finished closes it on success, and
    ''' MerProg_RunMerge disposes it on failure, so the whole merge happens inside this call.
    ''' </summary>
    Public Sub GenerateReport()
        Try
            MerProg = New frmMergeProgress()
            MerProg.ShowDialog()
            MerProg = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GenerateReport", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The header, footer and page-number settings are loaded before the merge starts because the
    ''' Finished handler, which inserts them, can fire as soon as StartMerge runs. Each status label
    ''' change calls Refresh because the UI thread stays busy and would not repaint otherwise.
    ''' </summary>
    Private Sub MerProg_RunMerge() Handles MerProg.RunMerge
        Try
            MerProg.Label2.Text = "execute GetHeaderFooterConfig()"
            MerProg.Refresh()
            GetHeaderFooterConfig()

            MerProg.Label2.Text = "execute GetPageNumConfig()"
            MerProg.Refresh()
            GetPageNumConfig()

            MerProg.Label2.Text = "create clsMerge()"
            MerProg.Refresh()
            ' A new merger is created for every run. Its ParentForm must be set before StartMerge,
            ' because the merge works on the parent form's editor.
            DoMerge = New clsMerge()

            DoMerge.ParentForm = m_ParentForm

            MerProg.Label2.Text = "merging..."
            MerProg.Refresh()
            DoMerge.StartMerge()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MerProg_RunMerge", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Disposing the progress form ends the ShowDialog call in GenerateReport, so a failed
            ' merge returns control to the caller.
            MerProg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Completes a merge in a fixed order. Page size and margins come first so later pagination
    ''' uses the final layout. The TOC section break comes before headers because InsertHDR_FTR
    ''' skips sections counted from the start. Old headers and footers are removed before new ones
    ''' are added. Custom heading styles are applied last.
    ''' </summary>
    Private Sub DoMerge_Finished() Handles DoMerge.Finished
        Try
            m_IsTitleRTFImported = DoMerge.IsTitleRTFImported

            m_ParentForm.TmpPanel.Visible = True
            m_ParentForm.dockingManager.HideContent(m_ParentForm.c1)

            ' Enlarges the progress form and selects the last message in its list before the
            ' finishing steps run.
            MerProg.Height = 245
            MerProg.ListBox1.SelectedIndex = MerProg.ListBox1.Items.Count - 1
            MerProg.ListBox1.Refresh()

            ' Sets MerProg progress to 10%; InsertTableOfContents raises it to 30%,
            ' RemoveHDR_FTRInSSE to 40%, and InsertHDR_FTR adds up to 40 more.
            SetPageSizeAndMargin()

            InsertTableOfContents()

            RemoveHDR_FTRInSSE()

            InsertHDR_FTR()

            ' The default-style mode keeps the heading formats that came from the merge.
            If m_IsDefaultStyle = False Then
                ApplyAllHeadingStyles()
            End If

            ' Moves the editor to the first page before the document is saved and shown.
            m_ParentForm.MTern.TerPosPage(0)

            MerProg.Label2.Text = "Populating Editor..."
            MerProg.Refresh()

            'Load the output into the editor.
            SaveTempGenReport()
            ' APanel is emptied and MTern added back, so the editor is the only control in the
            ' panel.
            m_ParentForm.APanel.Controls.Clear()
            m_ParentForm.ATableLayoutPanel.RowStyles(0).Height = 31
            m_ParentForm.ATableLayoutPanel.RowStyles(1).Height = 31
            PopulateStyleComboBox()
            m_ParentForm.APanel.Controls.Add(m_ParentForm.MTern)
            m_ParentForm.MTern.Dock = DockStyle.Fill

            System.Threading.Thread.Sleep(1000)
            MerProg.ProgressBar1.Value = 90

            MerProg.Label2.Text = "Done..."
            MerProg.Refresh()
            MerProg.ProgressBar1.Value = 100

            'Setup Display
            m_ParentForm.ExportReportToolStripMenuItem.Enabled = True
            m_ParentForm.ExpRepToolStripButton.Enabled = True
            m_ParentForm.ExpRep2ToolStripButton.Visible = True
            m_ParentForm.TabControl1.SelectedIndex = 1
            ' The flag is cleared and the merger released, so the next GenerateReport starts from
            ' a new clsMerge.
            DoMerge.IsTitleRTFImported = False
            DoMerge = Nothing

            System.Threading.Thread.Sleep(1000)
            ' Closing the progress form ends ShowDialog in GenerateReport.
            MerProg.Close()

            ' Collapses the first panel and hides the tabs so the editor fills the view, as
            ' ViewPrevReports also does.
            m_ParentForm.SplitContainer2.Panel1Collapsed = True
            m_ParentForm.TabControlA.HideTabsMode = HideTabsModes.HideAlways
            m_ParentForm.TmpPanel.Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DoMerge_Finished", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the export progress form modally; its RunHTMLExport event runs GenerateTocHTML, and
    ''' m_Timer1_Tick later closes it. SelHTMLFilePath must already be set.
    ''' </summary>
    Public Sub ExportToHTML()
        m_HTMLExpProg = New frmHTMLExpProg()
        m_HTMLExpProg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs while the export form's ShowDialog is open.
    ''' </summary>
    Private Sub m_HTMLExpProg_RunHTMLExport() Handles m_HTMLExpProg.RunHTMLExport
        GenerateTocHTML()
    End Sub

    ''' <summary>
    ''' Exports the editor document as HTML pages plus a menu written into left.htm. The title page,
    ''' if found, becomes Title.htm. It then walks every line. Each heading-styled line that
    ''' contains a letter either finishes a heading or starts one that spans several lines. When a
    ''' heading is finished, the text from its start up to the next heading is copied through
    ''' HtmlTern into its own page, and a menu entry is written. Level-1 headings open a submenu;
    ''' lower levels add entries to the submenu that is open.
    ''' </summary>
    Public Sub GenerateTocHTML()
        Dim LastLine As Integer
        Dim MyTerFields As tc.StrTerField
        Dim StyleName As String = String.Empty
        Dim Ss As String = String.Empty
        Dim HSW As System.IO.StreamWriter = Nothing
        Try
            ' The writer comes back already holding the page head and the opening of masterdiv; a
            ' Nothing result ends the export through the Catch below.
            HSW = GetLeftHTMStreamW()
            If HSW Is Nothing Then
                Throw New Exception()
            End If

            m_ParentForm.MTern.GetTerFields(MyTerFields)
            ' The line count bounds the loop below and is the progress maximum, because the bar
            ' advances once per line.
            LastLine = MyTerFields.TotalLines

            m_HTMLExpProg.ProgMaximum = LastLine

            ' Returns the line before the first "Table of Content" heading. A result of 0 means no
            ' such heading was found, and no title page is exported.
            Dim LPLofTPage As Integer = GetLastLineOfTitlePage(0, LastLine)

            If LPLofTPage <> 0 Then
                ' One extra progress step is added for the title page, so that the final count
                ' matches the maximum.
                m_HTMLExpProg.ProgMaximum += 1
                m_HTMLExpProg.ProgLabel = "Exporting Title..."

                m_ParentForm.MTern.SelectTerText(0, 0, LPLofTPage, 0, True)
                m_ParentForm.HtmlTern.Data = m_ParentForm.MTern.TerGetRtfSel()
                m_ParentForm.MTern.DeselectTerText(True)

                ' The same output format is set before each SaveTerFile call that writes an .htm
                ' page.
                m_ParentForm.HtmlTern.TerSetOutputFormat(4)

                m_ParentForm.HtmlTern.SaveTerFile(m_SelHTMLFilePath & "\Title.htm")

                'Write this section as a first menu item into HSW stream writer.
                HSW.Write("<div class=""menutitle"" onclick=""SwitchMenu('subMenuTitle','Title.htm')"">")
                HSW.Write("HOME")
                HSW.WriteLine("</div>")
                ' An empty submenu is written so the HOME entry has the same shape as the section
                ' entries for SwitchMenu.
                HSW.WriteLine("<span class=""submenu"" id=""subMenuTitle"">")
                HSW.WriteLine("</span>")

                ' The script loads Title.htm into the "main" frame as soon as the menu loads, so
                ' the title is the first page shown.
                HSW.WriteLine("<script>")
                HSW.WriteLine("window.parent.frames(""main"").document.location.href = 'Title.htm';")
                HSW.WriteLine("</script>")

                m_HTMLExpProg.ProgressBar1.Value += 1
            End If

            ' TerGetParaInfo fills these variables by reference; this loop reads StyleI, and the
            ' other values are written into the remaining variables.
            Dim SectI, ParaI, StartOfThread, ParaJ, RowsI, CellsI, NestingLevel, StyleI, LastLineOfPrevSect, Lvl As Integer
            Dim Info8, Info9, Info10, Info11, Info12 As Integer
            Dim LineText As String
            Dim Rows() As Integer
            Dim FirstSectionInvoked As Boolean
            Dim FileName As String
            ' ParaI is used as a line index for TerGetParaInfo, TerGetLine and SelectTerText
            ' alike.
            For ParaI = 0 To (LastLine - 1)

                m_ParentForm.MTern.TerGetParaInfo(ParaI, SectI, ParaJ, NestingLevel, RowsI, StyleI, CellsI, LastLineOfPrevSect, Info8, Info9, Info10, Info11, Info12)

                m_ParentForm.MTern.TerGetStyleInfo(StyleI, StyleName, Lvl)


                ' The heading level is read from the ninth character of the style name: "Heading
                ' 1" has "1" at index 8, so it is level 1. Only a single digit is read.
                If StyleName.ToUpper.StartsWith("HEADING") Then
                    m_ParentForm.MTern.TerGetLine(ParaI, LineText, Rows)

                    ' Heading-styled lines with no letter, such as a blank or number-only line,
                    ' are skipped and do not end an open heading.
                    If IsValidHeading(LineText) Then
                        ' A heading can run across several lines. Their text collects in Ss, and
                        ' the first line is held in StartOfThread, until a line that ends the
                        ' heading arrives.
                        If IsEndOfHeading(LineText) Then
                            Ss &= LineText

                            ' These control characters are removed so the heading text can be
                            ' shown as the progress label and the menu caption.
                            Ss = Ss.Replace(Chr(21), "")
                            Ss = Ss.Replace(Chr(12), "")
                            Ss = Ss.Replace(Chr(20), "")

                            m_HTMLExpProg.ProgLabel = "Exporting " & Ss & "..."

                            ' A heading that started on an earlier line is selected from that
                            ' line; otherwise it is selected from the current one. The selection
                            ' runs to the line GetLastLineOfCurHeading returns, just before the
                            ' next heading that ends.
                            If StartOfThread > 0 Then
                                m_ParentForm.MTern.SelectTerText(StartOfThread, 0, GetLastLineOfCurHeading(ParaI, LastLine, CInt(StyleName.Substring(8, 1))), 0, True)
                            Else
                                m_ParentForm.MTern.SelectTerText(ParaI, 0, GetLastLineOfCurHeading(ParaI, LastLine, CInt(StyleName.Substring(8, 1))), 0, True)

                            End If
                            m_ParentForm.HtmlTern.Data = m_ParentForm.MTern.TerGetRtfSel()
                            m_ParentForm.MTern.DeselectTerText(True)

                            If CInt(StyleName.Substring(8, 1)) = 1 Then
                                If FirstSectionInvoked = True Then
                                    HSW.WriteLine("</span>")
                                End If
                                FileName = "Sec" & ParaI.ToString & ".htm"
                                m_ParentForm.HtmlTern.TerSetOutputFormat(4)
                                m_ParentForm.HtmlTern.SaveTerFile(m_SelHTMLFilePath & "\" & FileName)

                                'Set Stream
                                'Start writing MenuItem Dynamically.
                                HSW.Write("<div class=""menutitle"" onclick=""SwitchMenu('subMenu" & ParaI.ToString & "','" & FileName & "')"">")
                                HSW.Write(Ss)
                                HSW.WriteLine("</div>")
                                HSW.WriteLine("<span class=""submenu"" id=""subMenu" & ParaI.ToString & """>")
                                FirstSectionInvoked = True

                            Else
                                ' Lower-level headings write a page named only by the line number,
                                ' for example 57.htm. They become a clickable entry inside the
                                ' submenu that is open.
                                FileName = ParaI.ToString & ".htm"
                                m_ParentForm.HtmlTern.TerSetOutputFormat(4)

                                m_ParentForm.HtmlTern.SaveTerFile(m_SelHTMLFilePath & "\" & FileName)
                                HSW.Write("<span style=""cursor:hand"" onclick=""ClickNode('" & FileName & "')"">")
                                HSW.Write(Ss)
                                HSW.WriteLine("</span><br>")
                            End If

                            ' Resets the collected text and start line so the next heading starts
                            ' fresh.
                            StartOfThread = 0
                            Ss = String.Empty
                        Else
                            ' Only the first line of a multi-line heading is recorded.
                            If StartOfThread = 0 Then
                                StartOfThread = ParaI
                            End If
                            Ss &= LineText
                        End If
                    End If
                End If
                ' Advances once for every line, heading or not, matching the LastLine maximum.
                m_HTMLExpProg.ProgressBar1.Value += 1
            Next

            ' Closes the submenu of the last level-1 heading.
            If FirstSectionInvoked Then
                HSW.WriteLine("</span>")
            End If

            ' Closes masterdiv, opened in GetLeftHTMStreamW, and then the page.
            HSW.WriteLine("</div>")
            HSW.WriteLine("</BODY>")
            HSW.WriteLine("</HTML>")
            HSW.Flush()
            HSW.Close()
            HSW = Nothing
            ' The browser is opened and the progress form closed in m_Timer1_Tick, after this
            ' event handler has returned.
            m_Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GenerateTocHTML2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If HSW IsNot Nothing Then
                HSW.Close()
                HSW = Nothing
            End If
        End Try


    End Sub

    Private Function GetLastLineOfTitlePage(ByVal CurLine As Integer, ByVal TotalLines As Integer) As Integer
        Try
            Dim CntLast As Boolean
            Dim I As Integer
            Dim LineText As String
            Dim Rows() As Integer
            For I = CurLine To TotalLines - 1

                m_ParentForm.MTern.TerGetLine(I, LineText, Rows)


                If IsValidHeading(LineText) Then
                    If LineText.Contains("Table of Content") Then
                        CntLast = True
                        Exit For
                    End If
                End If
            Next

            If CntLast = True Then
                Return I - 1
            Else
                Return CurLine
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetLastLineOfCurHeading", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return CurLine
        End Try

    End Function

    ''' <summary>
    ''' Finds where the current heading's content ends. It scans from the line after CurLine for the
    ''' next heading-styled line that has a letter and ends a heading, and returns the line before
    ''' it. Any heading level stops the scan. With no later heading it returns the last line; on an
    ''' error it returns CurLine.
    ''' </summary>
    Private Function GetLastLineOfCurHeading(ByVal CurLine As Integer, ByVal TotalLines As Integer, ByVal HeadingLevel As Integer) As Integer
        Try
            Dim CntLast As Boolean
            Dim I, StartOfThread, ParaJ, RowsI, CellsI, NestingLevel, StyleI, LastLineOfPrevSect As Integer
            Dim Info8, Info9, Info10, Info11, Info12 As Integer
            Dim LineText As String
            Dim Rows() As Integer
            Dim StyleName As String = String.Empty
            Dim StyleLvl As Integer

            For I = (CurLine + 1) To (TotalLines - 1)

                m_ParentForm.MTern.TerGetParaInfo(I, StartOfThread, ParaJ, NestingLevel, RowsI, StyleI, CellsI, LastLineOfPrevSect, Info8, Info9, Info10, Info11, Info12)
                m_ParentForm.MTern.TerGetStyleInfo(StyleI, StyleName, StyleLvl)

                ' Only lines whose style name starts with "HEADING", in any case, are examined,
                ' matching the test in GenerateTocHTML.
                If StyleName.ToUpper.StartsWith("HEADING") Then

                    m_ParentForm.MTern.TerGetLine(I, LineText, Rows)
                    If IsValidHeading(LineText) AndAlso IsEndOfHeading(LineText) Then
                        CntLast = True
                        Exit For
                    End If

                End If
            Next

            If CntLast = True Then
                Return I - 1
            Else
                Return TotalLines - 1
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetLastLineOfCurHeading", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return CurLine
        End Try
    End Function

    ''' <summary>
    ''' Redefines Heading 1 to Heading 9 from the stored plan settings; it is called only when the
    ''' default-style mode is off.
    ''' </summary>
    Private Sub ApplyAllHeadingStyles()

        ApplyStyles(PlanHDSet.Heading1, "Heading 1")
        ApplyStyles(PlanHDSet.Heading2, "Heading 2")
        ApplyStyles(PlanHDSet.Heading3, "Heading 3")
        ApplyStyles(PlanHDSet.Heading4, "Heading 4")
        ApplyStyles(PlanHDSet.Heading5, "Heading 5")
        ApplyStyles(PlanHDSet.Heading6, "Heading 6")
        ApplyStyles(PlanHDSet.Heading7, "Heading 7")
        ApplyStyles(PlanHDSet.Heading8, "Heading 8")
        ApplyStyles(PlanHDSet.Heading9, "Heading 9")

    End Sub

    ''' <summary>
    ''' Redefines one named style from a Settings record: character flags, font, size, colours and
    ''' alignment. The flags are summed: bold adds 2, italic 4, underline 1 and strike 8, so bold
    ''' and italic give 6 and all four give 15. Errors are shown, and processing moves on to the
    ''' next style.
    ''' </summary>
    Private Sub ApplyStyles(ByVal Sets As Settings, ByVal StyleName As String)
        Try
            ' Opens the named style for editing; the formatting calls up to the matching
            ' TerEditStyle(False, ...) call are made while it is open.
            m_ParentForm.MTern.TerEditStyle(True, StyleName, True, 2, True)
            Dim CharAttributes As Integer
            If Sets.BOLD = True Then
                CharAttributes += 2
            End If
            If Sets.ITALIC = True Then
                CharAttributes += 4
            End If
            If Sets.Underline = True Then
                CharAttributes += 1
            End If
            If Sets.STRIKE = True Then
                CharAttributes += 8
            End If

            ' The stored font is used only if it matches, ignoring case, an entry in the toolbar
            ' font list; otherwise DefFont.typeface is used.
            Dim FoundFont As Boolean
            For I As Integer = 0 To m_ParentForm.FontToolStripComboBox.Items.Count - 1
                If UCase(m_ParentForm.FontToolStripComboBox.Items.Item(I).ToString) = UCase(Sets.Font) Then
                    FoundFont = True
                    Exit For
                End If
            Next

            If FoundFont Then
                m_ParentForm.MTern.SetTerFont(Sets.Font, True)
            Else
                m_ParentForm.MTern.SetTerFont(DefFont.typeface, True)
            End If

            m_ParentForm.MTern.SetTerPointSize(Sets.SIZE, True)
            m_ParentForm.MTern.SetTerCharStyle(CharAttributes, True, True)

            ' GetRGB is called with 1, 2 and 3 to give the three arguments of Color.FromArgb. For
            ' the prevailing-black value, it reads them from 0.
            If Sets.ForeColor = vbButtonText Then
                'This indicates prevailing black color.
                m_ParentForm.MTern.SetTerColor(Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3)), True)
            Else
                m_ParentForm.MTern.SetTerColor(Color.FromArgb(GetRGB(Sets.ForeColor, 1), GetRGB(Sets.ForeColor, 2), GetRGB(Sets.ForeColor, 3)), True)
            End If

            ' When the stored background equals this value, no background colour is set and the
            ' style keeps its current one.
            If Sets.BackColor <> -2147483643 Then
                m_ParentForm.MTern.SetTerBkColor(Color.FromArgb(GetRGB(Sets.BackColor, 1), GetRGB(Sets.BackColor, 2), GetRGB(Sets.BackColor, 3)), True)
            End If

            ' The stored Align value is passed directly as the paragraph format.
            m_ParentForm.MTern.SetTerParaFmt(Sets.Align, True, True)
            m_ParentForm.MTern.TerEditStyle(False, StyleName, True, 2, True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ApplyStyles", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Redefines "toc 1" to "toc 9"; X runs from 1 and the loop stops when it reaches 10, so there
    ''' are nine passes. Custom mode uses PlanHDSet.TOC for every level. Default mode uses Calibri,
    ''' with level 1 at 12 point and flag value 2, the others at 10 point, all black.
    ''' </summary>
    Private Sub ApplyTocNStyle()
        Dim X As Integer = 1
        Dim CharAttributes As Integer
        Do
            ' Reset on every pass; without it the flag sum would keep growing, and "toc 2" would
            ' get twice the value of "toc 1".
            CharAttributes = 0
            m_ParentForm.MTern.TerEditStyle(True, "toc " & X.ToString, True, 2, True)


            If m_IsDefaultStyle = False Then

                If PlanHDSet.TOC.BOLD = True Then
                    CharAttributes += 2
                End If
                If PlanHDSet.TOC.ITALIC = True Then
                    CharAttributes += 4
                End If
                If PlanHDSet.TOC.Underline = True Then
                    CharAttributes += 1
                End If
                If PlanHDSet.TOC.STRIKE = True Then
                    CharAttributes += 8
                End If

                ' Unlike ApplyStyles and ApplyTOCHeadingStyle, the TOC font is applied without
                ' checking it against the toolbar font list.
                m_ParentForm.MTern.SetTerFont(PlanHDSet.TOC.Font, True)
                m_ParentForm.MTern.SetTerPointSize(PlanHDSet.TOC.SIZE, True)
                m_ParentForm.MTern.SetTerCharStyle(CharAttributes, True, True)


                If PlanHDSet.TOC.ForeColor = vbButtonText Then
                    'This indicates prevailing black color.
                    m_ParentForm.MTern.SetTerColor(Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3)), True)
                Else
                    m_ParentForm.MTern.SetTerColor(Color.FromArgb(GetRGB(PlanHDSet.TOC.ForeColor, 1), _
                               GetRGB(PlanHDSet.TOC.ForeColor, 2), _
                               GetRGB(PlanHDSet.TOC.ForeColor, 3)), True)
                End If

                If PlanHDSet.TOC.BackColor <> -2147483643 Then
                    m_ParentForm.MTern.SetTerBkColor(Color.FromArgb(GetRGB(PlanHDSet.TOC.BackColor, 1), _
                               GetRGB(PlanHDSet.TOC.BackColor, 2), _
                                  GetRGB(PlanHDSet.TOC.BackColor, 3)), True)

                End If

            Else

                m_ParentForm.MTern.SetTerFont("Calibri", True)
                If X = 1 Then
                    m_ParentForm.MTern.SetTerPointSize(12, True)
                    m_ParentForm.MTern.SetTerCharStyle(2, True, True)

                Else
                    m_ParentForm.MTern.SetTerPointSize(10, True)
                End If

                m_ParentForm.MTern.SetTerColor(Color.Black, True)

            End If

            m_ParentForm.MTern.TerEditStyle(False, "toc " & X.ToString, True, 2, True)


            X += 1
        Loop Until X = 10

    End Sub

    ''' <summary>
    ''' Copies the default.htm and left.htm templates from the application folder, overwriting
    ''' earlier copies. It opens left.htm for appending and writes the page style, the end of HEAD,
    ''' the start of BODY and the opening masterdiv tag. The caller writes the menu items and the
    ''' closing tags and must close the writer. On an error it shows a message and returns Nothing.
    ''' </summary>
    Private Function GetLeftHTMStreamW() As System.IO.StreamWriter

        Dim HSW As System.IO.StreamWriter = Nothing
        Try
            System.IO.File.Copy(Application.StartupPath & "\default.htm", m_SelHTMLFilePath & "\default.htm", True)
            System.IO.File.Copy(Application.StartupPath & "\left.htm", m_SelHTMLFilePath & "\left.htm", True)

            HSW = System.IO.File.AppendText(m_SelHTMLFilePath & "\left.htm")
            HSW.WriteLine()
            HSW.WriteLine("<style type=""text/css"">")
            HSW.WriteLine("BODY {font-family:Tahoma;font-size:11px;color:#000000;font-style:normal;text-decoration:none;font-weight:normal}")
            HSW.WriteLine("</style>")
            HSW.WriteLine()
            HSW.WriteLine("</HEAD>")
            HSW.WriteLine()
            HSW.WriteLine("<BODY>")
            HSW.WriteLine("<div id=""masterdiv"">")
            Return HSW
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetLeftHTMStreamW", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A line ends a heading when its last two characters are CR LF, or when either of them is
    ''' character 21. It reads both positions, so it expects a line of at least two characters.
    ''' </summary>
    Private Function IsEndOfHeading(ByVal LineText As String) As Boolean

        If Asc(LineText(LineText.Length - 2)) = 13 And Asc(LineText(LineText.Length - 1)) = 10 Then
            Return True
        End If
        If Asc(LineText(LineText.Length - 2)) = 21 Or Asc(LineText(LineText.Length - 1)) = 21 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' True as soon as any character is a letter: "1.2" gives False and "1 Intro" gives True. An
    ''' empty string gives False.
    ''' </summary>
    Private Function IsValidHeading(ByVal NewParaTextSel As String) As Boolean
        Dim FirstLtrFnd As Boolean
        For I As Integer = 0 To NewParaTextSel.Length - 1
            If Char.IsLetter(NewParaTextSel.Chars(I)) Then
                FirstLtrFnd = True
                Exit For
            End If
        Next

        Return FirstLtrFnd
    End Function

    ''' <summary>
    ''' Adds each message from the merger to the progress list and selects it, so the newest message
    ''' stays in view.
    ''' </summary>
    Private Sub DoMerge_UpdateListBox(ByVal data As String) Handles DoMerge.UpdateListBox
        Dim ListPos As Integer = MerProg.ListBox1.Items.Add(data)
        MerProg.ListBox1.SelectedIndex = ListPos
        MerProg.ListBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Refills the style combo box with every style name in MTern; the value from TerGetParam(4) is
    ''' used as the number of styles to read.
    ''' </summary>
    Private Sub PopulateStyleComboBox()
        Dim I As Integer
        Dim StyleName As String = String.Empty

        m_ParentForm.StyleToolStripComboBox.Items.Clear()

        Dim TotalStyles As Integer = m_ParentForm.MTern.TerGetParam(4)
        Dim Lvl As Integer
        For I = 0 To TotalStyles - 1
            m_ParentForm.MTern.TerGetStyleInfo(I, StyleName, Lvl)
            m_ParentForm.StyleToolStripComboBox.Items.Add(StyleName)
        Next
    End Sub

    ''' <summary>
    ''' Sets A4 paper and converts the pixel margins to twips before any pagination-dependent step
    ''' runs; progress goes to 10%.
    ''' </summary>
    Private Sub SetPageSizeAndMargin()
        MerProg.Label2.Text = "Setting Size and Margin of Page..."
        MerProg.Refresh()

        m_ParentForm.MTern.TerSetSectPageSize(-1, System.Drawing.Printing.PaperKind.A4, -1, -1, True)

        ' At 15 twips per pixel, each 70-pixel margin becomes 1050 twips.
        m_ParentForm.MTern.TerSetMarginEx(-1, CInt(Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels), CInt(Compatibility.VB6.TwipsPerPixelX * RightMarginPixels), -1, -1, -1, -1, True)

        MerProg.ProgressBar1.Value = 10
    End Sub

    ''' <summary>
    ''' Works only when the merge imported a title document. The merger left a placeholder string in
    ''' the text at the point where the contents belong. The placeholder is always removed. Unless
    ''' custom styles have the TOC turned off, a section break, a "Table of Contents" heading, a TOC
    ''' field and the toc styles are put in its place. Errors are re-thrown, so DoMerge_Finished
    ''' reports them and skips the remaining finishing steps.
    ''' </summary>
    Private Sub InsertTableOfContents()
        Try
            Dim STOC, PrevSect, LstLine, CurSect, Pos As Integer
            Dim LSame As Boolean
            Dim Tmp As String = String.Empty

            If DoMerge.IsTitleRTFImported Then

                If m_IsDefaultStyle = False Then
                    If PlanHDSet.PlanSettings.TOC = False Then
                        STOC = 0
                        Dim TOCGuild As String = DoMerge.TOCGuidStr
                        ' The merger's placeholder is cleared once it is read, so it is used only
                        ' once.
                        DoMerge.TOCGuidStr = Nothing
                        ' The search returns the placeholder's position, or -1 when it is not
                        ' present, in which case nothing is deleted.
                        STOC = m_ParentForm.MTern.TerSearchReplace2(TOCGuild, "", TERN._TSR_OPTS.TSR_WHOLE_WORD, STOC)

                        If STOC > -1 Then
                            ' A replacement-only call with an empty Tmp over the placeholder range
                            ' deletes it: a 36-character placeholder at position 500 covers 500 to
                            ' 535.
                            m_ParentForm.MTern.TerSearchReplace2("", Tmp, TERN._TSR_OPTS.TSR_REPLACEMENT_ONLY, STOC, STOC + TOCGuild.Length - 1)
                        End If

                        m_ParentForm.MTern.TerRepaginate()
                        Exit Sub

                    End If
                End If


                STOC = 0
                Dim TOCGuid As String = DoMerge.TOCGuidStr
                DoMerge.TOCGuidStr = Nothing
                STOC = m_ParentForm.MTern.TerSearchReplace2(TOCGuid, "", TERN._TSR_OPTS.TSR_WHOLE_WORD, STOC)
                If STOC > -1 Then

                    MerProg.Label2.Text = "Inserting Table of Contents..."
                    MerProg.Refresh()

                    m_ParentForm.MTern.TerSearchReplace2("", Tmp, TERN._TSR_OPTS.TSR_REPLACEMENT_ONLY, STOC, STOC + TOCGuid.Length - 1)

                    ' The section break puts the contents after the title in their own section,
                    ' which is why InsertHDR_FTR can skip the first section.
                    m_ParentForm.MTern.TerSectBreak(True)

                    'Set the last orientation to Section 2's orientation.
                    m_ParentForm.MTern.TerGetSectInfo(PrevSect, CurSect, LSame, LstLine)
                    m_ParentForm.MTern.TerSetSectEx(PrevSect, CurSect, True, 1)

                    ' The TOC Heading style is made current before the title text is inserted, so
                    ' the heading paragraph uses it.
                    ApplyTOCHeadingStyle()
                    m_ParentForm.MTern.InsertTerText("Table of Contents")
                    m_ParentForm.MTern.TerCommand(TERN.TE_COMMANDS.TE_CMD_PARA_AFT)

                    m_ParentForm.MTern.TerInsertToc()

                    ' The toc styles are redefined after the TOC is inserted.
                    ApplyTocNStyle()

                    MerProg.ProgressBar1.Value = 30
                End If

                '-------------------------------------------
            End If


            ' Repaginates so that the page counts read by InsertHDR_FTR include the new section
            ' and contents.
            m_ParentForm.MTern.TerRepaginate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Defines "TOC Heading" and applies it to the current paragraph. TerEditStyle(True, ...)
    ''' returns the style's id, which is kept for TerSelectParaStyle after editing closes. Custom
    ''' mode uses PlanHDSet.TOC_Heading, with the same font fallback and colour rules as
    ''' ApplyStyles. Default mode uses Times New Roman 14 point, flag value 2, red.
    ''' </summary>
    Private Sub ApplyTOCHeadingStyle()
        Dim TOCHead As Integer = m_ParentForm.MTern.TerEditStyle(True, "TOC Heading", True, 2, True)
        Dim CharAttributes As Integer

        If m_IsDefaultStyle = False Then

            If PlanHDSet.TOC_Heading.BOLD = True Then
                CharAttributes += 2
            End If
            If PlanHDSet.TOC_Heading.ITALIC = True Then
                CharAttributes += 4
            End If
            If PlanHDSet.TOC_Heading.Underline = True Then
                CharAttributes += 1
            End If
            If PlanHDSet.TOC_Heading.STRIKE = True Then
                CharAttributes += 8
            End If

            ' Find out if the font is in the list of fonts or not. If it's in there apply that font else apply the default font.
            Dim FoundFont As Boolean
            For I As Integer = 0 To m_ParentForm.FontToolStripComboBox.Items.Count - 1
                If UCase(m_ParentForm.FontToolStripComboBox.Items.Item(I).ToString) = UCase(PlanHDSet.TOC_Heading.Font) Then
                    FoundFont = True
                    Exit For
                End If
            Next

            If FoundFont Then
                m_ParentForm.MTern.SetTerFont(PlanHDSet.TOC_Heading.Font, True)
            Else
                m_ParentForm.MTern.SetTerFont(DefFont.typeface, True)
            End If

            m_ParentForm.MTern.SetTerPointSize(PlanHDSet.TOC_Heading.SIZE, True)
            m_ParentForm.MTern.SetTerCharStyle(CharAttributes, True, True)


            If PlanHDSet.TOC_Heading.ForeColor = vbButtonText Then
                m_ParentForm.MTern.SetTerColor(Color.FromArgb(GetRGB(vbBlack, 1), GetRGB(vbBlack, 2), GetRGB(vbBlack, 3)), True)
                'This indicates prevailing black color.
            Else
                m_ParentForm.MTern.SetTerColor(Color.FromArgb(GetRGB(PlanHDSet.TOC_Heading.ForeColor, 1), _
                           GetRGB(PlanHDSet.TOC_Heading.ForeColor, 2), _
                           GetRGB(PlanHDSet.TOC_Heading.ForeColor, 3)), True)
            End If

            If PlanHDSet.TOC_Heading.BackColor <> -2147483643 Then
                m_ParentForm.MTern.SetTerBkColor(Color.FromArgb(GetRGB(PlanHDSet.TOC_Heading.BackColor, 1), _
                           GetRGB(PlanHDSet.TOC_Heading.BackColor, 2), _
                              GetRGB(PlanHDSet.TOC_Heading.BackColor, 3)), True)
            End If


            m_ParentForm.MTern.SetTerParaFmt(PlanHDSet.TOC_Heading.Align, True, True)

        Else

            m_ParentForm.MTern.SetTerFont("Times New Roman", True)
            m_ParentForm.MTern.SetTerPointSize(14, True)
            m_ParentForm.MTern.SetTerCharStyle(2, True, True)
            m_ParentForm.MTern.SetTerColor(Color.Red, True)
            m_ParentForm.MTern.SetTerParaFmt(1, True, True)

        End If
        m_ParentForm.MTern.TerEditStyle(False, "TOC Heading", True, 2, True)
        ' Applied only after the style definition is closed, so the paragraph takes the finished
        ' style.
        m_ParentForm.MTern.TerSelectParaStyle(TOCHead, True)
    End Sub

    ''' <summary>
    ''' Sets "toc 1" to "toc 9" to Calibri black with paragraph format 1024: 12 point with flag
    ''' value 2 for the first level and 10 point for the rest.
    ''' </summary>
    Private Sub SetTOCStyle()
        Dim StyleNames() As String = New String() {"toc 1", "toc 2", "toc 3", "toc 4", "toc 5", "toc 6", "toc 7", "toc 8", "toc 9"}
        Dim StyleName As String

        Try
            Dim X As Integer
            For X = 0 To StyleNames.Length - 1

                StyleName = CStr(StyleNames.GetValue(X))
                m_ParentForm.MTern.TerEditStyle(True, StyleName, True, 2, True)
                m_ParentForm.MTern.SetTerFont("Calibri", True)

                If X = 0 Then
                    m_ParentForm.MTern.SetTerPointSize(12, True)
                    m_ParentForm.MTern.SetTerCharStyle(2, True, True)
                Else
                    m_ParentForm.MTern.SetTerPointSize(10, True)
                End If

                m_ParentForm.MTern.SetTerParaFmt(1024, True, True)
                m_ParentForm.MTern.SetTerColor(Color.Black, True)
                m_ParentForm.MTern.TerEditStyle(False, StyleName, True, 2, True)

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetTOCStyle", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes each existing header and footer kind named by these codes, so headers and footers
    ''' from the merged content do not stay alongside the new ones; progress goes to 40%.
    ''' </summary>
    Private Sub RemoveHDR_FTRInSSE()
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(17), False)
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(16), False)
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(25), False)
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(26), False)
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(2), False)
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(3), False)
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(7), False)
        m_ParentForm.MTern.TerDeleteHdrFtr(Chr(8), False)
        MerProg.ProgressBar1.Value = 40

    End Sub

    ''' <summary>
    ''' Adds the stored header, footer and page number to each section from StartSectNo on.
    ''' StartSectNo is 1, skipping the title section, when a title was imported and a contents
    ''' section was added: always in default mode, and in custom mode only when PlanSettings.TOC is
    ''' on. A first pass counts the sections that will be changed, to split 40 progress points among
    ''' them. A second pass edits each of those sections once, at its first page.
    ''' </summary>
    Private Sub InsertHDR_FTR()
        Dim StartSectNo As Integer = 0
        If DoMerge.IsTitleRTFImported Then
            If Not m_IsDefaultStyle Then
                If PlanHDSet.PlanSettings.TOC = True Then
                    StartSectNo = 1
                Else
                    StartSectNo = 0
                End If
            Else
                StartSectNo = 1
            End If
        Else
            StartSectNo = 0
        End If

        Dim TotalPgs As Integer
        Dim TotalPgsWiHF As Integer
        Dim PgSect, LstSectNo, SectPgCntr, TotalSections As Integer
        Dim PgWidth, PgHeight, I As Integer
        Dim HdrDone, FtrDone As Boolean


        m_ParentForm.MTern.TerGetPageCount(TotalPgs, TotalSections)

        LstSectNo = -1
        ' Counts sections rather than pages: SectPgCntr goes up only when a page's section differs
        ' from the one before.
        For I = 0 To TotalPgs - 1
            PgSect = m_ParentForm.MTern.TerGetPageSect(I)
            If PgSect <> LstSectNo Then
                LstSectNo = PgSect
                SectPgCntr += 1
                If SectPgCntr > StartSectNo Then
                    TotalPgsWiHF += 1
                End If
            End If
        Next

        ' With 4 sections and StartSectNo 1 there are 3 to change, and CInt(40 / 3) is 13, so
        ' progress ends at 40 + 39 = 79; with 6, CInt(6.67) is 7 and it ends at 82.
        Dim IncR As Integer = CInt(40 / TotalPgsWiHF)

        LstSectNo = -1
        SectPgCntr = 0
        HdrDone = False
        FtrDone = False
        For I = 0 To TotalPgs - 1
            PgSect = m_ParentForm.MTern.TerGetPageSect(I)
            If PgSect <> LstSectNo Then
                LstSectNo = PgSect
                SectPgCntr = SectPgCntr + 1

                If SectPgCntr > StartSectNo Then

                    ' The page width sets the length of the drawn line: the width minus both
                    ' margins in twips, so 11906 twips becomes 11906 - 2100 = 9806.
                    m_ParentForm.MTern.TerGetPageOrientEx(I, PgWidth, PgHeight)

                    If Header.Show = HTRFTRShow.Yes Then
                        MerProg.Label2.Text = "Inserting Header..."
                        MerProg.Refresh()

                        HdrDone = True
                        ' TerGetSeqSect turns the page's section into the number TerPosHdrFtr
                        ' expects; the True here and the False below choose between the header and
                        ' footer positions paired with Header and Footer.
                        m_ParentForm.MTern.TerPosHdrFtr(m_ParentForm.MTern.TerGetSeqSect(PgSect), True, 0, True)
                        SetHeaderStyle()
                        m_ParentForm.MTern.InsertTerText(Header.Text, True)
                        m_ParentForm.MTern.TerInsertDrawObject(3, 0, -1, CInt(PgWidth - (Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels + Compatibility.VB6.TwipsPerPixelX * RightMarginPixels)), -1)
                        m_ParentForm.MTern.TerCommand(677)
                    End If

                    If Footer.Show = HTRFTRShow.Yes Then
                        MerProg.Label2.Text = "Inserting Footer..."
                        MerProg.Refresh()

                        FtrDone = True
                        m_ParentForm.MTern.TerPosHdrFtr(m_ParentForm.MTern.TerGetSeqSect(PgSect), False, 0, True)
                        SetFooterStyle()
                        m_ParentForm.MTern.InsertTerText(Footer.Text, True)
                        m_ParentForm.MTern.TerInsertDrawObject(3, 0, -100, CInt(PgWidth - (Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels + Compatibility.VB6.TwipsPerPixelX * RightMarginPixels)), -1)
                        m_ParentForm.MTern.TerCommand(677)
                    End If

                    ' The page number goes into the footer. When footer text was inserted, three
                    ' spaces separate them; when not, the drawn line is added here instead so each
                    ' footer still gets one.
                    If PgNumShow Then
                        m_ParentForm.MTern.TerPosHdrFtr(m_ParentForm.MTern.TerGetSeqSect(PgSect), False, 1, True)
                        If FtrDone = True Then
                            m_ParentForm.MTern.InsertTerText("   ", True)
                        End If


                        m_ParentForm.MTern.TerCommand(719)
                        ' The whole footer paragraph, including the page number, is selected so
                        ' SetFooterStyle formats it all.
                        m_ParentForm.MTern.TerSelectParaText(True)
                        SetFooterStyle()
                        m_ParentForm.MTern.DeselectTerText(True)
                        If FtrDone = False Then
                            m_ParentForm.MTern.TerInsertDrawObject(3, 0, -100, CInt(PgWidth - (Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels + Compatibility.VB6.TwipsPerPixelX * RightMarginPixels)), -1)

                        End If
                        m_ParentForm.MTern.TerCommand(677)

                    End If

                    MerProg.ProgressBar1.Value += IncR

                End If


            End If
        Next

        ' Repaginates once after all headers and footers are in place.
        m_ParentForm.MTern.TerRepaginate(True)
    End Sub

    ''' <summary>
    ''' Fixed header format: black Times New Roman 8 point with paragraph format 1024.
    ''' </summary>
    Private Sub SetHeaderStyle()
        m_ParentForm.MTern.SetTerColor(Color.Black, True)
        m_ParentForm.MTern.SetTerFont("Times New Roman", True)
        m_ParentForm.MTern.SetTerPointSize(8, True)
        m_ParentForm.MTern.SetTerParaFmt(1024, True, True)
    End Sub

    ''' <summary>
    ''' Fixed footer format: black Times New Roman 8 point italic (flag value 4) with paragraph
    ''' format 2.
    ''' </summary>
    Private Sub SetFooterStyle()
        m_ParentForm.MTern.SetTerColor(Color.Black, True)
        m_ParentForm.MTern.SetTerFont("Times New Roman", True)
        m_ParentForm.MTern.SetTerPointSize(8, True)
        m_ParentForm.MTern.SetTerCharStyle(4, True, True)
        m_ParentForm.MTern.SetTerParaFmt(2, True, True)
    End Sub

    ''' <summary>
    ''' Reads whether page numbers are shown. A profile ID of -1 reads the shared table and a
    ''' positive ID reads that profile's rows; both are ordered by ID. The third row holds the
    ''' page-number setting, while GetHeaderFooterConfig reads the first two. There is no Try here,
    ''' so an error goes to the handler in MerProg_RunMerge.
    ''' </summary>
    Private Sub GetPageNumConfig()

        Dim Sel As String = String.Empty

        If m_ParentForm.IMDFileInst.SelProfileID = -1 Then
            Sel = "SELECT * FROM HDRFTRPgNum ORDER BY ID ASC"
        ElseIf m_ParentForm.IMDFileInst.SelProfileID > 0 Then
            Sel = "SELECT * FROM HDRFTRPgNumInst WHERE ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID & " ORDER BY ID ASC"
        End If

        Dim DT As DataTable = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(Sel)

        Dim DR As DataRow

        DR = DT.Rows(2)
        If CBool(DR.Item("InsChecked")) Then
            PgNumShow = True
        Else
            PgNumShow = False
        End If

    End Sub


    ''' <summary>
    ''' Loads Header and Footer from rows 0 and 1 of the same table as GetPageNumConfig. Each gets
    ''' its InsChecked flag and InsText. CompanyFormat can append a space and a name: 1 a short and
    ''' 2 a full business name, plus, in the consultant editions only, 3 a short and 4 a long
    ''' consultant name. Consultant editions read business names from ClientDetails in the plan
    ''' database; others read them from CompanyDetails in the global database.
    ''' </summary>
    Private Sub GetHeaderFooterConfig()

        Dim Sel As String = String.Empty

        Try
            If m_ParentForm.IMDFileInst.SelProfileID = -1 Then
                Sel = "SELECT * FROM HDRFTRPgNum ORDER BY ID ASC"
            ElseIf m_ParentForm.IMDFileInst.SelProfileID > 0 Then
                Sel = "SELECT * FROM HDRFTRPgNumInst WHERE ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID & " ORDER BY ID ASC"
            End If

            Dim DT As DataTable = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(Sel)

            Dim DR, RR As DataRow
            Dim RT As DataTable


            DR = DT.Rows(0)
            If CBool(DR.Item("InsChecked")) Then
                Header.Show = HTRFTRShow.Yes
            Else
                Header.Show = HTRFTRShow.No
            End If
            Header.Text = DR.Item("InsText").ToString
            ' IsNewPiracy selects which object reports the product edition; the name lookups are
            ' the same in both branches.
            If IsNewPiracy Then
                If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
                    ' With InsText "Business Plan", CompanyFormat 2 and BusiEntityName "Name", the
                    ' header becomes "Business Plan Name"; a value outside the listed cases leaves
                    ' InsText unchanged.
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityName")
                        Case 3
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("ConShort")
                        Case 4
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("ConLong")
                        Case Else
                    End Select
                Else
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityName")
                    End Select
                End If
            Else
                If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityName")
                        Case 3
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("ConShort")
                        Case 4
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("ConLong")
                        Case Else
                    End Select
                Else
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Header.Text &= " " & RR.Item("BusiEntityName")
                    End Select
                End If
            End If

            ' The footer follows the same rules, using the second row.
            DR = DT.Rows(1)
            If CBool(DR.Item("InsChecked")) Then
                Footer.Show = HTRFTRShow.Yes
            Else
                Footer.Show = HTRFTRShow.No
            End If
            Footer.Text = DR.Item("InsText").ToString
            If IsNewPiracy Then
                If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityName")
                        Case 3
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("ConShort")
                        Case 4
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("ConLong")
                        Case Else
                    End Select
                Else
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityName")
                        Case Else
                    End Select
                End If

            Else
                If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityName")
                        Case 3
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("ConShort")
                        Case 4
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("ConLong")
                        Case Else
                    End Select
                Else
                    Select Case CInt(DR.Item("CompanyFormat"))
                        Case 1
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityNameShort")
                        Case 2
                            RT = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                            RR = RT.Rows(0)
                            Footer.Text &= " " & RR.Item("BusiEntityName")
                        Case Else
                    End Select
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetHeaderFooterConfig", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try


    End Sub

    ''' <summary>
    ''' Loads a saved report file into MTern and sets up the same editor view that DoMerge_Finished
    ''' builds, with export enabled and the sample-text buttons hidden.
    ''' </summary>
    Public Sub ViewPrevReports(ByVal PrevReportsForm As frmPrevReports)
        Try
            m_ParentForm.TmpPanel.Visible = True
            m_ParentForm.dockingManager.HideContent(m_ParentForm.c1)

            m_ParentForm.MTern.ReadTerFile(PrevReportsForm.PrevRepFilePath)
            m_ParentForm.MTern.TerPosPage(0)
            m_ParentForm.APanel.Controls.Clear()
            m_ParentForm.ATableLayoutPanel.RowStyles(0).Height = 31
            m_ParentForm.ATableLayoutPanel.RowStyles(1).Height = 31
            PopulateStyleComboBox()
            m_ParentForm.APanel.Controls.Add(m_ParentForm.MTern)
            m_ParentForm.MTern.Dock = DockStyle.Fill

            m_ParentForm.InsSampleTxButton.Visible = False
            m_ParentForm.ModifySampleTxButton.Visible = False

            m_ParentForm.ExportReportToolStripMenuItem.Enabled = True
            m_ParentForm.ExpRepToolStripButton.Enabled = True
            m_ParentForm.ExpRep2ToolStripButton.Visible = True
            m_ParentForm.TabControl1.SelectedIndex = 1

            m_ParentForm.SplitContainer2.Panel1Collapsed = True
            m_ParentForm.TabControlA.HideTabsMode = HideTabsModes.HideAlways

            m_ParentForm.TmpPanel.Visible = False
            m_ParentForm.MTern.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ViewPrevReports", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the editor, tags it "RTemplate" and has RTFInst load the stored template into it.
    ''' Unlike the report views, it leaves APanel as it is and hides the second export button.
    ''' </summary>
    Public Sub LoadReportTemplates(ByVal RTFInst As clsRTF, ByVal MRTFFileName As String, ByVal IsFromImportMaster As Boolean)
        Try
            m_ParentForm.TmpPanel.Visible = True
            m_ParentForm.dockingManager.HideContent(m_ParentForm.c1)

            m_ParentForm.MTern.Data = String.Empty
            m_ParentForm.MTern.Tag = "RTemplate"
            RTFInst.LoadMRTFFromBLOBToTern(MRTFFileName, IsFromImportMaster)
            m_ParentForm.MTern.TerPosPage(0)
            m_ParentForm.ATableLayoutPanel.RowStyles(0).Height = 31
            m_ParentForm.ATableLayoutPanel.RowStyles(1).Height = 31

            PopulateStyleComboBox()

            m_ParentForm.InsSampleTxButton.Visible = False
            m_ParentForm.ModifySampleTxButton.Visible = False

            m_ParentForm.ExpRep2ToolStripButton.Visible = False

            m_ParentForm.TabControl1.SelectedIndex = 1

            m_ParentForm.SplitContainer2.Panel1Collapsed = True
            m_ParentForm.TabControlA.HideTabsMode = HideTabsModes.HideAlways

            m_ParentForm.TmpPanel.Visible = False
            m_ParentForm.MTern.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadReportTemplates", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current editor content to the cache folder under the application folder. A new
    ''' GUID is used for each file name, so a saved report never overwrites another. The folder is
    ''' then trimmed to TempGenRepDirCapacity.
    ''' </summary>
    Private Sub SaveTempGenReport()
        Try
            'Check for the Temporary Generated Report Directory
            If Not Directory.Exists(Application.StartupPath & "\TempGenReport") Then
                Directory.CreateDirectory(Application.StartupPath & "\TempGenReport")
            End If

            'Save report into a rtf file.

            m_ParentForm.MTern.TerSetOutputFormat(2)
            ' Output format 2 is set before saving, to match the .rtf extension.
            m_ParentForm.MTern.SaveTerFile(Application.StartupPath & "\TempGenReport\" + System.Guid.NewGuid.ToString + ".rtf")
            AdjustTempGenReportDirSize(Application.StartupPath & "\TempGenReport")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveTempGenReport", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the folder's total size is over the limit. The .rtf files are loaded into a
    ''' ListView that is never shown, sorted by the ListViewColumnSorter on the Date Created column,
    ''' and deleted in that order. The size is measured again after each deletion, and the loop
    ''' stops once it is at or under the limit or no listed files are left. Files of other types
    ''' count toward the size but are never deleted.
    ''' </summary>
    Private Sub AdjustTempGenReportDirSize(ByVal TemGenRepDir As String)
        If GetTempGenRepDirSize(TemGenRepDir) > TempGenRepDirCapacity Then

            Dim MyFileListViewInst As New System.Windows.Forms.ListView
            Dim MyListViewColumnSorter As New ListViewColumnSorter()

            MyFileListViewInst.ListViewItemSorter = MyListViewColumnSorter
            MyFileListViewInst.Sorting = SortOrder.Ascending
            MyFileListViewInst.AutoArrange = True

            With MyFileListViewInst

                .View = View.Details
                .MultiSelect = False
                .FullRowSelect = True
                .HideSelection = False

                .Columns.Add("Name", 170, HorizontalAlignment.Left)
                .Columns.Add("Size", 100, HorizontalAlignment.Left)
                .Columns.Add("Date Created", 150, HorizontalAlignment.Left)

            End With

            Dim BkUpFileInfoList As System.IO.FileInfo()
            Dim BkUpDirInfo As New System.IO.DirectoryInfo(TemGenRepDir)
            BkUpFileInfoList = BkUpDirInfo.GetFiles
            Dim I As Integer
            For I = 0 To BkUpFileInfoList.Length - 1
                Dim FileInfoInst As System.IO.FileInfo
                FileInfoInst = CType(BkUpFileInfoList.GetValue(I), System.IO.FileInfo)
                If LCase(FileInfoInst.Extension) = ".rtf" Then
                    Dim FileName As String = System.IO.Path.GetFileNameWithoutExtension(FileInfoInst.FullName)
                    Dim ListViewItemInst As System.Windows.Forms.ListViewItem = MyFileListViewInst.Items.Add(FileName, 1)
                    ListViewItemInst.SubItems.Add(CStr(FileInfoInst.Length))
                    ListViewItemInst.SubItems.Add(CStr(FileInfoInst.CreationTime))
                    ListViewItemInst.Tag = FileInfoInst.FullName
                End If
            Next
            ' Column 2 is the Date Created text added for each file above.
            MyListViewColumnSorter.SortColumn = 2
            MyListViewColumnSorter.SortOrder = SortOrder.Ascending
            MyFileListViewInst.Sort()

            Dim X As Integer = 0
            ' At 52,000,000 bytes, deleting a first file of 3,000,000 bytes leaves 49,000,000, and
            ' the loop ends.
            Do While GetTempGenRepDirSize(TemGenRepDir) > TempGenRepDirCapacity
                Dim FileInfoInst As FileInfo
                FileInfoInst = New System.IO.FileInfo(CStr(MyFileListViewInst.Items.Item(X).Tag))
                FileInfoInst.Delete()
                X += 1
                If X >= MyFileListViewInst.Items.Count Then
                    Exit Do
                End If
            Loop

        End If
    End Sub

    ''' <summary>
    ''' Adds up the lengths of every file directly in the folder, whatever its type; subfolders are
    ''' not counted.
    ''' </summary>
    Private Function GetTempGenRepDirSize(ByVal BkUpFileDir As String) As Long
        Dim Size As Long
        Dim BkUpFileInfoList As System.IO.FileInfo()
        Dim BkUpDirInfo As New System.IO.DirectoryInfo(BkUpFileDir)
        BkUpFileInfoList = BkUpDirInfo.GetFiles
        For I As Integer = 0 To BkUpFileInfoList.Length - 1
            Dim FileInfoInst As System.IO.FileInfo
            FileInfoInst = CType(BkUpFileInfoList.GetValue(I), System.IO.FileInfo)
            Size = Size + FileInfoInst.Length
        Next
        Return Size
    End Function

#Region "Initialization And Termination"
    ''' <summary>
    ''' IsDefaultStyle chooses between the built-in formats and the stored PlanHDSet formats for the
    ''' whole life of the instance.
    ''' </summary>
    Public Sub New(ByVal IsDefaultStyle As Boolean)
        MyBase.New()

        m_IsDefaultStyle = IsDefaultStyle
        m_Timer1 = New Timer
    End Sub
    ''' <summary>
    ''' Leaves m_IsDefaultStyle False, so the stored plan formats are applied.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        m_Timer1 = New Timer
    End Sub

#End Region

    ''' <summary>
    ''' Disables itself first so it acts only once per export. It opens default.htm with the shell's
    ''' default program, then closes the export progress form if it is still open, which ends
    ''' ShowDialog in ExportToHTML.
    ''' </summary>
    Private Sub m_Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Timer1.Tick
        m_Timer1.Enabled = False
        Try
            OpenDocument(m_SelHTMLFilePath & "\default.htm")
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error in m_Timer1_Tick", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Finally
            If Not m_HTMLExpProg Is Nothing AndAlso Not m_HTMLExpProg.IsDisposed Then
                m_HTMLExpProg.Close()
            End If
        End Try

    End Sub

End Class
