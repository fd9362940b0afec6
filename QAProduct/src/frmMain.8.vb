Imports System.IO
Imports tern
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Forms
Imports Crownwood.DotNetMagic.Controls
Imports System.Windows.Forms.MouseButtons
Imports System.Windows.Forms.FormWindowState
Imports System.Windows.Forms.CheckState
Imports System.Drawing.Printing
Imports System.Threading
Imports System
Imports SpreadsheetGear

Partial Public Class frmMain
    Inherits DotNetMagicForm

    Private Sub LoadRestOfSettings(ByVal StyleFilePath As String)

        ' Each setting is read from the [Other] section of the given INI file, trimmed and stored
        ' on PlanSet.PlanSettings; PageBreaks stays the raw trimmed text, while the rest go
        ' through EvaluateBoolean, so a missing key yields False.
        PlanSet.PlanSettings.PageBreaks = Trim(INIAcc.INIRead(StyleFilePath, "Other", "PageBreaks", ""))
        PlanSet.PlanSettings.TOC = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "TOC", "")))
        ' The file stores whether all items are shown under the key All, so AnswersOnly is first
        ' loaded with that value and then flipped on the next line; All=TRUE gives AnswersOnly
        ' False, and All missing or anything else gives AnswersOnly True.
        PlanSet.PlanSettings.AnswersOnly = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "All", "")))
        PlanSet.PlanSettings.AnswersOnly = Not PlanSet.PlanSettings.AnswersOnly
        PlanSet.PlanSettings.HTML = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "HTML", "")))

        PlanSet.PlanSettings.Frames = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "Frames", "")))

    End Sub

    ''' <summary>
    ''' Reads the same [Other] keys with the same rules as LoadRestOfSettings, but fills
    ''' PlanHDSet.PlanSettings instead of PlanSet, so the two setting sets can be loaded from
    ''' different style files.
    ''' </summary>
    Private Sub LoadHDRestOfSettings(ByVal StyleFilePath As String)

        PlanHDSet.PlanSettings.PageBreaks = Trim(INIAcc.INIRead(StyleFilePath, "Other", "PageBreaks", ""))
        PlanHDSet.PlanSettings.TOC = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "TOC", "")))
        ' As with PlanSet, All is read into AnswersOnly and inverted next, so a style file saying
        ' All=TRUE turns answers-only mode off.
        PlanHDSet.PlanSettings.AnswersOnly = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "All", "")))
        PlanHDSet.PlanSettings.AnswersOnly = Not PlanHDSet.PlanSettings.AnswersOnly
        PlanHDSet.PlanSettings.HTML = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "HTML", "")))

        PlanHDSet.PlanSettings.Frames = EvaluateBoolean(Trim(INIAcc.INIRead(StyleFilePath, "Other", "Frames", "")))

    End Sub

    ''' <summary>
    ''' Only the text TRUE in any letter case gives True; "1", "Yes", " true" with spaces left in,
    ''' or an empty string all give False, so callers trim the value first.
    ''' </summary>
    Public Function EvaluateBoolean(ByVal BoolStr As String) As Boolean
        If UCase(BoolStr) = "TRUE" Then
            EvaluateBoolean = True
        Else
            EvaluateBoolean = False
        End If
    End Function

    ''' <summary>
    ''' Shared by the export menu item and both export toolbar buttons; the options dialog picks the
    ''' format, the save dialog picks the path, and the report editor m_MTern does the writing, but
    ''' only when the first control in APanel is tagged "Report".
    ''' </summary>
    Private Sub ExportReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpRepToolStripButton.Click, ExportReportToolStripMenuItem.Click, ExpRep2ToolStripButton.Click

        Dim ExportOption As frmExportTocWin = New frmExportTocWin
        Dim clsCommonModInst As New clsCommonMod
        Dim APanelCtrl As Control
        Dim QAReportInst As clsReport

        Try
            ExportOption.pForm = Me
            ' Nothing is exported unless the options dialog returns OK; ExpFileType 1, 2 and 3
            ' match the RTF, HTML and PDF filters set below.
            If ExportOption.ShowDialog = Windows.Forms.DialogResult.OK Then
                SaveFileDialog1.FileName = ""
                SaveFileDialog1.Title = "Export Plan..."
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                Select Case ExportOption.ExpFileType
                    Case ExportFileSelection.RTF
                        '07-12-2010
                        If APanel.Controls.Count > 0 Then
                            APanelCtrl = APanel.Controls.Item(0)
                            If APanelCtrl.Tag = "Report" Then
                                m_MTern.TerSetOutputFormat(2)
                            End If
                        End If
                        '07-12-2010
                        SaveFileDialog1.Filter = "RTF files (*.rtf)|*.rtf|All files (*.*)|*.*"
                    Case ExportFileSelection.HTML
                        '07/13/2013
                        If Me.UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
                            If Me.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                QAReportInst = New clsReport
                                QAReportInst.SelHTMLFilePath = Me.FolderBrowserDialog1.SelectedPath 'Provide FolderBrowserPath to clsReport.
                                m_HtmlTern = m_TernInst.CreateTern
                                QAReportInst.ParentForm = Me
                                QAReportInst.ExportToHTML()
                            End If
                            Exit Sub
                        ElseIf Me.OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
                            m_MTern.TerSetOutputFormat(4)
                            SaveFileDialog1.Filter = "HTML files (*.htm)|*.html;*.htm|All files (*.*)|*.*"
                        End If
                    Case ExportFileSelection.PDF
                        SaveFileDialog1.Filter = "PDF files (*.pdf)|*.pdf|All files (*.*)|*.*"
                End Select
                ' Each branch checks again that the report editor is loaded, because the panel
                ' content is read again here and not carried over from the first Select.
                If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Select Case ExportOption.ExpFileType
                        Case ExportFileSelection.RTF
                            If APanel.Controls.Count > 0 Then
                                APanelCtrl = APanel.Controls.Item(0)
                                If APanelCtrl.Tag = "Report" Then
                                    '04-05-10
                                    If m_MTern.SaveTerFile(SaveFileDialog1.FileName) Then
                                        If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                                            OpenDocument(SaveFileDialog1.FileName)
                                        End If
                                    End If
                                    '04-05-10
                                End If
                            End If
                        ' Same save call as the RTF case; the file comes out as HTML only because
                        ' the output format was switched before the dialog.
                        Case ExportFileSelection.HTML
                            If APanel.Controls.Count > 0 Then
                                APanelCtrl = APanel.Controls.Item(0)
                                If APanelCtrl.Tag = "Report" Then
                                    If m_MTern.SaveTerFile(SaveFileDialog1.FileName) Then
                                        If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                                            OpenDocument(SaveFileDialog1.FileName)
                                        End If
                                    End If
                                End If
                            End If
                        Case ExportFileSelection.PDF
                            If APanel.Controls.Count > 0 Then
                                APanelCtrl = APanel.Controls.Item(0)
                                If APanelCtrl.Tag = "Report" Then
                                    ' PDF export goes through printing, so SaveReportAsPDF returns
                                    ' only after a fixed wait, and the existence check guards
                                    ' against the file not being written yet.
                                    If SaveReportAsPDF(SaveFileDialog1.FileName) Then
                                        If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                                            OpenDocument(SaveFileDialog1.FileName)
                                        End If
                                    End If
                                End If
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            ' Any failure in the dialogs, the format switch or the save is reported in a message
            ' box and the method then falls through to the clean-up lines.
            MessageBox.Show(ex.Message, "Error in ExpRepToolStripButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ExportOption = Nothing
        APanelCtrl = Nothing
        clsCommonModInst = Nothing
        QAReportInst = Nothing

    End Sub

    ''' <summary>
    ''' Produces a PDF by printing the report to a PDF printer driver: the driver's INI file is
    ''' first loaded with the output path and options, then m_MTern prints to the printer named
    ''' below; returns True only when printing was started and the fixed wait is over.
    ''' </summary>
    Private Function SaveReportAsPDF(ByVal ExpFilePath As String) As Boolean

        Try
            ' Without the driver's settings file the output path cannot be handed over, so this
            ' throws, which the Catch turns into a message and a False result.
            If Not System.IO.File.Exists("C:\pdf995\res\pdf995.ini") Then Throw New Exception("Setting file does not exist.")
            ' Writing the target path into the driver's INI file lets the printer save without
            ' asking for a name; it is written again on every call, so each export goes to the
            ' path the user just chose.
            INIAcc.INIWrite("C:\pdf995\res\pdf995.ini", "Parameters", "Output File", ExpFilePath)
            INIAcc.INIWrite("C:\pdf995\res\pdf995.ini", "Parameters", "Product Code", "PDF995_PRODUCT_CODE")
            ' Autolaunch is set to 0 so the driver does not open the file itself; the caller opens
            ' it after checking that it exists.
            INIAcc.INIWrite("C:\pdf995\res\pdf995.ini", "Parameters", "Autolaunch", "0")

            Dim printerSettings As New Drawing.Printing.PrinterSettings()
            Dim pageSettings As New Drawing.Printing.PageSettings()

            ' The printer is chosen by its name, and the page is forced to portrait whatever the
            ' page setup of the document says.
            printerSettings.PrinterName = "PDF995"
            pageSettings.Landscape = False

            m_MTern.TerSetPrinter(printerSettings, pageSettings, False)

            ' Printing runs outside this process, so the UI thread is blocked for 6000 ms, six
            ' seconds, to give the driver time to write the file before the caller checks
            ' File.Exists; a slower driver can leave nothing there yet, and the file is then not
            ' opened.
            If m_MTern.TerPrint(False) Then
                Thread.Sleep(6000)
                SaveReportAsPDF = True
            Else
                SaveReportAsPDF = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveReportAsPDF", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SaveReportAsPDF = False
        End Try

    End Function

    ''' <summary>
    ''' Demo builds only start Timer2 and do no undo; otherwise the action depends on the selected
    ''' tab's title, compared in upper case, so "Worksheet" and "WORKSHEET" both match.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UndoToolStripMenuItem.Click, UndoContextMenuItem.Click, QUndoContextMenuItem.Click

        If IsDemoVersion Then
            Timer2.Enabled = True
            Exit Sub
        End If

        If TabControl1.SelectedTab.Title.ToUpper = "WORKSHEET" Then
            ' The workbook lock is taken before the command manager is touched and released in
            ' Finally, so an undo that throws still frees the lock for later calls.
            WorkbookView1.GetLock()
            Try
                If WorkbookView1.ActiveCommandManager.CanUndo Then
                    WorkbookView1.ActiveCommandManager.Undo()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                WorkbookView1.ReleaseLock()
            End Try
        ElseIf TabControl1.SelectedTab.Title.ToUpper = "RTF" Then
            ' On the RTF tab the command is sent only to the editor that has focus; each editor is
            ' checked only when its panel holds a control, and both checks run, so with neither
            ' editor focused nothing happens.
            If QPanel.Controls.Count > 0 Then If m_QTern.Focused Then m_QTern.TerCommand(638)
            If APanel.Controls.Count > 0 Then If m_MTern.Focused Then m_MTern.TerCommand(638)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the undo handler: the same demo check, the same tab dispatch and the same
    ''' lock-in-Finally pattern, calling Redo only when CanRedo is True.
    ''' </summary>
    Private Sub RedoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RedoToolStripMenuItem.Click, RedoContextMenuItem.Click, QRedoContextMenuItem.Click

        If IsDemoVersion Then
            Timer2.Enabled = True
            Exit Sub
        End If

        If TabControl1.SelectedTab.Title.ToUpper = "WORKSHEET" Then
            WorkbookView1.GetLock()
            Try
                If WorkbookView1.ActiveCommandManager.CanRedo Then
                    WorkbookView1.ActiveCommandManager.Redo()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                WorkbookView1.ReleaseLock()
            End Try
        ElseIf TabControl1.SelectedTab.Title.ToUpper = "RTF" Then
            ' The focused editor receives the redo command number here, in place of the number the
            ' undo handler sends.
            If QPanel.Controls.Count > 0 Then If m_QTern.Focused Then m_QTern.TerCommand(747)
            If APanel.Controls.Count > 0 Then If m_MTern.Focused Then m_MTern.TerCommand(747)
        End If

    End Sub

    ''' <summary>
    ''' A double-click can select a word, so the Cut and Copy menu items and buttons are refreshed
    ''' here; the selection is empty when its start and end positions are the same row and column.
    ''' </summary>
    Private Sub m_QTern_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_QTern.DoubleClick

        Dim startCol As Integer = 0
        Dim startRow As Integer = 0
        Dim endCol As Integer = 0
        Dim endRow As Integer = 0
        m_QTern.TerGetSelection(startRow, startCol, endRow, endCol)
        If startRow = endRow And startCol = endCol Then
            CutToolStripMenuItem.Enabled = False
            CutToolStripButton.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            CopyToolStripButton.Enabled = False
        Else
            CutToolStripMenuItem.Enabled = True
            CutToolStripButton.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            CopyToolStripButton.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' On a right-click, if the click lands outside the current selection the selection is dropped
    ''' before the context menu opens, so the menu acts at the clicked spot; inside the selection it
    ''' is kept.
    ''' </summary>
    Private Sub m_QTern_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_QTern.MouseClick

        Dim BkColor As Color
        Dim startRow, startCol, endRow, endCol, iLine, iCol As Integer
        Dim iCharStartCol, iCharEndCol As Integer
        Dim iXStart1 As Integer, iYStart1 As Integer
        Dim iXEnd1 As Integer, iYEnd1 As Integer
        Dim iXCur1 As Integer, iYCur1 As Integer
        Dim iFlg As Integer

        Dim sStyleName As String = String.Empty, iMinLines As Integer

        Dim iStartCharPos As Integer
        Dim iStartCol As Integer

        iStartCharPos = 0
        Dim iLevel As Integer, iNumPos As Integer, iNumBullet As Integer
        Dim iTxtPos As Integer

        ' Only the right button is handled, and demo builds start Timer2 and never show the menu;
        ' read-only editors get no menu at all.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If IsDemoVersion Then
                Timer2.Enabled = True
                Exit Sub
            End If
            If Not m_QTern.ReadOnlyMode Then
                m_QTern.TerGetSelection(startRow, startCol, endRow, endCol)
                m_QTern.GetTerCursorPos(iLine, iCol)
                ' Selection start, selection end and cursor are all turned into pixel points so
                ' they can be compared by screen position and not by row and column.
                m_QTern.TerTextPosToPix(2, startRow, startCol, iXStart1, iYStart1)
                m_QTern.TerTextPosToPix(2, endRow, endCol, iXEnd1, iYEnd1)
                m_QTern.TerTextPosToPix(2, iLine, iCol, iXCur1, iYCur1)
                With m_TernQInst
                    ' This call also refreshes the form-level spacing fields and m_TernQInst.flags
                    ' for the cursor's paragraph, which other toolbar code can read.
                    m_QTern.TerGetParaInfo4(iLine, False, iStartCol, iStartCharPos, iLevel, iTxtPos, iNumPos, iNumBullet, iCharStartCol, iCharEndCol, m_SpaceBefore, m_SpaceAfter, m_SpaceBetween, .flags, iFlg, BkColor, m_LineSpacing)
                End With
                ' Only a non-empty selection is tested; the two points are first put in reading
                ' order, by Y and then by X on the same line, so start comes before end.
                If iXStart1 <> iXEnd1 Or iYStart1 <> iYEnd1 Then
                    If iYStart1 > iYEnd1 Then
                        m_TernQInst.SwapCoordinates(iXStart1, iYStart1, iXEnd1, iYEnd1)
                    ElseIf iYStart1 = iYEnd1 Then
                        If iXStart1 > iXEnd1 Then
                            m_TernQInst.SwapCoordinates(iXStart1, iYStart1, iXEnd1, iYEnd1)
                        End If
                    End If
                    ' Worked example: selection from (50,100) to (30,140). A click at Y 160 is
                    ' below the end, so the selection is dropped; a click at (20,100) on the first
                    ' line is left of the start, so it is dropped too; a click at (200,120) on a
                    ' middle line keeps it, since any X counts there.
                    If iYCur1 < iYStart1 Or iYCur1 > iYEnd1 Then
                        m_QTern.DeselectTerText(True)
                    ElseIf iYCur1 = iYStart1 And iYCur1 = iYEnd1 Then
                        If iXCur1 < iXStart1 Or iXCur1 > iXEnd1 Then
                            m_QTern.DeselectTerText(True)
                        End If
                    ElseIf iYCur1 = iYStart1 Then
                        If iXCur1 < iXStart1 Then
                            m_QTern.DeselectTerText(True)
                        End If
                    ElseIf iYCur1 = iYEnd1 Then
                        If iXCur1 > iXEnd1 Then Call m_QTern.DeselectTerText(True)
                    End If
                End If
                m_QTern.TerGetStyleInfo(iNumPos, sStyleName, iMinLines)
                ' The menu is shown at the mouse position relative to the editor.
                QTernContextMenuStrip.Show(m_QTern, e.Location.X, e.Location.Y)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raised by the question editor whenever its state changes; it re-syncs the clipboard buttons,
    ''' the find form's start point and all the formatting controls with the cursor position.
    ''' </summary>
    Private Sub m_QTern_UpdateToolbar(ByVal Sender As Object) Handles m_QTern.UpdateToolbar

        Dim startCol As Integer = 0
        Dim startRow As Integer = 0
        Dim endCol As Integer = 0
        Dim endRow As Integer = 0
        Dim iLevel As Integer = 0
        Dim iStartCharPos As Integer = 0
        Dim iLen As Integer, bParaBullet As Boolean, iNumBullet As Integer
        Dim iTxtPos As Integer, iNumPos As Integer, iStartCol As Integer
        Dim iCharStartCol As Integer, iCharEndCol As Integer
        Dim iFlags As Integer, iLineFlg As Integer, iStartCharPos1 As Integer
        Dim iFirstIndentForBullet As Integer, iBulletPosForBullet As Integer
        Dim iTxtPosForBullet As Integer, iTabPosExistsForBullet As Integer
        Dim iBulletStartCol As Integer, iBulletStartCharPos As Integer
        Dim iBulletEndCol As Integer, iBulletNum As Integer
        Dim BkColor As Color

        m_QTern.TerGetSelection(startRow, startCol, endRow, endCol)
        ' Cut and Copy are enabled only for a non-empty selection, and Paste only when the
        ' clipboard holds text or an image; the main menu, the toolbar and the question context
        ' menu are all set together so they always agree.
        If startRow = endRow And startCol = endCol Then
            CutToolStripMenuItem.Enabled = False
            CutToolStripButton.Enabled = False
            QCutContextMenuItem.Enabled = False
            CopyToolStripMenuItem.Enabled = False
            CopyToolStripButton.Enabled = False
            QCopyContextMenuItem.Enabled = False
        Else
            CutToolStripMenuItem.Enabled = True
            CutToolStripButton.Enabled = True
            QCutContextMenuItem.Enabled = True
            CopyToolStripMenuItem.Enabled = True
            CopyToolStripButton.Enabled = True
            QCopyContextMenuItem.Enabled = True
        End If
        If Clipboard.ContainsText = False And Clipboard.ContainsImage = False Then
            PasteToolStripMenuItem.Enabled = False
            PasteToolStripButton.Enabled = False
            QPasteContextMenuItem.Enabled = False
        Else
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripButton.Enabled = True
            QPasteContextMenuItem.Enabled = True
        End If
        Dim iLine As Integer, iCol As Integer, iX As Integer
        m_QTern.GetTerCursorPos(iLine, iCol)
        Dim iXStart As Integer, iYStart As Integer
        m_QTern.TerTextPosToPix(2, startRow, startCol, iXStart, iYStart)
        Dim iXEnd As Integer, iYEnd As Integer
        m_QTern.TerTextPosToPix(2, endRow, endCol, iXEnd, iYEnd)
        Dim iXCur As Integer, iYCur As Integer
        m_QTern.TerTextPosToPix(2, iLine, iCol, iXCur, iYCur)

        '12-23-2011
        If m_FindRepGoToForm IsNot Nothing AndAlso m_FindRepGoToForm.Visible Then
            m_FindRepGoToForm.StartPos = m_QTern.TerRowColToAbs(iLine, iCol)
        End If
        '12-23-2011

        CurFontID = m_QTern.TerGetEffectiveFont()
        With m_TernQInst
            m_QTern.GetFontInfo(CurFontID, .TypeFace, .FontSize, .FontStyle)
        End With

        m_QTern.TerGetTextColor(CurFontID, m_TextColor, m_TextBkColor)

        ' Paragraph, line and bullet details for the cursor's line are read in this order because
        ' TerGetBulletInfo takes the line flags that TerGetLineInfo returns.
        m_QTern.TerGetParaInfo4(iLine, False, iStartCol, iStartCharPos, iLevel, iTxtPos, iNumPos, iNumBullet, iCharStartCol, iCharEndCol, m_SpaceBefore, m_SpaceAfter, m_SpaceBetween, m_TernQInst.flags, iFlags, BkColor, m_LineSpacing)
        m_QTern.TerGetLineInfo(iLine, iLineFlg, iLen, iFirstIndentForBullet, iBulletPosForBullet, iTxtPosForBullet, iTabPosExistsForBullet, iStartCharPos1, iX)
        m_QTern.TerGetBulletInfo(1, iLineFlg, bParaBullet, iBulletStartCol, iBulletStartCharPos, iBulletEndCol, iBulletNum)

        ' The controls are updated only after all the queries above, so each Update call sees
        ' values taken from the current cursor position; the style box is given the style number
        ' from the paragraph query, and the bullet buttons the bullet range.
        Call m_TernQInst.UpdateStyleComboBox(iNumPos)

        Call m_TernQInst.UpdateFontComboBox()

        Call m_TernQInst.UpdateSizeComboBox()

        Call m_TernQInst.UpdateFontStyleButtons()

        Call m_TernQInst.UpdateParaAlignmentButtons()

        Call m_TernQInst.UpdateNumBulletButtons(iBulletStartCol, iBulletEndCol, bParaBullet)

    End Sub

    ''' <summary>
    ''' A new style is applied only when a name was picked, a current style is known and the pick
    ''' differs from it, ignoring case; picking the style already in force does nothing.
    ''' </summary>
    Private Sub QStyleToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles QStyleToolStripComboBox.DropDownClosed
        Try
            If QStyleToolStripComboBox.SelectedItem Is Nothing Then Exit Sub
            If String.IsNullOrEmpty(m_TernQInst.CurStyleItem) Then Exit Sub
            If m_TernQInst.CurStyleItem.ToUpper = QStyleToolStripComboBox.SelectedItem.ToString.ToUpper Then Exit Sub
            ' The chosen name is turned into a style id by the editor and applied to the
            ' paragraph.
            m_QTern.TerSelectParaStyle(m_QTern.TerGetStyleId(QStyleToolStripComboBox.SelectedItem.ToString), True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in QStyleToolStripComboBox_DropDownClosed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the picked font face to the editor if one is selected, and always gives focus back
    ''' to the editor, even if the list closed with no choice.
    ''' </summary>
    Private Sub QFontToolStripComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QFontToolStripComboBox.DropDownClosed
        Try
            If QFontToolStripComboBox.SelectedItem IsNot Nothing Then m_QTern.SetTerFont(QFontToolStripComboBox.SelectedItem.ToString, True)
            m_QTern.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in QFontToolStripComboBox_DropDownClosed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub QFontToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles QFontToolStripComboBox.KeyDown

        Try
            ' Backspace turns off the type-ahead completion in TextUpdate for the next edit, so
            ' deleting characters does not at once fill the matched name back in.
            If e.KeyCode = Keys.Back Then
                Me.DoQFontComboBoxTextUpdate = False
                Exit Sub
            End If
            ' Enter ends typing: a warning appears only when the last typed text matched no font
            ' and is not blank, then the box always goes back to the last font matched by
            ' type-ahead and focus returns to the editor.
            If e.KeyCode = Keys.Enter Then
                QFontToolStripComboBox.SelectionLength = 0
                If Me.QFontExists = False Then If Not String.IsNullOrEmpty(Trim(QFontToolStripComboBox.Text)) Then MessageBox.Show("The font '" & QFontToolStripComboBox.Text & "' is not available on your system.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.QFontToolStripComboBox.SelectedIndex = Me.PrevQFontComboSelIndex
                m_QTern.Focus()
            Else
                ' Any other key turns type-ahead back on for the next text change.
                Me.DoQFontComboBoxTextUpdate = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in QFontToolStripComboBox_KeyDown", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Type-ahead for the font box: the first item whose name starts with the typed text, ignoring
    ''' case, is selected, applied to the editor at once, and remembered in PrevQFontComboSelIndex
    ''' for the Enter key to return to.
    ''' </summary>
    Private Sub QFontToolStripComboBox_TextUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles QFontToolStripComboBox.TextUpdate

        Try
            If Me.DoQFontComboBoxTextUpdate = True Then
                Dim iIndex As Integer
                Dim strText As String = Trim(QFontToolStripComboBox.Text)
                Dim strLen As Integer = strText.Length
                Me.QFontExists = False
                ' QFontExists is reset and set again on each change; an empty text matches any
                ' name, so the first item is chosen.
                For iIndex = 0 To QFontToolStripComboBox.Items.Count - 1
                    If QFontToolStripComboBox.Items(iIndex).ToString.StartsWith(strText, StringComparison.OrdinalIgnoreCase) Then
                        Me.QFontExists = True
                        Exit For
                    End If
                Next
                ' When the loop finds no match it ends with iIndex equal to Items.Count, so this
                ' test is true only for a real match.
                If iIndex < QFontToolStripComboBox.Items.Count Then
                    ' Clearing the index first makes the next line a real selection change even
                    ' when the same item was already selected.
                    QFontToolStripComboBox.SelectedIndex = -1
                    QFontToolStripComboBox.SelectedIndex = iIndex
                    Me.PrevQFontComboSelIndex = QFontToolStripComboBox.SelectedIndex
                    Call m_QTern.SetTerFont(QFontToolStripComboBox.SelectedItem.ToString, True)
                    ' The completed part is highlighted so typing goes on over it; typing "ari"
                    ' with a match "Arial" selects from position 3 for 2 characters, the "al".
                    QFontToolStripComboBox.Select(strLen, QFontToolStripComboBox.Text.Length - strLen)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in QFontToolStripComboBox_TextUpdate", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub QSizeToolStripComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QSizeToolStripComboBox.DropDownClosed
        Try
            ' The picked size is converted with CInt and applied to the editor; focus returns to
            ' the editor even when nothing was picked.
            If QSizeToolStripComboBox.SelectedItem IsNot Nothing Then m_QTern.SetTerPointSize(CInt(QSizeToolStripComboBox.SelectedItem), True)
            m_QTern.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in QSizeToolStripComboBox_DropDownClosed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub QSizeToolStripComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles QSizeToolStripComboBox.KeyDown
        Try
            ' A typed size is applied only on Enter and only if it is numeric; CInt rounds it, so
            ' "10.5" becomes 10 and "11.5" becomes 12.
            If e.KeyCode = Keys.Enter Then
                If IsNumeric(Trim(QSizeToolStripComboBox.Text)) Then
                    m_QTern.SetTerPointSize(CInt(Trim(QSizeToolStripComboBox.Text)), True)
                Else
                    MessageBox.Show("This is not a valid number.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                m_QTern.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in QSizeToolStripComboBox_KeyDown", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Bold, italic and underline each toggle from the button's own check state: an unchecked
    ''' button turns the style on and checks itself, a checked one turns it off and unchecks itself.
    ''' </summary>
    Private Sub QBoldToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QBoldToolStripButton.Click
        If Me.QBoldToolStripButton.CheckState = CheckState.Unchecked Then
            m_QTern.SetTerCharStyle(2, True, True)
            Me.QBoldToolStripButton.CheckState = CheckState.Checked
        Else
            m_QTern.SetTerCharStyle(2, False, True)
            Me.QBoldToolStripButton.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub QItalicToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QItalicToolStripButton.Click
        If Me.QItalicToolStripButton.CheckState = CheckState.Unchecked Then
            m_QTern.SetTerCharStyle(4, True, True)
            Me.QItalicToolStripButton.CheckState = CheckState.Checked
        Else
            m_QTern.SetTerCharStyle(4, False, True)
            Me.QItalicToolStripButton.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub QUnderlineToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QUnderlineToolStripButton.Click
        If Me.QUnderlineToolStripButton.CheckState = CheckState.Unchecked Then
            m_QTern.SetTerCharStyle(1, True, True)
            Me.QUnderlineToolStripButton.CheckState = CheckState.Checked
        Else
            m_QTern.SetTerCharStyle(1, False, True)
            Me.QUnderlineToolStripButton.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' The four alignment buttons are kept mutually exclusive: turning one on applies that
    ''' alignment and unchecks the other three.
    ''' </summary>
    Private Sub QLeftToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QLeftToolStripButton.Click
        If Me.QLeftToolStripButton.CheckState = CheckState.Unchecked Then
            m_QTern.SetTerParaFmt(1024, True, True)
            Me.QLeftToolStripButton.CheckState = CheckState.Checked
            Me.QCenterToolStripButton.CheckState = CheckState.Unchecked
            Me.QRightToolStripButton.CheckState = CheckState.Unchecked
            Me.QJustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Clicking Left when it is already on switches to Justify; the Justify handler finds
            ' its own button unchecked and applies justified text.
            Call Me.QJustifyToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub QCenterToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QCenterToolStripButton.Click
        If Me.QCenterToolStripButton.CheckState = CheckState.Unchecked Then
            m_QTern.SetTerParaFmt(1, True, True)
            Me.QLeftToolStripButton.CheckState = CheckState.Unchecked
            Me.QCenterToolStripButton.CheckState = CheckState.Checked
            Me.QRightToolStripButton.CheckState = CheckState.Unchecked
            Me.QJustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Clicking Center again when it is already on falls back to left alignment through the
            ' Left handler.
            Call Me.QLeftToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub QRightToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QRightToolStripButton.Click
        If Me.QRightToolStripButton.CheckState = CheckState.Unchecked Then
            m_QTern.SetTerParaFmt(2, True, True)
            Me.QLeftToolStripButton.CheckState = CheckState.Unchecked
            Me.QCenterToolStripButton.CheckState = CheckState.Unchecked
            Me.QRightToolStripButton.CheckState = CheckState.Checked
            Me.QJustifyToolStripButton.CheckState = CheckState.Unchecked
        Else
            ' Clicking Right again when it is already on also falls back to left alignment.
            Call Me.QLeftToolStripButton_Click(sender, e)
        End If
    End Sub

    Private Sub QJustifyToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles QJustifyToolStripButton.Click
        If Me.QJustifyToolStripButton.CheckState = CheckState.Unchecked Then
            m_QTern.SetTerParaFmt(2048, True, True)
            Me.QLeftToolStripButton.CheckState = CheckState.Unchecked
            Me.QCenterToolStripButton.CheckState = CheckState.Unchecked
            Me.QRightToolStripButton.CheckState = CheckState.Unchecked
            Me.QJustifyToolStripButton.CheckState = CheckState.Checked
        Else
            ' Clicking Justify again when it is already on switches back to left alignment, which
            ' is the other half of the Left/Justify toggle.
            Call Me.QLeftToolStripButton_Click(sender, e)
        End If
    End Sub

End Class
