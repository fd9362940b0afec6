' Each test builds a fresh frmMain over a temp copy of the sample plan and puts text into section
' 3's answer editor. It then calls frmMain's private handlers by reflection, as the menus would.
' Finally it checks the editor, the plan's stored answer or the recorded messages. A 100 ms timer
' runs throughout, including inside the modal loops that the handlers start. On each tick it takes
' the first visible modal form it has not yet seen, and either hands it to the pending answer from
' RunAnswered or records its text in m_Shown and closes it. The tests read StoredAnswer(3) only
' after opening section 4, so what they check is the answer as stored after leaving section 3.
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls
Imports QAProduct
Imports SubSystems.TE

''' <summary>
''' The text jobs of Write the Plan (frmMain): writing and formatting the answer, clipboard and undo,
''' inserting, sample text, printing and page setup, through frmMain's own menu and toolbar handlers,
''' with frmMain loaded on a temp copy of the shipped plan template as the Easy Interface opens it.
''' Message boxes are recorded and closed; a dialog a test expects is answered by its own step.
''' </summary>
<Collection("UI")>
Public Class TextJobTests
    Implements IDisposable

    ''' <summary>
    ''' Each test class instance gets a folder of its own, which Dispose deletes with everything in
    ''' it.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    ''' <summary>
    ''' m_Easy only supplies its private image list to clsIMDFile; m_Parent is set into m_Main by
    ''' reflection and never shown.
    ''' </summary>
    Private ReadOnly m_Easy As New frmEasyInterface
    Private ReadOnly m_Parent As New MDIParent1("NPSettings_QA.ini")
    Private ReadOnly m_Main As New frmMain
    Private ReadOnly m_Plan As clsIMDFile
    ''' <summary>Caption and text of each message box the handlers showed.</summary>
    Private ReadOnly m_Shown As New List(Of String)
    ''' <summary>The answer to the next modal dialog; without one a dialog is recorded and closed.</summary>
    Private m_Answer As Action(Of Form)
    ''' <summary>
    ''' Forms already dealt with: HashSet.Add returns False for a form seen on an earlier tick, so a
    ''' dialog still open is never answered or closed twice.
    ''' </summary>
    Private ReadOnly m_Answered As New HashSet(Of Form)
    Private WithEvents m_DialogTimer As New Timer With {.Interval = 100}

    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        Dim shipped As String = AppDomain.CurrentDomain.BaseDirectory
        Dim planCopy As String = Path.Combine(m_Folder, "Plan.qaf")
        File.Copy(Path.Combine(shipped, "IMD Template", "Sample Plan.qaf"), planCopy)
        File.Copy(Path.Combine(shipped, "Global.ini"), Path.Combine(m_Folder, "Global.ini"))
        ' Module1's shared settings and terminology are replaced for each instance, so every test
        ' sees the temp Global.ini and a one-row terminology table.
        Module1.GlobalINIInst = New clsGlobalINI(Path.Combine(m_Folder, "Global.ini"))
        Module1.TerminologyDtTable = New DataTable
        Module1.TerminologyDtTable.Columns.Add("Term")
        Module1.TerminologyDtTable.Columns.Add("Singular")
        Module1.TerminologyDtTable.Rows.Add("Report", "Report")
        ' The plan as frmEasyInterface_Load opens it (with the tree's images), and the first-use
        ' question about automatic sample text answered No.
        m_Plan = New clsIMDFile(planCopy, CType(GetType(frmEasyInterface).GetField("_imageList", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m_Easy), ImageList))
        ' The table and its -1 row exist before frmMain opens the plan; the automate test expects
        ' this value to become 1.
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [AllSampleText] ([sOption] INT)")
        m_Plan.DatabaseInst.ExecuteNonQuery("INSERT INTO AllSampleText VALUES (-1)")
        m_Plan.SelProfileID = -1
        ' The timer starts before Show, so a dialog raised while frmMain loads is recorded and
        ' closed, and the assert at the end of the constructor then fails.
        m_DialogTimer.Start()
        m_Main.IMDFileInst = m_Plan
        m_Main.Show()
        ' frmMain_Load takes its MDI parent from MdiParent; the parent window is not shown here.
        GetType(frmMain).GetField("MDIParentForm", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_Main, m_Parent)
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>
    ''' The timer is disposed first so that no tick touches forms being disposed; the recursive
    ''' folder delete comes last, after the forms.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_DialogTimer.Dispose()
        m_Main.Dispose()
        m_Parent.Dispose()
        m_Easy.Dispose()
        Directory.Delete(m_Folder, True)
    End Sub

    Private Sub m_DialogTimer_Tick(sender As Object, e As EventArgs) Handles m_DialogTimer.Tick
        ' ToList takes a snapshot, because answering or closing a form changes OpenForms during
        ' the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Visible AndAlso f.Modal AndAlso m_Answered.Add(f) Then
                If m_Answer IsNot Nothing Then
                    ' m_Answer is cleared before the call, so a dialog that the answer itself
                    ' opens is recorded and closed instead of getting the same answer; RunAnswered
                    ' relies on the cleared value to see that the answer was used.
                    Dim answer As Action(Of Form) = m_Answer
                    m_Answer = Nothing
                    answer(f)
                Else
                    ' A message box keeps its text in a private field.
                    m_Shown.Add(f.Text & ": " & String.Join(" ", f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f)))))
                    f.Close()
                End If
                ' At most one dialog is handled per tick; a further one waits for the next tick,
                ' 100 ms later.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>A click on the section's node in the navigation tree.</summary>
    Private Sub OpenSection(nodeID As Integer)
        ' FindNode returns Nothing for an unknown ID, and the click then runs with no node
        ' selected.
        m_Main.TreeControl1.SelectedNode = FindNode(m_Main.TreeControl1.Nodes, nodeID)
        Invoke("TreeControl1_Click", m_Main.TreeControl1)
    End Sub

    ''' <summary>
    ''' The search is depth-first: a node is checked before its children, and a node without a Tag
    ''' is skipped but still searched below.
    ''' </summary>
    Private Shared Function FindNode(nodes As NodeCollection, nodeID As Integer) As Node
        For Each n As Node In nodes
            If n.Tag IsNot Nothing AndAlso CType(n.Tag, clsTreeView.TNodeInfo).NodeID = nodeID Then Return n
            Dim inner As Node = FindNode(n.Nodes, nodeID)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Runs a frmMain handler as its menu item, toolbar button or tree click runs it.</summary>
    Private Sub Invoke(handler As String, Optional sender As Object = Nothing)
        ' GetMethod returns Nothing for a name that frmMain doesn't declare as a non-public
        ' instance method, so a misspelt handler ends in a NullReferenceException; the sender
        ' defaults to Nothing.
        GetType(frmMain).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_Main, {sender, EventArgs.Empty})
    End Sub

    ''' <summary>The first section's answer editor holding the text, with the caret in it.</summary>
    Private Function AnswerWith(text As String) As Tern
        ' Node 3 is the section that every test edits.
        OpenSection(3)
        m_Main.MTern.InsertTerText(text, True)
        m_Main.MTern.Focus()
        ' Later steps need a focused control inside the editor; MenuClickedWithTheMouse and the
        ' paragraph test pick it out with Single.
        Assert.True(m_Main.MTern.Focused)
        Return m_Main.MTern
    End Function

    Private Shared Function LineText(editor As Tern) As String
        Dim text As String = String.Empty
        Dim fmt() As Integer = Nothing
        editor.TerGetLine(0, text, fmt)
        Return text.TrimEnd(ChrW(13), ChrW(10))
    End Function

    Private Function StoredAnswer(nodeID As Integer) As String
        ' All rows are read and then filtered with DataTable.Select; indexing (0) throws if the
        ' plan has no row for the node.
        Return CStr(m_Plan.DatabaseInst.ExecuteReader("SELECT NodeID, Answer FROM UserText").Select("NodeID = " & nodeID)(0)("Answer"))
    End Function

    ''' <summary>
    ''' The walk is pre-order and leaves out the parent itself: each control comes before its own
    ''' children.
    ''' </summary>
    Private Shared Iterator Function Descendants(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each inner As Control In Descendants(c)
                Yield inner
            Next
        Next
    End Function

    ''' <summary>
    ''' What a mouse click on the shell's menu bar does to the editor under Mono: the control with
    ''' the keys gets WM_KILLFOCUS (its focus flag goes) while the keyboard focus stays in it.
    ''' </summary>
    Private Shared Sub MenuClickedWithTheMouse(editor As Control)
        ' Single throws unless exactly one descendant reports Focused, so the editor must be
        ' focused, as AnswerWith leaves it.
        Dim focused As Control = Descendants(editor).Single(Function(c) c.Focused)
        DialogDriver.SendMessageTo(focused, &H8)
    End Sub

    Private Shared Sub Pump()
        ' Twenty rounds with 5 ms sleeps, roughly 100 ms in all, let queued messages and a timer
        ' tick run.
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    ''' <summary>Opens the modal dialog the handler shows and runs the answer on it.</summary>
    Private Sub RunAnswered(handler As String, answer As Action(Of Form))
        ' Invoke doesn't return while the handler's modal dialog is open; the timer runs the
        ' answer on that dialog. The Assert.Null then fails if no modal dialog came up to take the
        ' answer.
        m_Answer = answer
        Invoke(handler, New ToolStripMenuItem)
        Assert.Null(m_Answer)
    End Sub

    <Fact>
    Public Sub AnswerMadeBoldIsSavedToThePlanAndComesBackWhenTheSectionIsReopened()
        Dim editor As Tern = AnswerWith("We started in a garage.")
        editor.TerCommand(625)
        Invoke("BoldToolStripButton_Click")

        ' Opening another section before reading UserText means the stored answer is the one left
        ' behind on leaving section 3.
        OpenSection(4)
        ' In a VB string the backslashes are literal, so "\\b[\\ ]" matches the RTF word \b
        ' followed by a backslash or a space, ahead of the sentence.
        Assert.Matches("\\b[\\ ].*We started in a garage\.", StoredAnswer(3))
        OpenSection(3)

        ' The bold answer comes back as the same plain line.
        Assert.Equal("We started in a garage.", LineText(m_Main.MTern))
        Assert.Empty(m_Shown)
    End Sub

    <Fact>
    Public Sub CutPasteAndUndoFromTheEditMenuWorkOnTheAnswer()
        Dim editor As Tern = AnswerWith("alpha beta")
        Invoke("SelectAllToolStripMenuItem_Click")
        Assert.True(m_Main.CutToolStripMenuItem.Enabled)
        Invoke("CutToolStripMenuItem_Click")
        Assert.Equal("", LineText(editor))

        Invoke("PasteToolStripMenuItem_Click")
        Invoke("PasteToolStripMenuItem_Click")
        ' One cut and two pastes of the same clipboard text put the two copies side by side.
        Assert.Equal("alpha betaalpha beta", LineText(editor))

        ' A single undo removes only the second paste.
        Invoke("UndoToolStripMenuItem_Click")
        Assert.Equal("alpha beta", LineText(editor))
    End Sub

    <Fact>
    Public Sub UndoAfterPastingIntoTypedTextGivesBackTheTypedText()
        Dim editor As Tern = AnswerWith("")
        ' The keys go to the editor's inner RichTextBox.
        Dim box As RichTextBox = Descendants(editor).OfType(Of RichTextBox)().Single()
        For Each c As Char In "alpha beta"
            ' Each character goes in as its own message, one by one as typing does, so the undo
            ' history holds typed text rather than one insert.
            DialogDriver.SendMessageTo(box, &H102, wParam:=AscW(c))
        Next
        ' Select(6, 4) covers "beta" (characters 6 to 9 of "alpha beta"); Select(10, 0) then puts
        ' the caret at the end, so the paste gives "alpha betabeta".
        box.Select(6, 4)
        Invoke("CopyToolStripMenuItem_Click")
        box.Select(10, 0)
        Invoke("PasteToolStripMenuItem_Click")
        Assert.Equal("alpha betabeta", LineText(editor))

        ' The undo removes the paste and leaves the typed text whole.
        Invoke("UndoToolStripMenuItem_Click")
        Assert.Equal("alpha beta", LineText(editor))
    End Sub

    <Fact>
    Public Sub TextBoxFromTheInsertMenuIsAFramedParagraphThatThePlanKeeps()
        AnswerWith("Above")
        ' The text box dialog is confirmed with btnOK, and the text inserted next goes inside the
        ' box.
        RunAnswered("DrawingObjectToolStripMenuItem_Click", DialogDriver.Click("btnOK"))
        m_Main.MTern.InsertTerText("Inside", True)
        OpenSection(4)
        ' "\\box" is a literal backslash followed by "box", the RTF paragraph border word, found
        ' ahead of "Inside".
        Assert.Matches("\\box.*Inside", StoredAnswer(3))

        OpenSection(3)
        ' The reopened editor's Data holds the same markup.
        Assert.Matches("\\box.*Inside", m_Main.MTern.Data)
    End Sub

    <Fact>
    Public Sub PageBreakFromTheInsertMenuStartsASecondPage()
        Dim editor As Tern = AnswerWith("First page")
        Invoke("PageBreakToolStripMenuItem_Click")
        editor.InsertTerText("Second page", True)

        Dim fields As tc.StrTerField
        editor.GetTerFields(fields)
        ' The break plus the second line give two pages.
        Assert.Equal(2, fields.TotalPages)
    End Sub

    <Fact>
    Public Sub TextFileFromTheInsertMenuGoesIntoTheAnswer()
        Dim textFile As String = Path.Combine(m_Folder, "Notes.txt")
        File.WriteAllText(textFile, "From a file")
        Dim editor As Tern = AnswerWith("")
        RunAnswered("FileToolStripMenuItem1_Click",
                    Sub(dialog)
                        Dim all As IEnumerable(Of Control) = Descendants(dialog)
                        ' The file name goes into the first combo box with empty text, and Open is
                        ' found with its mnemonic ampersand removed.
                        all.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = textFile
                        all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                    End Sub)
        Assert.Equal("From a file", LineText(editor))
    End Sub

    <Fact>
    Public Sub AutomatedSampleTextIsRefusedWithoutExcelAndTheAnswerStaysEmpty()
        ' No answer is pending here, so any dialog the handler shows is recorded and closed.
        Invoke("AutomateToolStripMenuItem_Click")
        ' sOption goes from the -1 written by the constructor to 1.
        Assert.Equal(1, m_Plan.DatabaseInst.ExecuteReader("SELECT sOption FROM AllSampleText").Rows(0)(0))

        OpenSection(3)

        ' Exactly one message appears in all, saying that Excel is missing, and no words reach the
        ' answer.
        Assert.Single(m_Shown)
        Assert.Contains("no Microsoft Excel application installed", m_Shown(0))
        Assert.Equal(0, m_Main.MTern.TerGetWordCount(1))
    End Sub

    <Fact>
    Public Sub PrintPreviewOfTheAnswerShowsItsPages()
        AnswerWith("To be printed")
        Dim pages As Integer = -1
        RunAnswered("PrintPreviewToolStripMenuItem_Click",
                    Sub(preview)
                        ' Each preview page is one PictureBox in the preview's first control; one
                        ' line of text gives one page.
                        pages = preview.Controls(0).Controls.OfType(Of PictureBox)().Count()
                        preview.Close()
                    End Sub)
        Assert.Equal(1, pages)
    End Sub

    <Fact>
    Public Sub PageSetupTurnsTheAnswerToLandscapeAndThePlanKeepsIt()
        AnswerWith("Wide table")
        RunAnswered("PageSetupToolStripMenuItem_Click",
                    Sub(setup)
                        ' DialogDriver.Click returns an action, which is run at once on the setup
                        ' dialog: first the landscape button, then OK.
                        DialogDriver.Click("LandscapeButtonWithStyle")(setup)
                        DialogDriver.Click("btnOk")(setup)
                    End Sub)
        ' For page 0 TerGetPageOrient returns False once landscape is set.
        Assert.False(m_Main.MTern.TerGetPageOrient(0))

        OpenSection(4)
        Assert.Contains("\landscape", StoredAnswer(3))
        Assert.Empty(m_Shown)
    End Sub

    <Fact>
    Public Sub PageBreakFromTheInsertMenuClickedWithTheMouseGoesIntoTheAnswer()
        Dim editor As Tern = AnswerWith("First page")
        ' The editor loses its focus flag but keeps the keys before the handler runs; the break
        ' must still land in the answer and give two pages.
        MenuClickedWithTheMouse(editor)
        Invoke("PageBreakToolStripMenuItem_Click")
        editor.InsertTerText("Second page", True)

        Dim fields As tc.StrTerField
        editor.GetTerFields(fields)
        Assert.Equal(2, fields.TotalPages)
    End Sub

    <Fact>
    Public Sub CopyFromTheEditMenuEnablesPaste()
        ' Emptying the clipboard first keeps text left by an earlier test from enabling Paste.
        Clipboard.Clear()
        AnswerWith("alpha beta")
        Invoke("SelectAllToolStripMenuItem_Click")
        ' Selecting text alone doesn't enable Paste.
        Assert.False(m_Main.PasteToolStripMenuItem.Enabled)

        Invoke("CopyToolStripMenuItem_Click")
        Assert.True(m_Main.PasteToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub BulletsAndNumberingFromTheFormatMenuAreSavedAsSuchAndReadBackAsTheText()
        AnswerWith("Item")
        Invoke("BulletsToolStripMenuItem_Click", m_Main.BulletsToolStripMenuItem)
        OpenSection(4)
        ' \pnlvlblt is the RTF bullet level and \pndec is decimal numbering; the first save has
        ' bullets only.
        Assert.Contains("\pnlvlblt", StoredAnswer(3))
        Assert.DoesNotContain("\pndec", StoredAnswer(3))

        OpenSection(3)
        ' The list marker is not part of the line text.
        Assert.Equal("Item", LineText(m_Main.MTern))
        ' Focus is put back in the editor before Numbering, as AnswerWith did before Bullets.
        m_Main.MTern.Focus()
        Invoke("NumberingToolStripMenuItem_Click", m_Main.NumberingToolStripMenuItem)
        OpenSection(4)
        ' Numbering replaces the bullets instead of being added to them.
        Assert.Contains("\pndec", StoredAnswer(3))
        Assert.DoesNotContain("\pnlvlblt", StoredAnswer(3))
    End Sub

    <Fact>
    Public Sub AfterTheParagraphDialogAClickIntoTheAnswerGivesItTheKeys()
        Dim editor As Tern = AnswerWith("Some text")
        ' The focused inner control is taken before the dialog opens.
        Dim box As Control = Descendants(editor).Single(Function(c) c.Focused)
        RunAnswered("ParagraphToolStripMenuItem_Click", DialogDriver.Click("btnOK"))
        ' This lets the closed dialog's remaining messages and focus changes run.
        Pump()

        ' These two messages make the click into the inner control; after it the editor must hold
        ' the focus.
        DialogDriver.SendMessageTo(box, &H201, &H50005)
        DialogDriver.SendMessageTo(box, &H202, &H50005)
        Assert.True(CType(editor, Control).ContainsFocus)
    End Sub

End Class
