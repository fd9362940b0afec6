' Drives the program's file, help and company-details jobs end to end through its real main
' window. xUnit builds a fresh instance for each test: the constructor places the program's files
' and starts MDIParent1, and Dispose closes the windows and undoes every file change. Tests click
' menu items and hand RunAnswering one step per modal dialog they expect, in the order the dialogs
' appear; OpenedPlan and WritingIn first bring a plan to an editable section. Results are checked
' in the plan databases, in the encrypted recent-files list read through RecentFiles, and in the
' database behind the copied Global.ini.
Imports System.Windows.Forms
Imports PiracyDotNET
Imports QAProduct
Imports SubSystems.TE

''' <summary>
''' The plan-file, help and company-details jobs, run from the main window's menus as a user runs
''' them: MDIParent1 is shown the way the splash screen shows it (Module1's globals as Main sets them
''' for QA, the product information read from NPSettings_QA.ini), on a temp copy of Global.ini. Its
''' own startup timer is stopped, so the tests pick the menu items themselves; the New/Open, file and
''' message dialogs are answered by a DialogDriver. The program finds its files in
''' Application.StartupPath, which in the test process is the test host's folder: the files the jobs
''' read there are copied in from the build for the test and removed (or put back) afterwards.
''' </summary>
<Collection("UI")>
Public Class PlanFileJobTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID-named temp folder per instance, so plans and the Global.ini copy of one test never
    ''' meet another's; Dispose deletes it whole.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), "QA-planfiles-" & Guid.NewGuid().ToString())
    ''' <summary>
    ''' Original bytes of each program file that already existed in the startup folder before it was
    ''' overwritten; Dispose writes them back.
    ''' </summary>
    Private ReadOnly m_Kept As New Dictionary(Of String, Byte())
    ''' <summary>
    ''' Folders and files that did not exist before the test and must be deleted afterwards, in the
    ''' order they were created.
    ''' </summary>
    Private ReadOnly m_Placed As New List(Of String)
    Private ReadOnly m_Parent As MDIParent1

    ''' <summary>
    ''' xUnit does not call Dispose when a constructor throws, so a failure here undoes the partial
    ''' setup itself before rethrowing. m_Parent stays Nothing in that case, which Dispose checks
    ''' for.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        Try
            PlaceProgramFiles()
            m_Parent = StartMainWindow()
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Folders come first and are added to m_Placed before the files inside them, so Dispose's
    ''' reverse walk deletes files before their folders.
    ''' </summary>
    Private Sub PlaceProgramFiles()
        For Each name As String In {"Icons", "IMD Template", "TraRes", Path.Combine("TraRes", "Module1"), Path.Combine("TraRes", "Module2"), Path.Combine("TraRes", "Module3")}
            If Not Directory.Exists(Path.Combine(Application.StartupPath, name)) Then
                Directory.CreateDirectory(Path.Combine(Application.StartupPath, name))
                m_Placed.Add(Path.Combine(Application.StartupPath, name))
            End If
        Next
        ' Each file is copied over with overwrite allowed; a file that was there is remembered by
        ' content, a new one by path.
        For Each name As String In {"Settings_QA.ini", "NPSettings_QA.ini", "Help_QA.pdf", "Quickstart_QA.pdf", "ModifLog.rtf", Path.Combine("Icons", "14.ico"), Path.Combine("IMD Template", "Sample Plan.qaf")}
            Dim placed As String = Path.Combine(Application.StartupPath, name)
            If File.Exists(placed) Then
                m_Kept(placed) = File.ReadAllBytes(placed)
            Else
                m_Placed.Add(placed)
            End If
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), placed, True)
        Next
    End Sub

    Private Function StartMainWindow() As MDIParent1
        ' These globals are shared by all tests, so they are set here every time; this also undoes
        ' the demo flag that the About test turns on.
        gbProdType = ProductType.QA
        IsNewPiracy = True
        IsDemoVersion = False
        PSettingsINIFileName = "NPSettings_QA.ini"
        SettingsINIFileName = "Settings_QA.ini"
        ProdFileExt = ".qaf"
        ProdHelpFile = "Help_QA.pdf"
        ProdQGuide = "Quickstart_QA.pdf"
        ProdMainIconFName = "14.ico"
        ' The program works on this copy, so company details and guide settings written by a test
        ' stay out of the build's Global.ini.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Global.ini"), Path.Combine(m_Folder, "Global.ini"))
        GlobalINIInst = New clsGlobalINI(Path.Combine(m_Folder, "Global.ini"))
        GlobalINIInst.GetSetAppInfoInINI()

        Dim parent As New MDIParent1(PSettingsINIFileName)
        ' A throwaway Label is passed only because the call wants one; a false result fails the
        ' test before any window is shown.
        Assert.True(parent.ActivationInst.InitializeProductInfo(New Label))
        parent.Show()
        ' Stopped only after Show, so the window is already up when the test takes over from its
        ' timer.
        parent.Timer1.Enabled = False
        Return parent
    End Function

    ''' <summary>
    ''' Children are disposed before the parent; restoring kept files and deleting placed ones
    ''' follow once the windows are gone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Parent IsNot Nothing Then
            For Each child As Form In m_Parent.MdiChildren
                child.Dispose()
            Next
            m_Parent.Dispose()
        End If
        For Each kept In m_Kept
            File.WriteAllBytes(kept.Key, kept.Value)
        Next
        For Each placed As String In Enumerable.Reverse(m_Placed)
            ' An entry that is not a file is taken to be a folder and removed with its contents.
            If File.Exists(placed) Then File.Delete(placed) Else Directory.Delete(placed, True)
        Next
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>
    ''' Runs the call and pumps messages while each modal dialog it opens gets the next step, in
    ''' order, as DialogDriver gives them; the main window and its MDI children, which Mono can report
    ''' as modal while a dialog is shown over them, are never taken for a dialog.
    ''' </summary>
    Private Sub RunAnswering(start As Action, ParamArray steps() As Action(Of Form))
        ' Steps are used strictly first in, first out; the first modal dialog found gets the first
        ' step, and so on.
        Dim waiting As New Queue(Of Action(Of Form))(steps)
        ' A dialog that is still open after its step, for example while a deferred click is
        ' pending, would otherwise be handed the next step too.
        Dim answered As New HashSet(Of Form)
        Dim errors As New List(Of Exception)
        ' A Forms timer ticks on the UI thread, so it also fires inside the modal loop that start
        ' blocks in while a dialog is open.
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(
                                         Function(f) f IsNot m_Parent AndAlso Not f.IsMdiChild AndAlso f.Visible AndAlso f.Modal AndAlso Not answered.Contains(f))
                                     ' With no dialog showing, or no steps left, the tick does
                                     ' nothing and waits for the next one.
                                     If dialog Is Nothing OrElse waiting.Count = 0 Then Return
                                     answered.Add(dialog)
                                     Try
                                         ' The step is dequeued before it runs, so a step that
                                         ' throws still counts as used.
                                         waiting.Dequeue()(dialog)
                                     Catch ex As Exception
                                         errors.Add(ex)
                                         ' Disposing the dialog ends its modal loop, so start
                                         ' returns instead of hanging and the error is reported
                                         ' after the wait.
                                         dialog.Dispose()
                                     End Try
                                 End Sub
            tmr.Start()
            ' start usually blocks until the last dialog it opens is closed; dialogs opened later,
            ' from deferred clicks, are served by the loop below.
            start()
            Dim deadline As Date = Now.AddSeconds(60)
            ' Pumps until every step has been handed out, or 60 seconds have passed.
            Do While waiting.Count > 0 AndAlso Now < deadline
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Using
        Assert.Empty(errors)
        ' A step still queued means a dialog the test expected never appeared.
        Assert.Empty(waiting)
    End Sub

    Private Function Child(Of T As Form)() As T
        ' Disposed children can stay in MdiChildren for a while, so they are skipped; Single fails
        ' when there is no live child of that type or more than one.
        Return m_Parent.MdiChildren.OfType(Of T)().Single(Function(f) Not f.IsDisposed)
    End Function

    ''' <summary>The [Recent Files] list of the program's Settings_QA.ini; given files, it is written first.</summary>
    Private Shared Function RecentFiles(ParamArray written() As String) As List(Of String)
        ' The settings file is stored encrypted, so it is decrypted to a temp copy, read or edited
        ' there, and encrypted back only after a write.
        Dim settings As String = Path.Combine(Application.StartupPath, "Settings_QA.ini")
        Dim plain As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".ini")
        Assert.True(clsCommonMod.DecryptFile(settings, plain))
        Dim files As New List(Of String)
        Dim ini As New INIAccess
        For i As Integer = 1 To 5
            ' With files given, all five slots are rewritten, and the ones beyond the list are
            ' blanked: RecentFiles(second, first) stores File 1 = second, File 2 = first, Files 3
            ' to 5 empty, and returns {second, first}.
            If written.Length > 0 Then ini.INIWrite(plain, "Recent Files", "File " & i, If(i <= written.Length, written(i - 1), ""))
            Dim recent As String = ini.INIRead(plain, "Recent Files", "File " & i, "")
            ' Empty slots are left out, so the list has no gaps and holds at most five entries.
            If recent <> "" Then files.Add(recent)
        Next
        If written.Length > 0 Then Assert.True(clsCommonMod.EncryptFile(plain, settings))
        File.Delete(plain)
        Return files
    End Function

    ''' <summary>A copy of the shipped template, as a plan saved earlier.</summary>
    Private Function PlanCopy(fileName As String) As String
        Dim plan As String = Path.Combine(m_Folder, fileName)
        ' File.Copy without overwrite throws if the name is used twice in one test, so each call
        ' within a test needs its own name.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), plan)
        Return plan
    End Function

    <Fact>
    Public Sub NewCopiesTheTemplateOpensItAndPutsItFirstInTheRecentFiles()
        Dim plan As String = Path.Combine(m_Folder, "My Plan.qaf")
        ' The steps answer, in order, the New/Open dialog, the file dialog naming the new plan,
        ' and a message box that follows.
        RunAnswering(AddressOf m_Parent.NewToolStripMenuItem.PerformClick, DialogDriver.ClickLater("btnOK"), DialogDriver.ChooseFile(plan), Sub(box) box.Close())

        Assert.True(File.Exists(plan))
        Dim opened As clsIMDFile = Child(Of frmEasyInterface)().IMDFileInst
        Assert.Equal(plan, opened.IMDFilePath)
        ' The count of tree rows checks that the copy holds the whole template, not an empty plan.
        Assert.Equal(9, opened.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes").Rows.Count)
        Assert.Equal(plan, RecentFiles()(0))
    End Sub

    <Fact>
    Public Sub OpenFromTheRecentListOpensThePlanAndMovesItToTheTop()
        Dim first As String = PlanCopy("First.qaf")
        Dim second As String = PlanCopy("Second.qaf")
        RecentFiles(second, first)

        RunAnswering(AddressOf m_Parent.OpenToolStripMenuItem.PerformClick,
                     Sub(f)
                         Dim list As ListView = DialogDriver.Find(Of ListView)(f, "RecentListView")
                         ' The list shows the entry for other files first, then the recent plans
                         ' in stored order, so index 2 is First.qaf.
                         Assert.Equal({"Other Files...", "Second.qaf", "First.qaf"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                         list.Items(2).Selected = True
                         DialogDriver.ClickLater("btnOK")(f)
                     End Sub,
                     Sub(box) box.Close())

        Assert.Equal(first, Child(Of frmEasyInterface)().IMDFileInst.IMDFilePath)
        ' Opening First.qaf moves it ahead of Second.qaf, reversing the order written at the
        ' start.
        Assert.Equal({first, second}, RecentFiles())
    End Sub

    <Fact>
    Public Sub StartedWithAPlanFileOpensItThenNewShowsTheDialogAgain()
        Dim plan As String = PlanCopy("Alpha.qaf")
        ' FilePathArg stands in for a plan given on the command line; the Open-new-plan item then
        ' opens it without the New/Open dialog, leaving only a message box to close.
        m_Parent.FilePathArg = plan
        RunAnswering(AddressOf m_Parent.OpenNewPlanToolStripMenuItem.PerformClick, Sub(box) box.Close())

        Assert.Equal(plan, Child(Of frmEasyInterface)().IMDFileInst.IMDFilePath)
        Dim offered As String = Nothing
        RunAnswering(AddressOf m_Parent.NewToolStripMenuItem.PerformClick,
                     Sub(f)
                         ' The dialog's name is noted, so New is shown to bring up the New/Open
                         ' dialog again even though a start-up file was given.
                         offered = f.Name
                         DialogDriver.Click("btnClose")(f)
                     End Sub)
        Assert.Equal("frmNewOpen", offered)
    End Sub

    ''' <summary>File > Open, from the recent list, on a copy of the template that was opened before (its sample-text question answered).</summary>
    Private Function OpenedPlan(fileName As String) As String
        Dim plan As String = PlanCopy(fileName)
        Dim planDatabase As New clsDatabase(plan, "", "")
        ' Creating this table with -1 before opening stands in for an earlier answer, so opening
        ' asks no sample-text question and needs just one step.
        planDatabase.ExecuteNonQuery("CREATE TABLE [AllSampleText] ([sOption] INT)")
        planDatabase.ExecuteNonQuery("INSERT INTO AllSampleText VALUES (-1)")
        ' The plan becomes the only recent file, so it is item 1, right after the other-files
        ' entry.
        RecentFiles(plan)
        RunAnswering(AddressOf m_Parent.OpenToolStripMenuItem.PerformClick,
                     Sub(f)
                         DialogDriver.Find(Of ListView)(f, "RecentListView").Items(1).Selected = True
                         DialogDriver.ClickLater("btnOK")(f)
                     End Sub)
        Return plan
    End Function

    ''' <summary>Write the Plan on the opened plan, the named section selected and a line typed into its answer.</summary>
    Private Function WritingIn(section As String, text As String) As frmMain
        m_Parent.AssumptionToolStripButton.PerformClick()
        Dim main As frmMain = Child(Of frmMain)()
        ' Searches the whole tree, not only the top level; First throws if no node has that text.
        ' DoEvents lets the selection load the section into the editor before the text goes in.
        main.TreeControl1.SelectedNode = AllNodes(main.TreeControl1.Nodes).First(Function(n) n.Text = section)
        Application.DoEvents()
        ' Tests that pass "" only select the section; the text goes in through the editor itself,
        ' so it counts as an edit.
        main.MTern.InsertTerText(text, True)
        Return main
    End Function

    ''' <summary>
    ''' Depth-first, each node listed before its children.
    ''' </summary>
    Private Shared Function AllNodes(nodes As Crownwood.DotNetMagic.Controls.NodeCollection) As List(Of Crownwood.DotNetMagic.Controls.Node)
        Dim found As New List(Of Crownwood.DotNetMagic.Controls.Node)
        For Each n As Crownwood.DotNetMagic.Controls.Node In nodes
            found.Add(n)
            found.AddRange(AllNodes(n.Nodes))
        Next
        Return found
    End Function

    Private Shared Function Answer(plan As String, nodeID As Integer) As String
        ' Reads the stored answer of one tree node straight from the plan file; Rows(0) throws if
        ' the node has no answer row.
        Return New clsDatabase(plan, "", "").ExecuteReader("SELECT Answer FROM UserText WHERE NodeID = " & nodeID).Rows(0)(0).ToString()
    End Function

    <Fact>
    Public Sub SaveStoresTheTypedAnswerOfTheSectionAndLeavesNothingToAskAbout()
        Dim plan As String = OpenedPlan("Plan.qaf")
        Dim main As frmMain = WritingIn("Background", "Founded in 1990.")

        main.SaveToolStripMenuItem.PerformClick()

        ' The text typed into Background must land in node 3's answer and not spill into node 4's.
        Assert.Contains("Founded in 1990.", Answer(plan, 3))
        Assert.DoesNotContain("Founded in 1990.", Answer(plan, 4))
        ' Exit, New and Open ask to save while an editor counts as modified.
        Assert.False(main.MTern.TerIsModified())
    End Sub

    <Fact>
    Public Sub WorksheetPageSetupCountsAsAChangeAndIsSavedWithThePlan()
        Dim plan As String = OpenedPlan("Plan.qaf")
        Dim main As frmMain = WritingIn("Budget", "")

        RunAnswering(AddressOf main.PageSetupToolStripMenuItem.PerformClick,
                     Sub(f)
                         ' The worksheet's page setup is changed through its dialog, then saved
                         ' with the plan.
                         DialogDriver.Find(Of NumericUpDown)(f, "LeftMNumericUpDown").Value = 2D
                         DialogDriver.Click("LandscapeButtonWithStyle")(f)
                         DialogDriver.Click("btnOk")(f)
                     End Sub)
        main.SaveToolStripMenuItem.PerformClick()

        Dim xlsPath As String = Nothing
        ' The stored workbook is written out to a file whose path comes back in xlsPath, and is
        ' read from there.
        Assert.True(New clsDatabase(plan, "", "").ReadXLSFromAccessAsBLOB(xlsPath, Nothing))
        Dim setup As SpreadsheetGear.IPageSetup = SpreadsheetGear.Factory.GetWorkbook(xlsPath).Worksheets("Budget").PageSetup
        ' The dialog value of 2 is expected back as 144.0 in the saved sheet's left margin.
        Assert.Equal(144.0, setup.LeftMargin)
        Assert.Equal(SpreadsheetGear.PageOrientation.Landscape, setup.Orientation)
    End Sub

    <Fact>
    Public Sub SavedWorksheetIsStoredInThePlanAsTheWorkbookFileByteForByte()
        Dim plan As String = OpenedPlan("Plan.qaf")
        Dim main As frmMain = WritingIn("Budget", "")
        main.WorkbookView1.ActiveWorksheet.Cells("B2").Value = 1200
        ' A change made on the cells directly is not flagged by the form, so the flag is set by
        ' hand for Save to store the workbook.
        main.IsWorkbookModified = True

        main.SaveToolStripMenuItem.PerformClick()

        Dim xlsPath As String = Nothing
        Assert.True(New clsDatabase(plan, "", "").ReadXLSFromAccessAsBLOB(xlsPath, Nothing))
        ' The stored workbook must equal the working spreadsheet file byte for byte.
        Assert.Equal(File.ReadAllBytes(main.IMDFileInst.WorkSheetInst.SpreadsheetFilePath), File.ReadAllBytes(xlsPath))
    End Sub

    <Fact>
    Public Sub EachViewShowsTheMenusAndToolbarItMergesAndCloseAllLeavesTheEmptyShell()
        OpenedPlan("Plan.qaf")
        Dim main As frmMain = WritingIn("Background", "")
        ' While Write the Plan is active its Edit menu and toolbar buttons are merged into the
        ' main window.
        Assert.True(m_Parent.EditMenu.Available)
        Assert.Contains(main.GenRepToolStripButton, m_Parent.ToolStrip.Items.Cast(Of ToolStripItem)())

        m_Parent.EasyInterfaceToolStripButton.PerformClick()

        ' Switching to the Easy Interface shows the file items and removes the Edit menu and the
        ' Write the Plan button.
        Assert.True(m_Parent.NewToolStripMenuItem.Available And m_Parent.OpenToolStripMenuItem.Available And m_Parent.SaveAsToolStripMenuItem.Available)
        Assert.False(m_Parent.EditMenu.Available)
        Assert.DoesNotContain(main.GenRepToolStripButton, m_Parent.ToolStrip.Items.Cast(Of ToolStripItem)())

        m_Parent.AssumptionToolStripButton.PerformClick()
        Assert.True(m_Parent.EditMenu.Available)
        ' Activating the Easy Interface through the Window list must unmerge the menus just as its
        ' toolbar button does.
        m_Parent.WindowsMenu.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) i.Text.EndsWith("Easy Interface")).PerformClick()
        Assert.False(m_Parent.EditMenu.Available)
        m_Parent.CloseAllToolStripMenuItem.PerformClick()

        Assert.DoesNotContain(main.ToolStripLabel4, m_Parent.ToolStrip.Items.Cast(Of ToolStripItem)())
        ' With all children closed, the Window menu and the second toolbar are hidden and no
        ' merged item is left.
        Assert.False(m_Parent.WindowsMenu.Available)
        Assert.False(m_Parent.ToolStrip1.Visible)
    End Sub

    <Fact>
    Public Sub WriteThePlanChosenFromTheWindowListAfterTheEasyInterfaceButtonShowsItsMenus()
        OpenedPlan("Plan.qaf")
        WritingIn("Background", "")
        m_Parent.EasyInterfaceToolStripButton.PerformClick()

        ' Write the Plan is chosen from the Window list while the Easy Interface is active;
        ' DoEvents lets the activation merge its menus.
        m_Parent.WindowsMenu.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) i.Text.Contains("Write the Plan")).PerformClick()
        Application.DoEvents()

        Assert.True(m_Parent.EditMenu.Available)
    End Sub

    <Fact>
    Public Sub WriteThePlanRebuildsItsWholeTreeAfterTheEasyInterfaceIsClosed()
        OpenedPlan("Plan.qaf")
        Dim main As frmMain = WritingIn("Background", "")
        ' The number of nodes before the Easy Interface closes is the one expected once the tree
        ' is rebuilt.
        Dim shown As Integer = AllNodes(main.TreeControl1.Nodes).Count
        Child(Of frmEasyInterface)().Close()
        Dim errors As New List(Of String)

        Using guard As New Timer With {.Interval = 100}
            AddHandler guard.Tick, Sub()
                                       ' Any modal box whose caption starts with "Error" is noted
                                       ' and closed, so the count check below still runs; ToList
                                       ' takes a snapshot because closing changes OpenForms.
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Text.StartsWith("Error")).ToList()
                                           errors.Add(box.Text)
                                           box.Close()
                                       Next
                                   End Sub
            guard.Start()
            RunAnswering(AddressOf main.ShowHideTreeNodesToolStripMenuItem.PerformClick, DialogDriver.Click("btnOK"))
        End Using

        Assert.Empty(errors)
        Assert.Equal(shown, AllNodes(main.TreeControl1.Nodes).Count)
    End Sub

    <Fact>
    Public Sub SaveAsCopiesThePlanGoesOnInTheCopyAndKeepsTheEarlierRecentPlans()
        Dim plan As String = OpenedPlan("Plan.qaf")
        Dim copy As String = Path.Combine(m_Folder, "Copy.qaf")

        RunAnswering(AddressOf m_Parent.SaveAsToolStripMenuItem.PerformClick, DialogDriver.ChooseFile(copy))

        Assert.True(File.Exists(copy))
        Assert.True(File.Exists(plan))
        Assert.Equal(copy, Child(Of frmEasyInterface)().IMDFileInst.IMDFilePath)
        Assert.Equal({copy, plan}, RecentFiles())
    End Sub

    ''' <summary>
    ''' Set only when a step from NotedWithEachBoxAfterIt runs; the test disposes it after
    ''' RunAnswering returns.
    ''' </summary>
    Private m_After As DialogDriver

    ''' <summary>A step that notes the box's caption and closes it, then notes and closes any box after it.</summary>
    Private Function NotedWithEachBoxAfterIt(shown As List(Of String)) As Action(Of Form)
        Dim note As Action(Of Form) = Sub(box)
                                          ' The main window is skipped, as it can be reported as
                                          ' modal while a box is over it.
                                          If box Is m_Parent Then Return
                                          shown.Add(box.Text)
                                          box.Close()
                                      End Sub
        Return Sub(f)
                   note(f)
                   ' Up to 20 more boxes after the first are noted and closed the same way.
                   m_After = New DialogDriver(Enumerable.Repeat(note, 20).ToArray())
               End Sub
    End Function

    <Fact>
    Public Sub SaveAsOntoAFileInUseSaysSoAndGoesOnInThePlan()
        Dim plan As String = OpenedPlan("Plan.qaf")
        Dim target As String = Path.Combine(m_Folder, "In Use.qaf")
        Dim shown As New List(Of String)

        ' FileShare.None keeps the target locked for the whole save, so writing the copy there
        ' fails.
        Using inUse As New FileStream(target, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
            ' The file is chosen once the step has returned, as the file dialog asks about the file that is there.
            RunAnswering(AddressOf m_Parent.SaveAsToolStripMenuItem.PerformClick,
                         Sub(f) f.BeginInvoke(New MethodInvoker(Sub() DialogDriver.ChooseFile(target)(f))),
                         ButtonCalled("OK"),
                         NotedWithEachBoxAfterIt(shown))
        End Using
        m_After.Dispose()

        ' Exactly one box, the error from Save As, is expected; no other box may appear after it.
        Assert.Equal({"Error in SaveAsToolStripMenuItem_Click"}, shown)
        Assert.Equal(plan, Child(Of frmEasyInterface)().IMDFileInst.IMDFilePath)
        ' A failed Save As must neither switch plans nor add the target to the recent files.
        Assert.Equal({plan}, RecentFiles())
    End Sub

    <Fact>
    Public Sub CheckForUpdatesWithNoServerSaysThereAreNone()
        OpenedPlan("Plan.qaf")
        Dim caption As String = Nothing
        Dim buttons As String() = Nothing

        RunAnswering(AddressOf m_Parent.CheckForUpdatesToolStripMenuItem.PerformClick,
                     Sub(f)
                         caption = f.Text
                         ' Button captions are kept to tell which kind of message box came up.
                         buttons = DialogDriver.AllControls(f).OfType(Of Button)().Select(Function(b) b.Text).ToArray()
                         f.Close()
                     End Sub)

        ' "No updates available." has only OK; an update on offer would ask Yes or No.
        Assert.Equal("QA", caption)
        Assert.Equal({"OK"}, buttons)
        ' The update check must leave no updater config file in the program folder.
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "MAUS ClientUpdater.exe.config")))
    End Sub

    <Fact>
    Public Sub SaveAsTemplatePutsThePlanAmongTheTemplatesAndOpensIt()
        Dim template As String = Path.Combine(Application.StartupPath, "IMD Template", "Audit Plan.qaf")
        ' Listed before anything runs, so Dispose removes the new template even when an assertion
        ' fails.
        m_Placed.Add(template)
        OpenedPlan("Plan.qaf")
        Dim main As frmMain = WritingIn("Background", "Founded in 1990.")

        RunAnswering(AddressOf main.SaveAsTemplateAdminToolStripMenuItem.PerformClick,
                     ButtonCalled("Yes"),
                     Sub(f)
                         DialogDriver.Find(Of TextBox)(f, "TemplateNameTextBox").Text = "Audit Plan"
                         DialogDriver.Click("btnOK")(f)
                     End Sub)

        Assert.Contains("Founded in 1990.", Answer(template, 3))
        ' Backslashes in the stored path are turned into slashes, so it matches the path built by
        ' Path.Combine where "/" is the separator.
        Assert.Equal(template, Child(Of frmEasyInterface)().IMDFileInst.IMDFilePath.Replace("\"c, "/"c))
    End Sub

    <Fact>
    Public Sub SaveAsTemplateOntoATemplateInUseSaysSoAndGoesOnInThePlan()
        Dim template As String = Path.Combine(Application.StartupPath, "IMD Template", "Audit Plan.qaf")
        m_Placed.Add(template)
        Dim plan As String = OpenedPlan("Plan.qaf")
        ' Only the section view is opened and nothing is typed, so no save question comes before
        ' the template-name dialog.
        m_Parent.AssumptionToolStripButton.PerformClick()
        Dim main As frmMain = Child(Of frmMain)()
        Dim shown As New List(Of String)

        Using inUse As New FileStream(template, FileMode.Create, FileAccess.ReadWrite, FileShare.None)
            RunAnswering(AddressOf main.SaveAsTemplateAdminToolStripMenuItem.PerformClick,
                         Sub(f)
                             DialogDriver.Find(Of TextBox)(f, "TemplateNameTextBox").Text = "Audit Plan"
                             DialogDriver.Click("btnOK")(f)
                         End Sub,
                         NotedWithEachBoxAfterIt(shown))
        End Using
        m_After.Dispose()

        Assert.Equal({"Error in SaveAsTemplateAdminToolStripMenuItem_Click"}, shown)
        Assert.Equal(plan, Child(Of frmEasyInterface)().IMDFileInst.IMDFilePath)
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveTheEditedSectionThenClosesTheProgram()
        Dim plan As String = OpenedPlan("Plan.qaf")
        WritingIn("Responsibilities", "The quality manager.")
        Dim splash As New SplashScreen
        ' A splash screen is put in pForm for Exit to use, and is disposed by the test itself
        ' afterwards.
        m_Parent.pForm = splash

        RunAnswering(AddressOf m_Parent.ExitToolStripMenuItem.PerformClick, ButtonCalled("Yes"))

        ' Answering Yes must store the Responsibilities text (node 7) before the program closes.
        Assert.Contains("The quality manager.", Answer(plan, 7))
        Assert.False(m_Parent.Visible)
        splash.Dispose()
    End Sub

    Private Shared Function ButtonCalled(caption As String) As Action(Of Form)
        ' Ampersands that mark access keys are dropped before comparing; First throws if no button
        ' has that caption.
        Return Sub(f) DialogDriver.AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
    End Function

    <Fact>
    Public Sub CompanyDetailsAreShownAgainAndReplacedByTheNewOnes()
        ' Builds a step that puts the same name into all five boxes and confirms, so two runs can
        ' differ in one value.
        Dim fill = Function(name As String) As Action(Of Form)
                       Return Sub(f)
                                  For Each box In {"ClientCompNameTextBox", "ClientCompNameShortTextBox", "SalutationTextBox", "FirstNameTextBox", "LastNameTextBox"}
                                      DialogDriver.Find(Of TextBox)(f, box).Text = name
                                  Next
                                  DialogDriver.Click("btnOK")(f)
                              End Sub
                   End Function
        Dim shownAgain As String = Nothing

        RunAnswering(AddressOf m_Parent.CompanyDetailsToolStripMenuItem.PerformClick, fill("Abco"))
        RunAnswering(AddressOf m_Parent.CompanyDetailsToolStripMenuItem.PerformClick,
                     Sub(f)
                         ' Read before the second fill, to show the first details are loaded back
                         ' into the dialog.
                         shownAgain = DialogDriver.Find(Of TextBox)(f, "ClientCompNameTextBox").Text
                         fill("Bexo")(f)
                     End Sub)

        Assert.Equal("Abco", shownAgain)
        Dim stored As DataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
        ' One row after two saves shows the details are replaced, not added.
        Assert.Equal(1, stored.Rows.Count)
        Assert.Equal("Bexo", stored.Rows(0)("BusiEntityName").ToString())
    End Sub

    <Fact>
    Public Sub HelpHandsTheHelpPdfToTheDesktopWithoutFailing()
        ' The test passes as long as the click does not throw.
        m_Parent.HelpToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub UserGuideRemembersNotToShowAgainAndThenOffersNewOrOpen()
        m_Parent.UserGuideToolStripMenuItem.PerformClick()
        ' The guide is not modal, so it is looked up directly, without RunAnswering.
        Dim guide As frmUserGuide = Application.OpenForms.OfType(Of frmUserGuide)().Single()
        ' The temp page written for the guide is found by the PDF path it contains; Single fails
        ' unless exactly one such page exists.
        Dim page As String = Directory.GetFiles(Path.GetTempPath(), "*.htm").Single(Function(f) File.ReadAllText(f).Contains(Path.Combine(Application.StartupPath, "Quickstart_QA.pdf")))
        Assert.Equal("QA QuickStart Guide", guide.Text)
        guide.DontDispCheckBox.Checked = True
        Dim offered As String = Nothing

        RunAnswering(AddressOf guide.OKButton.PerformClick,
                     Sub(f)
                         offered = f.Name
                         DialogDriver.Click("btnClose")(f)
                     End Sub)

        Assert.Equal("frmNewOpen", offered)
        ' Closing the guide removes its temp page, and the checked box is stored as "Hide".
        Assert.False(File.Exists(page))
        Assert.Equal("Hide", GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM QuickStartGuide").Rows(0)("Display"))
    End Sub

    <Fact>
    Public Sub AboutNamesTheProductAndADemoGetsTheEvaluationNoticeForSaveAs()
        Dim about As String = Nothing
        Dim notice As String = Nothing

        RunAnswering(AddressOf m_Parent.AboutToolStripMenuItem.PerformClick,
                     Sub(f)
                         about = DialogDriver.Find(Of Label)(f, "ProductNameLabel").Text
                         f.Close()
                     End Sub)
        ' Turned on only after About has run, so the same window also shows the demo behaviour;
        ' StartMainWindow turns it off again for the next test.
        IsDemoVersion = True
        RunAnswering(AddressOf m_Parent.SaveAsToolStripMenuItem.PerformClick,
                     Sub(f)
                         ' In the demo, Save As shows this notice in place of the file dialog.
                         notice = DialogDriver.Find(Of RichTextBox)(f, "MsgRichTextBox").Text
                         f.Close()
                     End Sub)

        Assert.Equal("QA", about)
        Assert.Contains("not available in the evaluation version of QA", notice)
    End Sub

End Class
