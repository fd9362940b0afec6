' Every test starts from the state the constructor builds: a temp folder with copies of the sample
' plan and Global.ini, the module flags set as the program sets them, and the plan opened as
' clsIMDFile and shown in frmMain, with MDIParent1 put in by reflection. Tests click menu items
' and toolbar buttons, let DialogDriver steps fill in and close the dialog each click opens while
' RunUntilAnswered pumps messages, and then read the plan's TreeNodes, Profile and TreeNodesInst
' tables back through its own database. Node IDs in the asserts are the template's: top-level
' groups 2, 5 and 8, with nodes numbered 1 to 9.
Imports System.Reflection
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls
Imports QAProduct

''' <summary>
''' The authoring jobs (author mode, the question tree, groups, per-node flags, profiles) run from
''' the Write the Plan window as the program opens it on a temp copy of the shipped template, with
''' AuthorMode.txt's flag set; modal dialogs are answered by a DialogDriver while the test pumps
''' messages.
''' </summary>
<Collection("UI")>
Public Class AuthoringJobTests
    Implements IDisposable

    ''' <summary>
    ''' One folder per test instance; it holds the plan, Global.ini and, for the profile tests, the
    ''' subscription file, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly m_Parent As MDIParent1
    Private ReadOnly m_Main As frmMain
    Private ReadOnly m_Plan As clsIMDFile
    Private ReadOnly m_Easy As frmEasyInterface

    ''' <summary>
    ''' Opens Write the Plan as MDIParent1 does for its toolbar button after New on the template
    ''' (plan on its whole tree, no profile).
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        Dim copy As String = Path.Combine(m_Folder, "Plan.qaf")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), copy)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Global.ini"), Path.Combine(m_Folder, "Global.ini"))
        ' Points the shared Global.ini instance at the copy, so settings the forms write never
        ' reach the shipped file.
        Module1.GlobalINIInst = New clsGlobalINI(Path.Combine(m_Folder, "Global.ini"))
        ' Shows the ShowButtons toolbar button that EnterAuthorMode clicks; Dispose clears it
        ' because Module1 state outlives the test.
        Module1.gbShowButton = True
        Module1.IsNewPiracy = True
        ' The flag is True while MDIParent1 is built, False while frmEasyInterface and frmMain are
        ' built and shown, and True again from the end of the constructor, as the program has it
        ' at each point.
        m_Parent = New MDIParent1("NPSettings_QA.ini")
        ' The window is shown on its own (the MDI parent's Load needs the program's folder): its
        ' Load reads the edition the old way, and the handlers then get the parent as Load does.
        Module1.IsNewPiracy = False
        ' The plan as frmEasyInterface_Load opens it, with the tree's images.
        m_Easy = New frmEasyInterface
        ' The tree's image list is read from frmEasyInterface's private _imageList field, because
        ' the plan's constructor needs it to build tree nodes.
        m_Plan = New clsIMDFile(copy, CType(GetType(frmEasyInterface).GetField("_imageList", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m_Easy), ImageList))
        ' -1 means no profile, so the plan works on TreeNodes itself rather than a profile's
        ' TreeNodesInst copy.
        m_Plan.SelProfileID = -1
        ' Easy Interface, which opens the plan first, seeds the word for "Report" and the
        ' automatic sample text option (not asked yet).
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [AllSampleText] ([sOption] INT)")
        m_Plan.DatabaseInst.ExecuteNonQuery("INSERT INTO AllSampleText VALUES (-1)")
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [Terminology] (Term TEXT(50),Singular TEXT(50))")
        m_Plan.DatabaseInst.ExecuteNonQuery("INSERT INTO Terminology (Term, Singular) VALUES ('Report', 'Report')")
        ' The module-wide terminology table must be filled before frmMain is created, since the
        ' window is built with these terms.
        Module1.TerminologyDtTable = m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM Terminology")
        m_Main = New frmMain
        m_Main.IMDFileInst = m_Plan
        m_Main.Show()
        ' Set by reflection after Show, so the parent is in place before any handler a test
        ' triggers runs.
        GetType(frmMain).GetField("MDIParentForm", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_Main, m_Parent)
        Module1.IsNewPiracy = True
        ' Lets the window's Load and first paint finish before a test clicks anything.
        Pump()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Module1.gbShowButton = False
        Module1.IsNewPiracy = False
        ' The forms are disposed before the folder is deleted, because the plan and Global.ini
        ' they use are in it.
        m_Main.Dispose()
        m_Parent.Dispose()
        m_Easy.Dispose()
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>
    ''' Twenty rounds of DoEvents with 5 ms sleeps, about 100 ms, so queued window messages are
    ''' handled before a test goes on.
    ''' </summary>
    Private Shared Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    ''' <summary>Runs the call, then pumps messages until the driver has no step left.</summary>
    Private Shared Sub RunUntilAnswered(driver As DialogDriver, start As Action)
        ' For a modal dialog, start does not return until the dialog closes, so the driver's steps
        ' run inside that call's own message loop; the loop below covers dialogs that open later.
        start()
        Dim deadline As Date = Now.AddSeconds(30)
        ' Waits at most 30 seconds for the remaining steps, then fails on the asserts rather than
        ' hanging.
        Do While driver.StepsLeft > 0 AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' Errors are checked first, so an exception inside a step is reported instead of the step
        ' count it left behind.
        Assert.Empty(driver.Errors)
        Assert.Equal(0, driver.StepsLeft)
    End Sub

    Private Function TreeNode(text As String) As Node
        ' First throws InvalidOperationException when no node has the text, which fails the test
        ' at that point.
        Return AllNodes(m_Main.TreeControl1.Nodes).First(Function(n) n.Text = text)
    End Function

    Private Shared Function AllNodes(nodes As NodeCollection) As IEnumerable(Of Node)
        ' Walks the tree depth-first with each node before its children, so a group comes ahead of
        ' its questions, which come ahead of the next group.
        Return nodes.Cast(Of Node)().SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    Private Sub EnterAuthorMode()
        m_Main.ShowButtonsToolStripButton.PerformClick()
        m_Main.AuthorModeToolStripButton.PerformClick()
    End Sub

    Private Shared Function Grid(f As Form) As DataGridView
        Return DialogDriver.Find(Of DataGridView)(f, "DataGridView1")
    End Function

    Private Shared Function RowOf(grid As DataGridView, nodeName As String) As DataGridViewRow
        ' Column 1 of these admin grids holds the node name and column 2 the tick box the tests
        ' set.
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = nodeName)
    End Function

    Private Function TreeNodeRow(nodeID As Integer) As DataRow
        ' Rows(0) throws when no TreeNodes row has the ID, so a missing node fails the test here.
        Return m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE NodeID = " & nodeID).Rows(0)
    End Function

    ''' <summary>Notes the text of the message boxes shown while it runs and closes them.</summary>
    Private Shared Function MessageBoxes(shown As List(Of String)) As DialogDriver
        ' Twenty steps let up to twenty boxes be noted and closed; a form without a msgbox_text
        ' field is left open for the other driver.
        Return New DialogDriver(Enumerable.Repeat(Of Action(Of Form))(
            Sub(f)
                Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If message Is Nothing Then Exit Sub
                shown.Add(CStr(message.GetValue(f)))
                f.Close()
            End Sub, 20).ToArray())
    End Function

    ''' <summary>Selects the group in Tree View's group grid as a click on its name does.</summary>
    Private Shared Sub SelectGroup(f As Form, name As String)
        Dim groups As DataGridView = DialogDriver.Find(Of DataGridView)(f, "DatGrdViewGroups")
        ' Making a cell of column 0, which holds the group name, the current cell selects the row
        ' as a click does and fires the grid's selection handlers.
        groups.CurrentCell = groups.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = name).Cells(0)
    End Sub

    ''' <summary>
    ''' The subscription file Easy Interface opens beside the program (here a temp copy of it), and
    ''' the resource table it adds to the plan, as the Profile Manager needs them.
    ''' </summary>
    Private Sub OpenSubscriptionFile()
        Dim subsCopy As String = Path.Combine(m_Folder, "sub.dat")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sub.dat"), subsCopy)
        ' The SubsDbFile is created without running its constructor, and only its private
        ' _databaseInst is set, pointing at the temp copy of sub.dat.
        Dim subs As SubsDbFile = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(SubsDbFile)), SubsDbFile)
        Dim subsDatabase As New clsDatabase(subsCopy, "", "")
        GetType(SubsDbFile).GetField("_databaseInst", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(subs, subsDatabase)
        m_Main.SubsDbFileInst = subs
        ' The Profile Manager reads this resource table from the plan, so it must exist before the
        ' dialog opens.
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE ResourceFiles (ResourceFilesID AUTOINCREMENT PRIMARY KEY, ResTitle TEXT(100), ResFilePath MEMO, UniqueID TEXT(50), SaleItemID TEXT(50), Description MEMO)")
        ' Subscription's shared database fields are set by hand to the same two databases the main
        ' window uses.
        Subscription.imdDatabase = m_Plan.DatabaseInst
        Subscription.subsDatabase = subsDatabase
    End Sub

    <Fact>
    Public Sub AuthorModeShowsTheAuthorMenusAndLetsTheTreeBeEdited()
        Dim tree As TreeControl = m_Main.TreeControl1
        Assert.True(m_Main.ShowButtonsToolStripButton.Available)
        Assert.False(m_Main.CustomizeToolStripMenuItem.Available)

        EnterAuthorMode()

        ' AutoEdit on means node names can be edited in place; the tab title shows the author's
        ' Sample Answer page.
        Assert.True(tree.AutoEdit)
        Assert.True(m_Main.CustomizeToolStripMenuItem.Available)
        Assert.True(m_Main.InsertAllToolStripMenuItem.Available)
        Assert.Equal("Sample Answer", m_Main.TabControlA.TabPages(0).Title)

        ' A second click on the same button leaves author mode and hides the author menus again.
        m_Main.AuthorModeToolStripButton.PerformClick()
        Assert.False(tree.AutoEdit)
        Assert.False(m_Main.CustomizeToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub NewQuestionInAGroupIsAddedLastAndUpMovesItAboveItsSibling()
        EnterAuthorMode()
        m_Main.TreeControl1.SelectedNode = TreeNode("Company Overview")
        m_Main.NewQuestionToolStripMenuItem.PerformClick()

        Dim group As Node = TreeNode("Company Overview")
        Dim added As Node = group.Nodes(group.Nodes.Count - 1)
        Dim addedID As Integer = CType(added.Tag, clsTreeView.TNodeInfo).NodeID
        ' The group had two questions, so the new one is the third and last; its TreeNodes row has
        ' the name shown and PNodeID 2, the group's ID.
        Assert.Equal(3, group.Nodes.Count)
        Assert.Equal(added.Text, TreeNodeRow(addedID)("NodeName"))
        Assert.Equal(Of Object)(2, TreeNodeRow(addedID)("PNodeID"))

        m_Main.TreeControl1.SelectedNode = added
        m_Main.UpToolStripMenuItem.PerformClick()

        Assert.Equal({"Background", added.Text, "Products and Services"}, group.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
        ' After Up the new question takes order 2 and Products and Services (node 4) moves down to
        ' 3, so the stored order matches the tree.
        Assert.Equal(Of Object)(2, TreeNodeRow(addedID)("NodeOrder"))
        Assert.Equal(Of Object)(3, TreeNodeRow(4)("NodeOrder"))
    End Sub

    <Fact>
    Public Sub UpGivesAQuestionHiddenFromTheTreeAnOrderAfterTheShownOnes()
        EnterAuthorMode()
        m_Main.TreeControl1.SelectedNode = TreeNode("Company Overview")
        m_Main.NewQuestionToolStripMenuItem.PerformClick()
        ' Background is hidden, so the group shows Products and Services and the new question.
        m_Plan.DatabaseInst.ExecuteNonQuery("UPDATE TreeNodes SET Hidden = 1 WHERE NodeID = 3")
        m_Main.RefreshTreeView()
        Dim group As Node = TreeNode("Company Overview")
        Dim added As Node = group.Nodes(group.Nodes.Count - 1)
        Dim addedID As Integer = CType(added.Tag, clsTreeView.TNodeInfo).NodeID

        m_Main.TreeControl1.SelectedNode = added
        m_Main.UpToolStripMenuItem.PerformClick()

        ' After Up, the new question gets 1, Products and Services (4) gets 2 and the hidden
        ' Background (3) gets 3, after every shown question.
        Assert.Equal({1, 2, 3}, {addedID, 4, 3}.Select(Function(id) CInt(TreeNodeRow(id)("NodeOrder"))))
    End Sub

    <Fact>
    Public Sub SampleTextAllowedForATickedQuestionOnly()
        EnterAuthorMode()
        Using driver As New DialogDriver(Sub(f)
                                             RowOf(Grid(f), "Responsibilities").Cells(2).Value = True
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub)
            RunUntilAnswered(driver, AddressOf m_Main.AllowSamplTxInTreeNodesAdminToolStripMenuItem.PerformClick)
        End Using
        ' Only the ticked question (node 7) is stored as 1; the unticked node 6 keeps DBNull, not
        ' 0.
        Assert.Equal(Of Object)(1, TreeNodeRow(7)("AllowSampTx"))
        Assert.Equal(DBNull.Value, TreeNodeRow(6)("AllowSampTx"))
    End Sub

    <Fact>
    Public Sub WorksheetLeftOutOfTheExportIsMarkedHidden()
        EnterAuthorMode()
        Dim listed As New List(Of String)
        Using driver As New DialogDriver(Sub(f)
                                             listed.AddRange(Grid(f).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
                                             RowOf(Grid(f), "Budget").Cells(2).Value = True
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub)
            RunUntilAnswered(driver, AddressOf m_Main.ShowHideWorksheetInExportAdminToolStripMenuItem.PerformClick)
        End Using
        ' Background is left out of the worksheet list, and ticking Budget stores HideWS = 1 on
        ' node 9.
        Assert.DoesNotContain("Background", listed)
        Assert.Equal(1, CInt(TreeNodeRow(9)("HideWS")))
    End Sub

    <Fact>
    Public Sub NewGroupFromTreeViewAdministrationIsStoredAfterTheLastGroup()
        AddGroupInTreeViewAdministration()
        ' The template's nodes are 1 to 9, so the added group gets ID 10; PNodeID 0 makes it
        ' top-level, and NodeOrder 5 follows the last group's order 4.
        Dim group As DataRow = m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE NodeID = 10").Rows(0)
        Assert.Equal("NoName", group("NodeName"))
        Assert.Equal("Group", group("NodeType"))
        Assert.Equal(Of Object)(0, group("PNodeID"))
        Assert.Equal(Of Object)(5, group("NodeOrder"))
    End Sub

    ' In author mode, Tree View Administration's Add, then OK.
    Private Sub AddGroupInTreeViewAdministration()
        EnterAuthorMode()
        Using driver As New DialogDriver(Sub(f)
                                             DialogDriver.Click("btnAdd")(f)
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub)
            RunUntilAnswered(driver, AddressOf m_Main.TreeViewAdminToolStripMenuItem.PerformClick)
        End Using
    End Sub

    <Fact>
    Public Sub NewGroupFromTreeViewAdministrationReachesTheProfileWhenOKComesAtOnce()
        ' The plan on its one profile, whose copy of the tree the Profile Manager made.
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [Profile] (ProfileID INTEGER NOT NULL PRIMARY KEY, ProfileName TEXT(50), ProfileOrder INTEGER, DefaultProfile BIT)")
        m_Plan.DatabaseInst.ExecuteNonQuery("INSERT INTO Profile VALUES (1, 'Auditors', 1, 1)")
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [TreeNodesInst] (NodeID INTEGER NOT NULL, NodeOrder INTEGER, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (NodeID, ProfileID))")
        m_Plan.DatabaseInst.ExecuteNonQuery("INSERT INTO TreeNodesInst SELECT NodeID, NodeOrder, Hidden, 1 FROM TreeNodes")
        m_Plan.SelProfileID = 1
        AddGroupInTreeViewAdministration()
        ' The new group must also get a row in the selected profile's copy when OK is clicked
        ' straight after Add.
        Assert.Equal(1, m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodesInst WHERE NodeID = 10 AND ProfileID = 1").Rows.Count)
    End Sub

    <Fact>
    Public Sub GroupUpAndDnInTreeViewMoveTheGroupsAndStoreTheirOrder()
        EnterAuthorMode()
        Using driver As New DialogDriver(Sub(f)
                                             SelectGroup(f, "Financials")
                                             DialogDriver.Click("btnGrpUp")(f)
                                             SelectGroup(f, "Company Overview")
                                             DialogDriver.Click("btnGrpDown")(f)
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub)
            RunUntilAnswered(driver, AddressOf m_Main.TreeViewAdminToolStripMenuItem.PerformClick)
        End Using
        ' Orders 2, 3 and 4 start as groups 2, 5, 8; Financials (8) up gives 2, 8, 5, then Company
        ' Overview (2) down gives 8, 2, 5.
        Assert.Equal({8, 2, 5}, {2, 3, 4}.Select(Function(order) CInt(m_Plan.DatabaseInst.ExecuteReader("SELECT NodeID FROM TreeNodes WHERE PNodeID = 0 AND NodeOrder = " & order).Rows(0)(0))))
    End Sub

    <Fact>
    Public Sub GroupMovedUpInTreeViewIsTheOnlySelectedGroupAndItsSectionsAreShown()
        EnterAuthorMode()
        Dim selected As New List(Of String)
        Dim shown As New List(Of String)
        Using driver As New DialogDriver(Sub(f)
                                             SelectGroup(f, "Financials")
                                             DialogDriver.Click("btnGrpUp")(f)
                                             Dim groups As DataGridView = DialogDriver.Find(Of DataGridView)(f, "DatGrdViewGroups")
                                             ' Both the selected cells and the current cell are
                                             ' recorded, so the assert checks that Financials
                                             ' alone stays selected after the move.
                                             selected.AddRange(groups.SelectedCells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
                                             selected.Add(CStr(groups.CurrentCell.Value))
                                             shown.AddRange(DialogDriver.Find(Of ListView)(f, "SngleGrpListView").Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                                             DialogDriver.Click("btnOK")(f)
                                         End Sub)
            RunUntilAnswered(driver, AddressOf m_Main.TreeViewAdminToolStripMenuItem.PerformClick)
        End Using
        Assert.Equal({"Financials", "Financials"}, selected)
        ' The section list shows Financials' one section, Budget.
        Assert.Equal({"Budget"}, shown)
    End Sub

    <Fact>
    Public Sub SectionMovedIntoAGroupInTreeViewIsNotReadOnly()
        ' A question template the author keeps in the RTF Template folder beside the program.
        Dim templates As String = Path.Combine(Application.StartupPath, "RTF Template")
        ' The test creates the template folder only when it is missing, and Finally removes only
        ' what it added, so an existing folder beside the program is kept.
        Dim placedFolder As Boolean = Not Directory.Exists(templates)
        Directory.CreateDirectory(templates)
        File.WriteAllText(Path.Combine(templates, "Review.rtf"), "{\rtf1 How are the policies reviewed?\par}")
        Dim shown As New List(Of String)
        Try
            EnterAuthorMode()
            Using guard As DialogDriver = MessageBoxes(shown),
                  driver As New DialogDriver(Sub(f)
                                                 SelectGroup(f, "Quality Policy")
                                                 ' Tab 1 lists the RTF templates; the left arrow
                                                 ' moves the selected one into Quality Policy.
                                                 DialogDriver.Find(Of Crownwood.DotNetMagic.Controls.TabControl)(f, "TabControl2").SelectedIndex = 1
                                                 DialogDriver.Find(Of ListBox)(f, "RTFListBox").SelectedItem = "Review"
                                                 DialogDriver.Click("btnLeftArrow")(f)
                                                 Dim readOnlyBox As CheckBox = DialogDriver.Find(Of CheckBox)(f, "ReadOnlyTxCheckBox")
                                                 Assert.True(readOnlyBox.Enabled)
                                                 Assert.False(readOnlyBox.Checked)
                                                 DialogDriver.Click("btnOK")(f)
                                             End Sub)
                RunUntilAnswered(driver, AddressOf m_Main.TreeViewAdminToolStripMenuItem.PerformClick)
            End Using
        Finally
            File.Delete(Path.Combine(templates, "Review.rtf"))
            If placedFolder Then Directory.Delete(templates)
        End Try
        ' No message box may appear, and the new Review node must sit under Quality Policy (node
        ' 5) with ReadOnlyTx stored as False.
        Assert.Empty(shown)
        Dim added As DataRow = m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE NodeName = 'Review'").Rows(0)
        Assert.Equal(Of Object)(5, added("PNodeID"))
        Assert.Equal(Of Object)(False, added("ReadOnlyTx"))
    End Sub

    <Fact>
    Public Sub OpenWriteThePlanShowsTheTreeViewChangesAfterOK()
        ' Write the Plan as the shell holds it: its MDI child, with its toolbar button checked.
        m_Main.MdiParent = m_Parent
        ' The shell's private fields are set by reflection, and its button is checked, so after OK
        ' the shell sees Write the Plan open and refreshes its tree.
        GetType(MDIParent1).GetField("_AssumptionForm", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_Parent, m_Main)
        GetType(MDIParent1).GetField("m_SelProfileID", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_Parent, -1)
        m_Parent.AssumptionToolStripButton.CheckState = CheckState.Checked
        AddGroupInTreeViewAdministration()
        ' NoName, the group Tree View Administration added, shows last among the top-level nodes.
        Assert.Equal({"Company Overview", "Quality Policy", "Financials", "NoName"}, m_Main.TreeControl1.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub NewProfileGetsItsOwnCopyOfTheTree()
        OpenSubscriptionFile()
        EnterAuthorMode()
        Using driver As New DialogDriver(Sub(f)
                                             DialogDriver.Find(Of TextBox)(f, "NewProfTextBox").Text = "Auditors"
                                             ' The Profile page, which activating the dialog selects.
                                             DialogDriver.Find(Of ToolStrip)(f, "ToolStrip1").Items("ProfileToolStripButton").PerformClick()
                                             DialogDriver.Click("AddNewProfButton")(f)
                                             DialogDriver.Click("CloseButton")(f)
                                         End Sub),
              dlg As New frmProfileManager
            ' pForm is set before ShowDialog, which blocks inside RunUntilAnswered while the
            ' driver fills in the dialog.
            dlg.pForm = m_Main
            RunUntilAnswered(driver, Sub() dlg.ShowDialog())
        End Using
        Dim profile As DataRow = m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM Profile").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("Auditors", profile("ProfileName"))
        Dim tree As DataTable = m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodesInst WHERE ProfileID = " & CInt(profile("ProfileID")) & " ORDER BY NodeID")
        ' The single new profile gets a TreeNodesInst row for every node of the template, IDs 1 to
        ' 9.
        Assert.Equal(Enumerable.Range(1, 9), tree.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("NodeID"))))
    End Sub

    <Fact>
    Public Sub DescriptionOfAPlansFirstProfileIsShownAndStored()
        OpenSubscriptionFile()
        ' The Details page reaches the shell through Write the Plan's MDI parent.
        m_Main.MdiParent = m_Parent
        EnterAuthorMode()
        Dim shown As New List(Of String)
        Using guard As DialogDriver = MessageBoxes(shown),
              driver As New DialogDriver(Sub(f)
                                             DialogDriver.Find(Of TextBox)(f, "NewProfTextBox").Text = "Auditors"
                                             DialogDriver.Find(Of ToolStrip)(f, "ToolStrip1").Items("ProfileToolStripButton").PerformClick()
                                             DialogDriver.Click("AddNewProfButton")(f)
                                             DialogDriver.Find(Of ToolStrip)(f, "ToolStrip1").Items("DetailsToolStripButton").PerformClick()
                                             DialogDriver.Find(Of ComboBox)(f, "ProfileComboBox").SelectedItem = "Auditors"
                                             DialogDriver.Find(Of RichTextBox)(f, "RichTextBox1").Text = "The internal audit team"
                                             DialogDriver.Click("saveDescButton")(f)
                                             DialogDriver.Click("CloseButton")(f)
                                         End Sub),
              dlg As New frmProfileManager
            dlg.pForm = m_Main
            RunUntilAnswered(driver, Sub() dlg.ShowDialog())
        End Using
        ' Saving shows exactly one box, "Saved!", and the description is stored on the profile's
        ' row.
        Assert.Equal({"Saved!"}, shown)
        Assert.Equal("The internal audit team", m_Plan.DatabaseInst.ExecuteReader("SELECT Description FROM Profile").Rows(0)(0))
    End Sub

End Class
