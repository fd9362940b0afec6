Imports SubSystems.TE

''' <summary>
''' Modeless Find / Replace / Go To window for the answer editor of frmMain. The caller hands over
''' the editor (Tern1), the selected text (Keyword), the keyword histories kept on frmMain and the
''' page to open. Searching starts at StartPos, an absolute editor position that frmMain keeps at
''' the caret while the window is visible, and moves past each match found. In author mode frmMain
''' shows the Merge Field button, whose page inserts a merge field at the caret.
''' </summary>
Public Class frmFindRepGoTo

    Private m_MainForm As frmMain
    Private m_Tern1 As Tern
    Private m_StartPos As Integer
    ''' <summary>
    ''' Position of the match Find Next selected last, or -1; Replace acts only on that match.
    ''' </summary>
    Private m_FoundPos As Integer = -1
    Private m_ArrSrchKeyword As ArrayList
    Private m_ArrRepKeyword As ArrayList

    ''' <summary>
    ''' The Merge Field button starts in the main form's mode; frmMain switches it when the mode
    ''' changes while the window is open.
    ''' </summary>
    Public WriteOnly Property MainForm() As frmMain
        Set(ByVal value As frmMain)
            m_MainForm = value
            ToolStripSeparator2.Visible = m_MainForm.IsAuthorMode
            MergeFieldToolStripButton.Visible = m_MainForm.IsAuthorMode
        End Set
    End Property

    Public WriteOnly Property Tern1() As Tern
        Set(ByVal value As Tern)
            m_Tern1 = value
        End Set
    End Property

    Public Property StartPos() As Integer
        Get
            Return m_StartPos
        End Get
        Set(ByVal value As Integer)
            m_StartPos = value
        End Set
    End Property

    ''' <summary>
    ''' An empty keyword keeps the most recent search text instead.
    ''' </summary>
    Public WriteOnly Property Keyword() As String
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then FindWhatComboBox.Text = value
        End Set
    End Property

    Public WriteOnly Property ArrSrchKeyword() As ArrayList
        Set(ByVal value As ArrayList)
            m_ArrSrchKeyword = value
            FillHistory(FindWhatComboBox, m_ArrSrchKeyword)
            If FindWhatComboBox.Text = String.Empty AndAlso FindWhatComboBox.Items.Count > 0 Then FindWhatComboBox.SelectedIndex = 0
        End Set
    End Property

    Public WriteOnly Property ArrRepKeyword() As ArrayList
        Set(ByVal value As ArrayList)
            m_ArrRepKeyword = value
            FillHistory(ReplaceWithComboBox, m_ArrRepKeyword)
        End Set
    End Property

    ''' <summary>
    ''' "Find", "Replace", "Go To" or "Merge Field": the page the window shows.
    ''' </summary>
    Public WriteOnly Property InitTabPageTitle() As String
        Set(ByVal value As String)
            Dim PageIndex As Integer = Array.IndexOf(New String() {"Find", "Replace", "Go To", "Merge Field"}, value)
            If PageIndex < 0 Then Exit Property
            TabControl1.SelectedIndex = PageIndex
            FindWhatPanel.Visible = PageIndex < 2
            Me.Text = value
        End Set
    End Property

    Private Sub FillHistory(ByVal HistComboBox As ComboBox, ByVal History As ArrayList)
        Dim CurText As String = HistComboBox.Text
        HistComboBox.Items.Clear()
        For Each Item As String In History
            HistComboBox.Items.Add(Item)
        Next
        HistComboBox.Text = CurText
    End Sub

    ''' <summary>
    ''' Puts the text at the top of the history, without repeats, so the next opening offers it.
    ''' </summary>
    Private Sub AddToHistory(ByVal HistComboBox As ComboBox, ByVal History As ArrayList, ByVal Text As String)
        If History Is Nothing OrElse String.IsNullOrEmpty(Text) Then Exit Sub
        History.Remove(Text)
        History.Insert(0, Text)
        FillHistory(HistComboBox, History)
    End Sub

    ''' <summary>
    ''' Selects the next match at or after StartPos. When none is left it starts once more from the
    ''' top, and reports the text as not found only when the whole document has none.
    ''' </summary>
    Private Function FindNext() As Boolean
        Dim FindText As String = FindWhatComboBox.Text
        If String.IsNullOrEmpty(FindText) Then Return False
        AddToHistory(FindWhatComboBox, m_ArrSrchKeyword, FindText)

        m_FoundPos = m_Tern1.TerSearchReplace2(FindText, String.Empty, TerConst.TER_REPL_SEARCH Or TerConst.TER_REPL_SELECT Or TerConst.TER_REPL_IGNORE_END_POS, m_StartPos, 0)
        If m_FoundPos < 0 AndAlso m_StartPos > 0 Then
            m_FoundPos = m_Tern1.TerSearchReplace2(FindText, String.Empty, TerConst.TER_REPL_SEARCH Or TerConst.TER_REPL_SELECT Or TerConst.TER_REPL_IGNORE_END_POS, 0, 0)
        End If
        If m_FoundPos < 0 Then
            m_StartPos = 0
            MessageBox.Show("Cannot find """ & FindText & """.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return False
        End If
        m_StartPos = m_FoundPos + FindText.Length
        Return True
    End Function

    Private Sub FindNextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindNextButton.Click, RepFindNextButton.Click
        FindNext()
    End Sub

    ''' <summary>
    ''' Replaces the match Find Next selected, if it is still the selection, and goes on to the next.
    ''' </summary>
    Private Sub ReplaceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceButton.Click
        Dim FindText As String = FindWhatComboBox.Text
        Dim RepText As String = ReplaceWithComboBox.Text

        If String.IsNullOrEmpty(FindText) Then Exit Sub
        AddToHistory(ReplaceWithComboBox, m_ArrRepKeyword, RepText)
        If m_FoundPos >= 0 AndAlso String.Compare(m_Tern1.TerGetTextSel, FindText, True) = 0 Then
            m_Tern1.TerSearchReplace2(String.Empty, RepText, TerConst.TER_REPL_REPLACE, m_FoundPos, m_FoundPos + FindText.Length - 1)
            m_StartPos = m_FoundPos + RepText.Length
            m_FoundPos = -1
        End If
        FindNext()
    End Sub

    ''' <summary>
    ''' Replaces every match from the top of the document; the search goes on after each
    ''' replacement, so a replacement that contains the search text is not replaced again.
    ''' </summary>
    Private Sub ReplaceAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceAllButton.Click
        Dim FindText As String = FindWhatComboBox.Text
        Dim RepText As String = ReplaceWithComboBox.Text
        Dim Pos As Integer = 0
        Dim RepCount As Integer = 0

        If String.IsNullOrEmpty(FindText) Then Exit Sub
        AddToHistory(FindWhatComboBox, m_ArrSrchKeyword, FindText)
        AddToHistory(ReplaceWithComboBox, m_ArrRepKeyword, RepText)
        Do
            Pos = m_Tern1.TerSearchReplace2(FindText, String.Empty, TerConst.TER_REPL_SEARCH Or TerConst.TER_REPL_IGNORE_END_POS, Pos, 0)
            If Pos < 0 Then Exit Do
            m_Tern1.TerSearchReplace2(String.Empty, RepText, TerConst.TER_REPL_REPLACE, Pos, Pos + FindText.Length - 1)
            Pos = Pos + RepText.Length
            RepCount = RepCount + 1
        Loop
        m_FoundPos = -1
        m_StartPos = 0
        MessageBox.Show(RepCount & " replacement(s) made.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub GoToButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoToButton.Click
        m_Tern1.TerPosPage(CInt(PageNumericUpDown.Value) - 1)
        m_Tern1.Focus()
    End Sub

    ''' <summary>
    ''' Inserts an RTF merge field named like the merge code expects it (Sheet!Cell) at the caret.
    ''' </summary>
    Private Sub InsertFieldButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertFieldButton.Click
        Dim FieldName As String = Trim(FieldNameTextBox.Text)
        If InStr(FieldName, "!") < 2 Then
            MessageBox.Show("Please type the field as Sheet!Cell, for example Assumptions!B5.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        FieldName = FieldName.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
        m_Tern1.InsertRtfBuf("{\rtf1 {\field{\*\fldinst MERGEFIELD " & FieldName & "}{\fldrslt \'ab" & FieldName & "\'bb}}}", -1, -1, True)
    End Sub

    Private Sub FindToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripButton.Click, ReplaceToolStripButton.Click, GoToToolStripButton.Click, MergeFieldToolStripButton.Click
        InitTabPageTitle = CType(sender, ToolStripItem).Text
    End Sub

    Private Sub frmFindRepGoTo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FindRepGoToFormLoc = Me.Location
    End Sub

End Class
