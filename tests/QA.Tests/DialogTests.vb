' Exercises the find/replace, spell-check, show/hide, terminology, style and previous-reports
' dialogs against a frmMain that is never shown. Each test builds its own state. OpenPlan copies
' the template into a per-instance temp folder and attaches it to m_Main. EditorWith plants a Tern
' into frmMain's private editor field by reflection, and Module1's shared terminology table is
' reached through reflection too. Modal dialogs are driven by a DialogDriver whose queued steps
' run as each dialog appears, while RunUntilAnswered pumps the message loop; Dispose then frees
' the form and deletes the temp folder.
Imports System.Reflection
Imports System.Windows.Forms
Imports QAProduct
Imports SubSystems.TE

''' <summary>
''' The dialogs the editing and administration jobs rest on, set up the way their callers in frmMain
''' set them up, on a temp copy of the shipped plan template; modal steps are answered by a
''' DialogDriver while the test pumps messages.
''' </summary>
<Collection("UI")>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID-named folder for each instance; xUnit creates one instance per test, so plan
    ''' and style copies from different tests never collide.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    ''' <summary>
    ''' Constructed but never shown: the dialogs and the plan only need it as the owner they point
    ''' back to through MainForm and ParentForm.
    ''' </summary>
    Private ReadOnly m_Main As New frmMain

    Public Sub New()
        Directory.CreateDirectory(m_Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Main.Dispose()
        ' Deletes the folder recursively, taking every copy and file the test made inside it.
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>The plan open in frmMain on its whole tree (no profile), as after File > Open.</summary>
    Private Function OpenPlan() As clsIMDFile
        ' Each test writes to the plan's database (UPDATE, CREATE TABLE), so it works on its own
        ' copy and the shipped template is left unchanged.
        Dim copy As String = Path.Combine(m_Folder, "Plan.qaf")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), copy)
        Dim plan As New clsIMDFile(copy)
        plan.ParentForm = m_Main
        ' -1 means no profile is selected, so the dialogs work on TreeNodes; the profile test sets
        ' a real ID to reach TreeNodesInst instead.
        plan.SelProfileID = -1
        ' Dialogs reach the plan through MainForm.IMDFileInst, so it is attached before any dialog
        ' is shown.
        m_Main.IMDFileInst = plan
        Return plan
    End Function

    ''' <summary>
    ''' An answer editor holding one line of text, put where frmMain's Load puts MTern (without
    ''' frmMain's toolbar handlers, which need the loaded window).
    ''' </summary>
    Private Function EditorWith(text As String) As Tern
        Dim editor As New Tern
        ' The handle is created first, as the editor is never placed on a shown form.
        editor.CreateControl()
        editor.InsertTerText(text, True)
        ' Sets frmMain's private field _m_MTern by reflection, so code that reaches the editor
        ' through frmMain gets this one; if the field is renamed, GetField returns Nothing and
        ' this line throws.
        GetType(frmMain).GetField("_m_MTern", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_Main, editor)
        Return editor
    End Function

    Private Shared Function LineText(editor As Tern) As String
        Dim text As String = String.Empty
        Dim fmt() As Integer = Nothing
        ' Reads the first line (index 0), which holds everything because each editor is given a
        ' single line; the formatting array is returned but not used.
        editor.TerGetLine(0, text, fmt)
        ' Trailing CR and LF are stripped so the text compares equal to what was inserted, e.g.
        ' "cow dog cat" followed by a line break gives "cow dog cat".
        Return text.TrimEnd(ChrW(13), ChrW(10))
    End Function

    ''' <summary>Runs the call, then pumps messages until the driver has no step left.</summary>
    Private Shared Sub RunUntilAnswered(driver As DialogDriver, start As Action)
        ' The call runs first, so the driver's steps have dialogs to act on.
        start()
        ' The 30-second deadline keeps a test whose dialog never appears from hanging; the
        ' StepsLeft check below then fails with the steps still counted.
        Dim deadline As Date = Now.AddSeconds(30)
        Do While driver.StepsLeft > 0 AndAlso Now < deadline
            ' DoEvents lets the driver see and answer dialogs opened on this thread, and the short
            ' sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' Exceptions raised inside a step are checked first, so a failed step reports its own
        ' error rather than only a leftover count.
        Assert.Empty(driver.Errors)
        Assert.Equal(0, driver.StepsLeft)
    End Sub

    ''' <summary>Module1.TerminologyDtTable, the table every window takes the word for "Report" from.</summary>
    Private Shared Property TerminologyDtTable As DataTable
        Get
            ' Module1 is found by name in frmMain's assembly and its field is shared, so it is
            ' read with Nothing as the instance.
            Return CType(Module1Field("TerminologyDtTable").GetValue(Nothing), DataTable)
        End Get
        Set(value As DataTable)
            Module1Field("TerminologyDtTable").SetValue(Nothing, value)
        End Set
    End Property

    Private Shared Function Module1Field(name As String) As FieldInfo
        ' GetField without binding flags finds only public members, so the named field must be
        ' public on Module1.
        Return GetType(frmMain).Assembly.GetType("QAProduct.Module1").GetField(name)
    End Function

    Private Shared Function Grid(f As Form) As DataGridView
        Return DialogDriver.Find(Of DataGridView)(f, "DataGridView1")
    End Function

    Private Shared Function RowOf(grid As DataGridView, nodeName As String) As DataGridViewRow
        ' Matches on the second cell (index 1), which holds the node name; First throws when no
        ' row has that name, failing the test at the lookup.
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = nodeName)
    End Function

    Private Shared Function HiddenOf(plan As clsIMDFile, table As String, nodeID As Integer, Optional profile As String = "") As Integer
        ' The profile argument is appended as raw SQL after the NodeID filter, e.g. " AND
        ' ProfileID = 2" gives "... WHERE NodeID = 3 AND ProfileID = 2"; the first row's value is
        ' returned.
        Dim value As Object = plan.DatabaseInst.ExecuteReader("SELECT Hidden FROM " & table & " WHERE NodeID = " & nodeID & profile).Rows(0)(0)
        ' A NULL Hidden is read as 0, the same as shown.
        Return If(IsDBNull(value), 0, CInt(value))
    End Function

    <Fact>
    Public Sub FindThenReplaceChangesOnlyTheSelectedMatchAndMovesToTheNext()
        Dim editor As Tern = EditorWith("cat dog cat")
        Using dlg As New frmFindRepGoTo
            dlg.MainForm = m_Main
            ' Searching from position 0 makes the first "cat" the first match.
            dlg.StartPos = 0
            dlg.Keyword = "cat"
            dlg.ArrSrchKeyword = New ArrayList
            dlg.ArrRepKeyword = New ArrayList
            dlg.InitTabPageTitle = "Replace"
            dlg.Tern1 = editor
            ' Show, not ShowDialog, keeps the dialog modeless so the test can click its buttons
            ' directly without a driver.
            dlg.Show()

            DialogDriver.Find(Of Button)(dlg, "RepFindNextButton").PerformClick()
            Assert.Equal("cat", editor.TerGetTextSel())
            DialogDriver.Find(Of ComboBox)(dlg, "ReplaceWithComboBox").Text = "cow"
            DialogDriver.Find(Of Button)(dlg, "ReplaceButton").PerformClick()

            ' Replace changes only the selected first match and then selects the next "cat", so
            ' the line reads "cow dog cat" with the second "cat" selected.
            Assert.Equal("cow dog cat", LineText(editor))
            Assert.Equal("cat", editor.TerGetTextSel())
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceAllDoesNotReplaceTheReplacementAgain()
        Dim editor As Tern = EditorWith("cat dog cat")
        Dim history As New ArrayList
        ' The driver's single step closes the box that Replace All opens when it finishes.
        Using dlg As New frmFindRepGoTo, driver As New DialogDriver(Sub(box) box.Close())
            dlg.MainForm = m_Main
            dlg.Keyword = "cat"
            dlg.ArrSrchKeyword = history
            dlg.ArrRepKeyword = New ArrayList
            dlg.InitTabPageTitle = "Replace"
            dlg.Tern1 = editor
            dlg.Show()
            ' "cats" contains "cat", so resuming the search at the start of the inserted text
            ' would match it again; the expected "cats dog cats" shows that each original match is
            ' replaced exactly once.
            DialogDriver.Find(Of ComboBox)(dlg, "ReplaceWithComboBox").Text = "cats"
            RunUntilAnswered(driver, Sub() DialogDriver.Find(Of Button)(dlg, "ReplaceAllButton").PerformClick())
        End Using
        Assert.Equal("cats dog cats", LineText(editor))
        ' The searched word is recorded in the history list passed in as ArrSrchKeyword.
        Assert.Equal("cat", history(0))
    End Sub

    <Fact>
    Public Sub SpellCheckStepsThroughChangeAllAndIgnoreAll()
        Dim editor As Tern = EditorWith("Teh cat saw teh dog and a zorb and a zorb")
        ' The checker uses m_Main.st, so the dictionary beside the test host is loaded before
        ' SpellCheck runs.
        m_Main.st = New SubSystems.ST.SpellTime(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DICT35.d"), 0)
        Dim shown As New List(Of String)
        Dim parent As New MDIParent1("NPSettings_QA.ini")
        ' m_Main becomes an MDI child of a shell built from the QA settings file; the test
        ' disposes that shell itself, because Dispose frees only m_Main.
        m_Main.MdiParent = parent
        Dim checker As New clsSpellChecker
        checker.MainForm = m_Main
        ' The first step answers the checker twice. Change All with "The" replaces both "Teh" and
        ' "teh", then Ignore All skips both "zorb". The second step closes the summary box.
        Using driver As New DialogDriver(
            Sub(f)
                shown.Add(DialogDriver.Find(Of TextBox)(f, "MisspelledTextBox").Text)
                DialogDriver.Find(Of TextBox)(f, "AlternateWordTextBox").Text = "The"
                DialogDriver.Click("ChangeAllButton")(f)
                shown.Add(DialogDriver.Find(Of TextBox)(f, "MisspelledTextBox").Text)
                DialogDriver.Click("IgnoreAllButton")(f)
            End Sub,
            Sub(summary) summary.Close())
            RunUntilAnswered(driver, AddressOf checker.SpellCheck)
        End Using
        parent.Dispose()
        Assert.Equal({"Teh", "zorb"}, shown)
        Assert.Equal("The cat saw The dog and a zorb and a zorb", LineText(editor))
    End Sub

    <Fact>
    Public Sub ShowHideSetsHiddenOfTheTreeAndLeavesVeryHiddenNodesOut()
        Dim plan As clsIMDFile = OpenPlan()
        ' Hidden = 2 marks node 4 as very hidden: the dialog must leave it out of its grid and
        ' keep its value.
        plan.DatabaseInst.ExecuteNonQuery("UPDATE TreeNodes SET Hidden = 2 WHERE NodeID = 4")
        Dim listed As New List(Of String)
        Dim result As DialogResult
        Using driver As New DialogDriver(Sub(f)
                                             ' Rows whose name cell is empty are dropped, so only
                                             ' named nodes are compared.
                                             listed.AddRange(Grid(f).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).Where(Function(n) n <> ""))
                                             ' Column 2 is the shown tick box. Unticking
                                             ' Responsibilities should store Hidden = 1 for node
                                             ' 7, while node 6 (Quality Objectives) stays 0.
                                             RowOf(Grid(f), "Responsibilities").Cells(2).Value = False
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub),
              dlg As New frmShowHideTreeNodes
            dlg.MainForm = m_Main
            result = dlg.ShowDialog()
        End Using
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal({"Background", "Quality Objectives", "Responsibilities", "Budget"}, listed)
        Assert.Equal(1, HiddenOf(plan, "TreeNodes", 7))
        Assert.Equal(0, HiddenOf(plan, "TreeNodes", 6))
        Assert.Equal(2, HiddenOf(plan, "TreeNodes", 4))
    End Sub

    <Fact>
    Public Sub ShowHideInAProfileChangesOnlyThatProfilesTree()
        Dim plan As clsIMDFile = OpenPlan()
        ' The template has no per-profile table, so it is created here keyed on node and profile
        ' together.
        plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [TreeNodesInst] (NodeID INTEGER NOT NULL, NodeOrder INTEGER, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (NodeID, ProfileID))")
        Dim tree As DataTable = plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeOrder")
        ' Copies the tree into TreeNodesInst once for profile 1 and once for profile 2; the
        ' progress bars are throwaways.
        plan.TreeViewInst.PopulateTreeNodesInstTable(tree, 1, New ProgressBar With {.Maximum = 100})
        plan.TreeViewInst.PopulateTreeNodesInstTable(tree, 2, New ProgressBar With {.Maximum = 100})
        ' With profile 2 selected, the dialog must read and write only that profile's rows.
        plan.SelProfileID = 2
        Using driver As New DialogDriver(Sub(f)
                                             RowOf(Grid(f), "Background").Cells(2).Value = False
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub),
              dlg As New frmShowHideTreeNodes
            dlg.MainForm = m_Main
            Assert.Equal(DialogResult.OK, dlg.ShowDialog())
        End Using
        ' Background is node 3: it is hidden in profile 2 only and is untouched in profile 1 and
        ' in the base TreeNodes table.
        Assert.Equal(1, HiddenOf(plan, "TreeNodesInst", 3, " AND ProfileID = 2"))
        Assert.Equal(0, HiddenOf(plan, "TreeNodesInst", 3, " AND ProfileID = 1"))
        Assert.Equal(0, HiddenOf(plan, "TreeNodes", 3))
    End Sub

    <Fact>
    Public Sub TerminologyStoresTheNewWordAndTheCaptionsReadIt()
        Dim plan As clsIMDFile = OpenPlan()
        ' The template lacks a Terminology table, so one is created holding the single Report row
        ' the dialog edits.
        plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [Terminology] (Term TEXT(50),Singular TEXT(50))")
        plan.DatabaseInst.ExecuteNonQuery("INSERT INTO Terminology (Term, Singular) VALUES ('Report', 'Report')")
        Using driver As New DialogDriver(Sub(f)
                                             Dim terms As DataGridView = DialogDriver.Find(Of DataGridView)(f, "TermDataGridView")
                                             ' The Term column must be read-only, so only the
                                             ' singular word can change.
                                             Assert.True(terms.Columns("Term").ReadOnly)
                                             terms.Rows(0).Cells("Singular").Value = "Manual"
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub),
              dlg As New frmTerminology
            dlg.MainForm = m_Main
            Assert.Equal(DialogResult.OK, dlg.ShowDialog())
        End Using
        Dim stored As DataTable = plan.DatabaseInst.ExecuteReader("SELECT * FROM Terminology")
        ' Exactly one row: saving updates the existing row instead of adding another.
        Assert.Equal(1, stored.Rows.Count)
        Assert.Equal("Manual", stored.Select("Term = 'Report'")(0)("Singular"))
        ' Module1's shared table is refreshed as well, and that is the table window captions read
        ' the word from.
        Assert.Equal("Manual", TerminologyDtTable.Select("Term = 'Report'")(0)("Singular"))
    End Sub

    <Fact>
    Public Sub PlanStyleSavesThePartTickedOnItsSelectedEntry()
        ' A style whose Section part is not shown.
        Dim styleFile As String = Path.Combine(m_Folder, "Normal.sty")
        ' The style file is copied so saving leaves the shipped one unchanged.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Styles_Fly", "Plain", "Normal.sty"), styleFile)
        Dim parent As New MDIParent1("NPSettings_QA.ini")
        ' The driver clicks Yes on the box the save raises; "&" is removed because it marks the
        ' button's mnemonic letter.
        Using driver As New DialogDriver(Sub(f) DialogDriver.AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick()),
              dlg As New frmNewStyle
            dlg.MDIParent1Form = parent
            dlg.StyleFilePath = styleFile
            dlg.Show()
            ' The space bar ticks the box of Section, the entry selected on opening.
            Dim parts As CheckedListBox = DialogDriver.Find(Of CheckedListBox)(dlg, "InsSecCheckedListBox")
            ' The list gets focus, then a key press arrives as its own WM_KEYDOWN, WM_CHAR and
            ' WM_KEYUP messages, in the order a real key press produces them.
            parts.Focus()
            DialogDriver.SendMessageTo(parts, &H100, wParam:=Keys.Space)
            DialogDriver.SendMessageTo(parts, &H102, wParam:=AscW(" "c))
            DialogDriver.SendMessageTo(parts, &H101, wParam:=Keys.Space)
            Application.DoEvents()
            ' The space ticked the first item.
            Assert.True(parts.GetItemChecked(0))
            RunUntilAnswered(driver, Sub() DialogDriver.Find(Of Button)(dlg, "SaveButton").PerformClick())
        End Using
        parent.Dispose()
        ' The saved style file now records Show=True under its Section key.
        Assert.Equal("True", New PiracyDotNET.INIAccess().INIRead(styleFile, "Section", "Show", ""))
    End Sub

    <Fact>
    Public Sub PreviousReportsSortBySizeAsNumbersAndClickingAgainReverses()
        ' The dialog lists the .rtf files in TempGenReport beside the program; the folder is
        ' created here and deleted in Finally.
        Dim reportDir As String = Path.Combine(Application.StartupPath, "TempGenReport")
        Directory.CreateDirectory(reportDir)
        Dim sizes As New Dictionary(Of String, Integer) From {{"Small", 50}, {"Middle", 900}, {"Large", 10000}}
        For Each report In sizes
            ' Zero-filled files of 50, 900 and 10000 bytes. Sorted as text, "10000" would come
            ' before "50" and "900", so the ascending order Small, Middle, Large shows a numeric
            ' sort.
            File.WriteAllBytes(Path.Combine(reportDir, report.Key & ".rtf"), New Byte(report.Value - 1) {})
        Next
        ' The dialog takes the word for Report from Module1's table, so a one-row table is set up
        ' before it opens.
        TerminologyDtTable = New DataTable
        TerminologyDtTable.Columns.Add("Term")
        TerminologyDtTable.Columns.Add("Singular")
        TerminologyDtTable.Rows.Add("Report", "Report")
        Try
            Using dlg As New frmPrevReports
                dlg.Show()
                Dim list As ListView = DialogDriver.Find(Of ListView)(dlg, "PrevRepListView")
                ' The private column-click handler is invoked by reflection with a click on the
                ' header of column 1, the size column.
                Dim clickColumn = Sub(column As Integer) GetType(frmPrevReports).GetMethod("PrevRepListView_ColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dlg, {list, New ColumnClickEventArgs(column)})
                Dim names = Function() list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                clickColumn(1)
                Assert.Equal({"Small", "Middle", "Large"}, names())
                ' A second click on the same column reverses the order.
                clickColumn(1)
                Assert.Equal({"Large", "Middle", "Small"}, names())
            End Using
        Finally
            Directory.Delete(reportDir, True)
        End Try
    End Sub

End Class
