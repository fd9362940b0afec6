Imports System.Configuration
Imports System.Drawing

Imports SubSystems.ST
Imports SubSystems.TE
Imports SubSystems.TE.tc


''' <summary>
''' Walks the editor's text one line and one word at a time, and pauses on each misspelled word
''' until the spell dialog raises SpellCheckOperate. The walk then resumes from the same fields:
''' line number, line text, word index, column and current word. Ignore-all and change-all words are
''' kept for the whole pass, so later copies are handled without showing the dialog.
''' </summary>
Public Class clsSpellChecker

    Private m_MainForm As frmMain
    Private m_st As SpellTime
    Private m_UserResultCode As Integer
    ''' <summary>
    ''' Shows the spell dialog from its Tick instead of from IterateWordsInLine, so the first call
    ''' can finish filling the word list before the modal dialog starts.
    ''' </summary>
    Private WithEvents m_Timer1 As New Timer
    ''' <summary>
    ''' Shows the end-of-document summary from its Tick, after SpellCheck has closed the dialog and
    ''' returned.
    ''' </summary>
    Private WithEvents m_Timer2 As New Timer
    Private WithEvents m_SpellCheckerForm As frmSpellChecker = Nothing
    ''' <summary>
    ''' Parse position inside m_LineText, passed to StParseLine for each word; both are reset to 0
    ''' whenever a new line is loaded.
    ''' </summary>
    Private m_WordIndex As Integer
    Private m_CurIndex As Integer
    Private m_Busy As Boolean
    Private m_Again As Boolean
    Private m_LineText As String
    Private m_LineNo As Integer
    Private m_TotalLines As Integer
    ''' <summary>
    ''' Absolute editor position of the first character of m_CurWord. Both the highlight and every
    ''' later replace use it, so a Change or ChangeAll always acts on the word the dialog is
    ''' showing.
    ''' </summary>
    Private m_StartPos As Integer
    Private m_CurWord As String = String.Empty

    ''' <summary>
    ''' Maps a misspelled word, in the case it was first seen, to its replacement. Lookups compare
    ''' in upper case, so "Teh" and "teh" share one entry.
    ''' </summary>
    Private m_ChangeAllCol As Dictionary(Of String, String)
    ''' <summary>
    ''' Used as a set: only the keys matter, and each value is an empty string.
    ''' </summary>
    Private m_IgnoreAllCol As Dictionary(Of String, String)

    ''' <summary>
    ''' Taken once from the editor's word count when MainForm is set, then shown in the final
    ''' summary; the walk never changes it.
    ''' </summary>
    Private m_checkedWords As Integer
    Private m_incorrectWords As Integer
    Private m_MDIParent1Form As MDIParent1


    WriteOnly Property MainForm() As frmMain
        Set(ByVal Value As frmMain)
            m_MainForm = Value
            m_st = m_MainForm.st
            GetTotalLines()
            m_ChangeAllCol = New Dictionary(Of String, String)
            m_IgnoreAllCol = New Dictionary(Of String, String)

            m_MDIParent1Form = CType(m_MainForm.MdiParent, MDIParent1)
        End Set
    End Property

    Private Sub GetTotalLines()
        Dim tfs As StrTerField
        m_MainForm.MTern.GetTerFields(tfs)
        m_TotalLines = tfs.TotalLines
        m_LineNo = -1
        m_checkedWords = m_MainForm.MTern.TerGetWordCount(1)
    End Sub

    ''' <summary>
    ''' Moves to the next line and starts parsing it; after the last line it ends the pass.
    ''' IterateWordsInLine calls this when a line runs out of words, and it calls IterateWordsInLine
    ''' again; that nested call only makes the running one loop once more, so the walk goes on
    ''' without deepening the stack until a misspelled word needs the dialog or the text ends.
    ''' </summary>
    Public Sub SpellCheck()
        Dim lineInfo() As Integer
        Dim lastLine As String = String.Empty

        Try
            m_LineNo = m_LineNo + 1
            ' With 3 total lines, calls with m_LineNo 0, 1 and 2 read lines; the fourth call
            ' reaches 3 and ends the pass.
            If m_LineNo < m_TotalLines Then
                m_MainForm.MTern.TerGetLine(m_LineNo, m_LineText, lineInfo)
                m_WordIndex = 0
                m_CurIndex = 0
                IterateWordsInLine()
            Else
                m_MainForm.MTern.DeselectTerText(True)
                ' We don't have any word to spellcheck, so dismiss the spell check form
                If m_SpellCheckerForm IsNot Nothing AndAlso (Not m_SpellCheckerForm.IsDisposed) Then
                    m_SpellCheckerForm.Close()
                End If
                ' Currently SpellCheck has completed with no more incorrect words, then
                m_Timer2.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SpellCheck", MessageBoxButtons.OK, _
            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the next word from m_LineText and either stops to wait for the user or carries on by
    ''' calling itself. A misspelled word that is in neither list fills the dialog, selects the word
    ''' in the editor, and returns without another call. The dialog's event then continues the walk.
    ''' </summary>
    Private Sub IterateWordsInLine()
        Dim res, altCount, ix As Integer
        Dim wp As String
        If m_Busy Then
            m_Again = True
            Exit Sub
        End If
        m_Busy = True
        Do
        m_Again = False
        Try
            ' A result of 0 or less means the line has no more words, and control goes to
            ' SpellCheck for the next line. The start column below is m_CurIndex minus the word
            ' length, so the code treats m_CurIndex as the column just past the parsed word.
            If m_st.StParseLine(m_LineText, m_CurWord, m_WordIndex, m_CurIndex, m_LineText.Length) > 0 Then
                If m_st.SpellWord(m_CurWord, 0, res) = False Then   ' if incorrect word
                    ' Counted before the change-all and ignore-all checks, so copies handled
                    ' automatically are still included in the summary count.
                    m_incorrectWords = m_incorrectWords + 1
                    ' The dialog is created only once per pass. Later misspelled words just refill
                    ' the controls of the dialog that is already open.
                    If m_SpellCheckerForm Is Nothing Then
                        m_SpellCheckerForm = New frmSpellChecker   ' Dynamically create the spell check form
                        m_Timer1.Enabled = True ' start a 50 msec timr
                    End If

                    altCount = m_st.StGetAlternateWordCount
                    m_SpellCheckerForm.Misspelled = m_CurWord
                    m_SpellCheckerForm.AlternateWordTextBox.Text = String.Empty
                    With m_SpellCheckerForm.AlternateWordsListBox
                        .Items.Clear()
                        For ix = 0 To altCount - 1
                            .Items.Add(m_st.StGetAlternateWord(ix))
                        Next
                        ' The first suggestion is preselected only when there is at least one;
                        ' otherwise the list stays empty with nothing selected.
                        If altCount > 0 Then
                            .SelectedIndex = 0
                        End If
                    End With

                    m_StartPos = m_MainForm.MTern.TerRowColToAbs(m_LineNo, m_CurIndex - m_CurWord.Length)
                    m_MainForm.MTern.TerSearchReplace2(m_CurWord, String.Empty, TerConst.TER_REPL_SEARCH Or TerConst.TER_REPL_SELECT, m_StartPos, TerConst.TER_REPL_IGNORE_END_POS)

                    wp = WrongWordExistsInChangeAllCol(m_CurWord)
                    ' An empty result means the word has no change-all entry; a known word is
                    ' replaced over the range m_StartPos to m_StartPos + length - 1, and the walk
                    ' continues without showing it.
                    If (Not String.IsNullOrEmpty(wp)) Then
                        ' let's do the Change All work
                        m_MainForm.MTern.TerSearchReplace2(String.Empty, wp, TerConst.TER_REPL_REPLACE, m_StartPos, m_StartPos + m_CurWord.Length - 1)
                        ' the rest of the line is read again, moved by the change of length
                        m_CurIndex = m_CurIndex + wp.Length - m_CurWord.Length
                        m_MainForm.MTern.TerGetLine(m_LineNo, m_LineText, Nothing)
                        IterateWordsInLine()
                    Else
                        ' When the word is in neither list, nothing further is called here, so the
                        ' walk stops at this word until the dialog reports a choice.
                        If (WrongWordExistsInIgnoreAllCol(m_CurWord) = True) Then
                            ' let's do the Ignore All work
                            IterateWordsInLine()
                        End If
                    End If
                Else
                    ' the word is spelled correctly. Continue with rest of the words
                    IterateWordsInLine()
                End If
            Else
                ' get next line to do the work
                SpellCheck()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in IterateWordsInLine", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Loop While m_Again
        m_Busy = False
    End Sub

    Private Sub m_Timer1_Tick(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles m_Timer1.Tick
        ' Disabled first so the Tick fires only once; ShowDialog blocks here until the dialog is
        ' closed.
        m_Timer1.Enabled = False    ' disable the 50 msec timer
        m_SpellCheckerForm.ShowDialog()
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Resumes the walk after the user's choice for m_CurWord. Every branch except ClearDict, and
    ''' except Change or ChangeAll with an empty text box, calls IterateWordsInLine. In those other
    ''' cases the dialog stays on the same word.
    ''' </summary>
    Private Sub m_SpellCheckerForm_SpellCheckOperate(ByVal OpType As frmSpellChecker.OperationType) Handles m_SpellCheckerForm.SpellCheckOperate
        Dim wp As String
        Select Case OpType
            Case frmSpellChecker.OperationType.Ignore
                IterateWordsInLine()

            Case frmSpellChecker.OperationType.IgnoreAll
                ' The case-insensitive check stops Add from throwing on a key that is already
                ' there, for example when "Teh" is ignored after "teh".
                If (WrongWordExistsInIgnoreAllCol(m_CurWord) = False) Then
                    m_IgnoreAllCol.Add(m_CurWord, String.Empty)
                End If
                IterateWordsInLine()

            Case frmSpellChecker.OperationType.AddToDict
                ' The word is stored in lower case whatever its case in the text.
                m_st.ToUserDict(m_CurWord.ToLower())
                IterateWordsInLine()

            Case frmSpellChecker.OperationType.Change
                wp = Trim(m_SpellCheckerForm.AlternateWordTextBox.Text)
                ' Surrounding spaces are trimmed first, so a box holding only spaces counts as
                ' empty and nothing is replaced.
                If (Not String.IsNullOrEmpty(wp)) Then
                    m_MainForm.MTern.TerSearchReplace2(String.Empty, wp, TerConst.TER_REPL_REPLACE, m_StartPos, m_StartPos + m_CurWord.Length - 1)
                    m_CurIndex = m_CurIndex + wp.Length - m_CurWord.Length
                    m_MainForm.MTern.TerGetLine(m_LineNo, m_LineText, Nothing)
                    IterateWordsInLine()
                End If

            Case frmSpellChecker.OperationType.ChangeAll
                wp = Trim(m_SpellCheckerForm.AlternateWordTextBox.Text)
                If (Not String.IsNullOrEmpty(wp)) Then
                    ' Only the first replacement given for a word is kept; a later ChangeAll on
                    ' the same word still replaces this copy with the new text but leaves the
                    ' stored entry as it was.
                    If String.IsNullOrEmpty(WrongWordExistsInChangeAllCol(m_CurWord)) Then
                        m_ChangeAllCol.Add(m_CurWord, wp)
                    End If

                    m_MainForm.MTern.TerSearchReplace2(String.Empty, wp, TerConst.TER_REPL_REPLACE, m_StartPos, m_StartPos + m_CurWord.Length - 1)
                    m_CurIndex = m_CurIndex + wp.Length - m_CurWord.Length
                    m_MainForm.MTern.TerGetLine(m_LineNo, m_LineText, Nothing)
                    IterateWordsInLine()
                End If

            Case frmSpellChecker.OperationType.ClearDict
                ' Only sets a flag on the main form, which the message says takes effect on the
                ' next run; the current word stays in the dialog.
                m_MainForm.IsDictCleared = True
                MessageBox.Show("The change of this setting won't take an effect until you exit and re-run the program.", _
                m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                MessageBoxDefaultButton.Button1)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the stored replacement for a case-insensitive match, or an empty string when none is
    ''' found. Callers treat an empty result as "no change-all entry", so a replacement can never be
    ''' an empty string.
    ''' </summary>
    Private Function WrongWordExistsInChangeAllCol(ByVal WrongStr As String) As String
        Try
            Dim AltWord As String = String.Empty
            For Each it As String In m_ChangeAllCol.Keys
                If it.ToUpper = WrongStr.ToUpper Then
                    AltWord = m_ChangeAllCol.Item(it)
                    Exit For
                End If
            Next

            WrongWordExistsInChangeAllCol = AltWord

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in WrongWordExistsInChangeAllCol", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            WrongWordExistsInChangeAllCol = String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive linear search over the ignore-all keys; it returns True on the first match.
    ''' </summary>
    Private Function WrongWordExistsInIgnoreAllCol(ByVal WrongStr As String) As Boolean
        Try
            Dim Exists As Boolean = False
            For Each it As String In m_IgnoreAllCol.Keys
                If it.ToUpper = WrongStr.ToUpper Then
                    Exists = True
                    Exit For
                End If
            Next

            WrongWordExistsInIgnoreAllCol = Exists

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in WrongWordExistsInIgnoreAllCol", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            WrongWordExistsInIgnoreAllCol = CBool(String.Empty)

        End Try
    End Function


    Private Sub m_Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Timer2.Tick
        m_Timer2.Enabled = False
        MessageBox.Show("Spell Check has reached the end of the document." + _
        "" & vbCrLf & vbCrLf & _
        "[Checked words: " & m_checkedWords & " / Incorrect words: " & m_incorrectWords & " ]", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, _
        MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

End Class

''' <summary>
''' Builds and sets up the editor control and keeps the main form's toolbars in step with it. The
''' caller sets TypeFace, FontSize, FontStyle or flags from the editor, then calls the matching
''' Update method. That method checks the buttons or combo entries, and some methods also work out
''' values exposed through read-only properties.
''' </summary>
Public Class clsTern
    Private m_ParentForm As frmMain
    Private m_CurStyleItem As String
    Private m_TypeFace As String = String.Empty
    Private m_FontSize As Integer
    ''' <summary>
    ''' Integer style code from the caller; UpdateFontStyleButtons turns it into button states and
    ''' into m_FontStyleForFontDiag.
    ''' </summary>
    Private m_FontStyle As Integer
    ''' <summary>
    ''' Holds a value only after UpdateFontStyleButtons has run; before that it is the default
    ''' Regular.
    ''' </summary>
    Private m_FontStyleForFontDiag As System.Drawing.FontStyle
    ''' <summary>
    ''' Holds a value only after UpdateParaAlignmentButtons has run; it is 0 when the flags match no
    ''' listed case.
    ''' </summary>
    Private m_ParaAlignment As Integer
    Private m_flags As Integer

    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal Value As frmMain)
            m_ParentForm = Value
        End Set
    End Property

    Public ReadOnly Property CurStyleItem() As String
        Get
            Return m_CurStyleItem
        End Get
    End Property

    Public Property TypeFace() As String
        Get
            Return m_TypeFace
        End Get
        Set(ByVal value As String)
            m_TypeFace = value
        End Set
    End Property

    Public Property FontSize() As Integer
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Integer)
            m_FontSize = value
        End Set
    End Property

    Public Property FontStyle() As Integer
        Get
            Return m_FontStyle
        End Get
        Set(ByVal value As Integer)
            m_FontStyle = value
        End Set
    End Property

    Public ReadOnly Property FontStyleForFontDiag() As System.Drawing.FontStyle
        Get
            Return m_FontStyleForFontDiag
        End Get
    End Property

    Public Property flags() As Integer
        Get
            Return m_flags
        End Get
        Set(ByVal value As Integer)
            m_flags = value
        End Set
    End Property

    Public ReadOnly Property ParaAlignment() As Integer
        Get
            Return m_ParaAlignment
        End Get
    End Property

    Public Function CreateTern() As Tern
        Dim MTern As Tern

        MTern = New Tern
        ' From here on, any relative path resolves against the application folder rather than the
        ' folder the process started in.
        System.IO.Directory.SetCurrentDirectory(Application.StartupPath)
        MTern.TerSetZoom(100)
        'With new font text as style exists by default
        MTern.TerSetFlags2(True, 512)

        'If via demo version then demo watermark
        If IsDemoVersion = True Then
            MTern.TerSetFlags(True, 2097152)
        End If

        ' The horizontal and vertical rulers both follow the toolbar button's state when the
        ' control is created.
        If m_ParentForm.RulersTernTSButton.CheckState = CheckState.Checked Then
            MTern.ShowRuler = True : MTern.ShowVertRuler = True
        Else
            MTern.ShowRuler = False : MTern.ShowVertRuler = False
        End If

        MTern.ShowStatusBar = True    ' shows or hides Tern's status bar

        MTern.VertScrollBar = True
        MTern.HorzScrollBar = True

        MTern.TabStop = False

        ' Fills the parent container, so the control resizes with it.
        MTern.Dock = DockStyle.Fill ' after this "Anchor" command is not effective

        MTern.TerCommand(744)   ' "selection release" to disable text selection after clicking 
        '           e.g. the Undo/Redo toolbar buttons

        MTern.TerSetHtnLicenseKey("XXXXX-XXXXX-XXXXX")

        Return MTern
    End Function

    ''' <summary>
    ''' Fills the font, size and zoom combos; it must run before the Update methods, which search
    ''' these lists.
    ''' </summary>
    Public Sub InitTernToolBar()
        Dim FamilyCol As FontFamily() = FontFamily.Families
        m_ParentForm.FontToolStripComboBox.Items.Clear()
        For ix As Integer = 0 To FamilyCol.Length - 1
            m_ParentForm.FontToolStripComboBox.Items.Add(FamilyCol(ix).Name)
        Next

        m_ParentForm.SizeToolStripComboBox.Items.Clear()
        ' Gives the size list 8, 9, 10, 11, 12, then 14 to 28 in steps of 2, then 36, 48 and 72:
        ' 16 entries, with 8 selected below.
        For ix As Integer = 8 To 12
            m_ParentForm.SizeToolStripComboBox.Items.Add(ix)
        Next
        For ix As Integer = 14 To 28 Step 2
            m_ParentForm.SizeToolStripComboBox.Items.Add(ix)
        Next
        m_ParentForm.SizeToolStripComboBox.Items.Add(36)
        m_ParentForm.SizeToolStripComboBox.Items.Add(48)
        m_ParentForm.SizeToolStripComboBox.Items.Add(72)

        m_ParentForm.SizeToolStripComboBox.SelectedIndex = 0

        ' Zoom choices go from largest to smallest; none is selected here.
        With m_ParentForm.ZoomToolStripComboBox
            .Items.Clear()
            .Items.Add("200%")
            .Items.Add("150%")
            .Items.Add("100%")
            .Items.Add("75%")
            .Items.Add("50%")
            .Items.Add("25%")
            .Items.Add("10%")
        End With
    End Sub

    Public Sub PopulateStyleComboBox()
        Dim cnt, styleid As Integer
        Dim styleName As String = String.Empty

        m_ParentForm.StyleToolStripComboBox.Items.Clear()
        cnt = m_ParentForm.MTern.TerGetParam(4)   ' number of text styles available

        ' Style indexes 0 to cnt-1 are added in order, so a combo position equals the style index
        ' used to read it.
        For ix As Integer = 0 To cnt - 1
            m_ParentForm.MTern.TerGetStyleInfo(ix, _
                        styleName, styleid)
            m_ParentForm.StyleToolStripComboBox.Items.Add(styleName)
        Next
    End Sub

    ''' <summary>
    ''' Always swaps the begin and end points in place without comparing them; (10,5)-(2,1) becomes
    ''' (2,1)-(10,5).
    ''' </summary>
    Public Sub SwapCoordinates(ByRef pBeginX As Integer, ByRef pBeginY As Integer, ByRef pEndX As Integer, ByRef pEndY As Integer)
        Dim tempInt As Integer = pBeginX
        pBeginX = pEndX
        pEndX = tempInt
        tempInt = pBeginY
        pBeginY = pEndY
        pEndY = tempInt
    End Sub

    ''' <summary>
    ''' Finds the style's name from its id, then selects the combo entry whose name matches
    ''' regardless of case.
    ''' </summary>
    Public Sub UpdateStyleComboBox(ByVal StyleId As Integer)
        Dim ix As Integer
        Dim styleName As String = String.Empty
        Dim styleCode As Integer


        m_ParentForm.MTern.TerGetStyleInfo(StyleId, styleName, styleCode)

        ' When no entry matches, the loop ends with ix equal to Items.Count; with 3 entries ix
        ' becomes 3, which the test below reads as "not found".
        For ix = 0 To m_ParentForm.StyleToolStripComboBox.Items.Count - 1
            If (UCase(m_ParentForm.StyleToolStripComboBox.Items(ix)) = UCase(styleName)) Then
                Exit For
            End If
        Next

        If ix < m_ParentForm.StyleToolStripComboBox.Items.Count Then
            m_ParentForm.StyleToolStripComboBox.SelectedIndex = ix
            m_CurStyleItem = CStr(m_ParentForm.StyleToolStripComboBox.SelectedItem)
        Else
            m_ParentForm.StyleToolStripComboBox.SelectedIndex = -1
            m_CurStyleItem = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Uses m_TypeFace, so TypeFace must be set before this is called; a typeface not in the list
    ''' clears the selection.
    ''' </summary>
    Public Sub UpdateFontComboBox()
        Dim ix As Integer

        For ix = 0 To m_ParentForm.FontToolStripComboBox.Items.Count - 1
            If (UCase(m_ParentForm.FontToolStripComboBox.Items(ix)) = UCase(m_TypeFace)) Then
                Exit For
            End If
        Next

        If ix < m_ParentForm.FontToolStripComboBox.Items.Count Then
            m_ParentForm.FontToolStripComboBox.SelectedIndex = ix
        Else
            m_ParentForm.FontToolStripComboBox.SelectedIndex = -1
        End If
    End Sub

    Public Sub UpdateSizeComboBox()
        Dim ix As Integer

        For ix = 0 To m_ParentForm.SizeToolStripComboBox.Items.Count - 1
            ' Items are the Integer sizes added in InitTernToolBar, compared with m_FontSize.
            If (m_ParentForm.SizeToolStripComboBox.Items(ix) = m_FontSize) Then
                Exit For
            End If
        Next

        If ix < m_ParentForm.SizeToolStripComboBox.Items.Count Then
            m_ParentForm.SizeToolStripComboBox.SelectedIndex = ix
        Else
            m_ParentForm.SizeToolStripComboBox.SelectedIndex = -1
            ' Set after clearing the selection so a size outside the list, such as 13, still shows
            ' as text in the box.
            m_ParentForm.SizeToolStripComboBox.Text = CStr(m_FontSize)
        End If
    End Sub

    Public Sub UpdateFontStyleButtons()
        m_ParentForm.BoldToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Unchecked
        m_FontStyleForFontDiag = System.Drawing.FontStyle.Regular

        ' Each listed code maps to a fixed set of buttons and FontStyle flags. For example, 6
        ' checks Bold and Italic, and 10 checks only Bold while the dialog style also gets
        ' Strikeout, since there is no strikeout button. Any value not listed leaves all three
        ' buttons unchecked and the style Regular.
        Select Case m_FontStyle
            Case 2
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold
            Case 6
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic
            Case 3
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline
            Case 10
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Strikeout
            Case 11
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            Case 7
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline
            Case 14
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Strikeout
            Case 15
                m_ParentForm.BoldToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            Case 4
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic
            Case 5
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline
            Case 12
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Strikeout
            Case 13
                m_ParentForm.ItalicToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            Case 1
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Underline
            Case 9
                m_ParentForm.UnderlineToolStripButton.CheckState = CheckState.Checked
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Underline Or System.Drawing.FontStyle.Strikeout
            Case 8
                m_FontStyleForFontDiag = System.Drawing.FontStyle.Strikeout
        End Select    ' ST_FONT_STYLE constant
    End Sub

    Public Sub UpdateParaAlignmentButtons()
        m_ParentForm.LeftToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.CenterToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.RightToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.JustifyToolStripButton.CheckState = CheckState.Unchecked
        m_ParaAlignment = 0

        ' Cases 1032, 9, 10 and 2056 are 1024, 1, 2 and 2048 with 8 added; each checks the same
        ' button as its base value and stores the base value in m_ParaAlignment.
        Select Case m_flags
            Case 1024
                m_ParentForm.LeftToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 1024
            Case 1
                m_ParentForm.CenterToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 1
            Case 2
                m_ParentForm.RightToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 2
            Case 2048
                m_ParentForm.JustifyToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 2048

            Case 1032
                m_ParentForm.LeftToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 1024
            Case 9
                m_ParentForm.CenterToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 1
            Case 10
                m_ParentForm.RightToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 2
            Case 2056
                m_ParentForm.JustifyToolStripButton.CheckState = CheckState.Checked
                m_ParaAlignment = 2048
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the menu item, toolbar button and context menu item for numbering and bullets in step.
    ''' All six are cleared first, so with both start and symbol at 0 nothing is checked, whatever
    ''' IsBullet says.
    ''' </summary>
    Public Sub UpdateNumBulletButtons(ByVal start As Integer, ByVal symbol As Integer, ByVal IsBullet As Boolean)
        m_ParentForm.NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
        m_ParentForm.BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
        m_ParentForm.NumberingToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.BulletsToolStripButton.CheckState = CheckState.Unchecked
        m_ParentForm.NumberingContextMenuItem.CheckState = CheckState.Unchecked
        m_ParentForm.BulletsContextMenuItem.CheckState = CheckState.Unchecked

        ' A positive start or symbol marks the paragraph as a list; IsBullet then decides which
        ' pair is checked, never both.
        If start > 0 Or symbol > 0 Then
            If IsBullet Then
                m_ParentForm.NumberingToolStripMenuItem.CheckState = CheckState.Unchecked
                m_ParentForm.BulletsToolStripMenuItem.CheckState = CheckState.Checked
                m_ParentForm.NumberingToolStripButton.CheckState = CheckState.Unchecked
                m_ParentForm.BulletsToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.NumberingContextMenuItem.CheckState = CheckState.Unchecked
                m_ParentForm.BulletsContextMenuItem.CheckState = CheckState.Checked
            Else
                m_ParentForm.NumberingToolStripMenuItem.CheckState = CheckState.Checked
                m_ParentForm.BulletsToolStripMenuItem.CheckState = CheckState.Unchecked
                m_ParentForm.NumberingToolStripButton.CheckState = CheckState.Checked
                m_ParentForm.BulletsToolStripButton.CheckState = CheckState.Unchecked
                m_ParentForm.NumberingContextMenuItem.CheckState = CheckState.Checked
                m_ParentForm.BulletsContextMenuItem.CheckState = CheckState.Unchecked
            End If
        End If
    End Sub


End Class
