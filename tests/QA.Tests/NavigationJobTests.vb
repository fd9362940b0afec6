' Drives the QA shell as a user would after New/Open. The constructor copies the program's support
' files beside the test host, copies the template into a temp plan, sets Module1's QA globals,
' shows the shell with its timer stopped, and sets the private fields ShowNewOpenPlan would leave.
' Jobs start from the shell's view handler via ClickView, and Pump runs the message loop so their
' work finishes. A guard DialogDriver notes and closes unrequested boxes into m_Unexpected. Tests
' that script their own dialogs dispose the guard, run their own driver, then call StartGuard
' again.
Imports System.Reflection
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls
Imports QAProduct
Imports SubSystems.TE

''' <summary>
''' Moving around a plan and working in its worksheet: the Easy Interface, the plan writer
''' (frmMain) with its tree, navigation combo and back/forward buttons, cell entry and formatting,
''' the module viewer and the shell's view and window menus. Each job starts from the shell's own
''' view handler (Module1ToolStripButton_Click) on what New/Open leaves behind: a temp copy of the
''' shipped template with no profiles.
''' </summary>
<Collection("UI")>
Public Class NavigationJobTests
    Implements IDisposable

    ''' <summary>The files the program reads beside QA.exe, put beside the test host for the run.</summary>
    Private Shared ReadOnly ProgramFiles As String() = {"Icons", "NPSettings_QA.ini", "Settings_QA.ini", "sub.dat", "TraRes", "TrainingDocumentation.rtf"}
    ''' <summary>
    ''' Targets this class created; anything already beside the test host is neither recorded nor
    ''' removed.
    ''' </summary>
    Private ReadOnly m_Placed As New List(Of String)
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    ''' <summary>
    ''' The plan every job works on; SavedBudgetSheet reads it back from disk to see what was saved.
    ''' </summary>
    Private ReadOnly m_PlanPath As String = Path.Combine(m_Folder, "Plan.qaf")
    Private ReadOnly m_Shell As MDIParent1
    ''' <summary>Modal dialogs nobody asked for (error boxes), noted by caption and message, then closed.</summary>
    Private ReadOnly m_Unexpected As New List(Of String)
    ''' <summary>
    ''' Replaced each time a test runs its own driver, so it is not ReadOnly.
    ''' </summary>
    Private m_Guard As DialogDriver

    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        For Each name As String In ProgramFiles
            Dim source As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
            Dim target As String = Path.Combine(Application.StartupPath, name)
            ' Existing targets are kept as they are and left out of m_Placed, so Dispose never
            ' deletes them.
            If File.Exists(target) OrElse Directory.Exists(target) Then Continue For
            m_Placed.Add(target)
            If File.Exists(source) Then
                File.Copy(source, target)
            Else
                ' A folder is copied file by file, recreating subfolders. The relative part is
                ' what follows the source prefix, e.g. source/sub/a.txt becomes target/sub/a.txt.
                For Each f As String In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
                    Directory.CreateDirectory(Path.GetDirectoryName(target & f.Substring(source.Length)))
                    File.Copy(f, target & f.Substring(source.Length))
                Next
            End If
        Next
        ' Each test gets a fresh plan copy, because instances are created per test.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), m_PlanPath)

        ' What Main and the splash set up for QA before the shell shows. The shell's Timer1 (the
        ' licence check that goes on to the New/Open dialog) is stopped as soon as Load starts it.
        Module1.IsNewPiracy = True
        Module1.gbProdType = ProductType.QA
        Module1.SettingsINIFileName = "Settings_QA.ini"
        Module1.ProdFileExt = ".qaf"
        Module1.ProdMainIconFName = "14.ico"
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Global.ini"), Path.Combine(m_Folder, "Global.ini"))
        Module1.GlobalINIInst = New clsGlobalINI(Path.Combine(m_Folder, "Global.ini"))
        Module1.GlobalINIInst.GetSetAppInfoInINI()
        m_Shell = New MDIParent1("NPSettings_QA.ini")
        Assert.True(m_Shell.ActivationInst.InitializeProductInfo(New Label))
        m_Shell.Show()
        m_Shell.Timer1.Enabled = False
        ' What ShowNewOpenPlan leaves behind for a plan without profiles.
        ShellField("NewOpenForm").SetValue(m_Shell, New frmNewOpen With {.IMDFilePath = m_PlanPath})
        ShellField("m_SelProfileID").SetValue(m_Shell, -1)
        ' The guard starts last, so it also catches boxes raised by the first view a test opens.
        StartGuard()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A timer left running by the job may still open a box; it is answered while the guard runs.
        Pump()
        m_Guard.Dispose()
        ' Closing the shell ends the program (MDIParent1_FormClosed calls End), so it is only hidden.
        m_Shell.Hide()
        For Each placed As String In m_Placed
            ' Entries that are not files are folders and are removed with their contents.
            If File.Exists(placed) Then File.Delete(placed) Else Directory.Delete(placed, True)
        Next
        Directory.Delete(m_Folder, True)
    End Sub

    Private Sub StartGuard()
        ' Twenty identical steps, each noting a box's caption and message and closing it, so up to
        ' twenty unrequested boxes are handled during a test.
        m_Guard = New DialogDriver(Enumerable.Repeat(Of Action(Of Form))(
            Sub(f)
                Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                m_Unexpected.Add(f.Text & If(message Is Nothing, "", ": " & CStr(message.GetValue(f))))
                f.Close()
            End Sub, 20).ToArray())
    End Sub

    Private Shared Function ShellField(name As String) As FieldInfo
        Return GetType(MDIParent1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ''' <summary>A click on one of the shell's view buttons or menu items, as the view handler takes it.</summary>
    Private Sub ClickView(item As ToolStripItem)
        ' The handler is private, so it is invoked by reflection with the clicked item as sender,
        ' and the handler picks the view from that sender.
        GetType(MDIParent1).GetMethod("Module1ToolStripButton_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_Shell, {item, EventArgs.Empty})
        Pump()
    End Sub

    Private Shared Sub Pump()
        ' Twenty rounds of DoEvents with 5 ms sleeps, about 100 ms, give posted messages and short
        ' timers time to run.
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    ''' <summary>
    ''' Xlib and XTest entry points used to make a real pointer press and release under X, for the
    ''' module viewer click test.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (display As IntPtr) As Integer
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (display As IntPtr, screen As Integer, x As Integer, y As Integer, delay As UInteger) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (display As IntPtr, button As UInteger, isPress As Boolean, delay As UInteger) As Integer

    Private ReadOnly Property EasyInterface As frmEasyInterface
        Get
            ' The shell keeps its views in private backing fields; the Easy Interface is read from
            ' _EasyInterfaceForm.
            Return CType(ShellField("_EasyInterfaceForm").GetValue(m_Shell), frmEasyInterface)
        End Get
    End Property

    Private ReadOnly Property PlanWriter As frmMain
        Get
            ' The plan writer is the frmMain held in the shell's _AssumptionForm field.
            Return CType(ShellField("_AssumptionForm").GetValue(m_Shell), frmMain)
        End Get
    End Property

    ''' <summary>Easy Interface, then Write the Plan, as after opening a plan.</summary>
    Private Function OpenPlanWriter() As frmMain
        ClickView(m_Shell.EasyInterfaceToolStripButton)
        ' Opening the Easy Interface raises the sample-text question, which the guard notes; the
        ' list is cleared so writer tests see only their own boxes.
        m_Unexpected.Clear()
        ClickView(m_Shell.AssumptionToolStripButton)
        Return PlanWriter
    End Function

    Private Shared Sub GoToSection(writer As frmMain, section As String)
        ' Combo items are indented, so they are compared trimmed. FindIndex gives -1 for a missing
        ' section, and setting SelectedIndex to -1 clears the selection.
        writer.navigationToolStripComboBox.SelectedIndex = writer.navigationToolStripComboBox.Items.Cast(Of String)().ToList().FindIndex(Function(item) item.Trim() = section)
        Pump()
    End Sub

    ''' <summary>A click into the editor, then the keys, which go to the control that has the focus.</summary>
    Private Shared Sub TypeInto(form As Form, editor As Tern, text As String)
        ' Tern hosts a single RichTextBox child, and the click is sent to it.
        Dim box As RichTextBox = editor.Controls.OfType(Of RichTextBox)().Single()
        ' WM_LBUTTONDOWN then WM_LBUTTONUP at (5,5), packed with y in the high word and x in the
        ' low word; the down message carries MK_LBUTTON (1). Together they make a click that moves
        ' focus into the editor.
        DialogDriver.SendMessageTo(box, &H201, (5 << 16) Or 5, 1)
        DialogDriver.SendMessageTo(box, &H202, (5 << 16) Or 5)
        Dim focused As Control = form
        ' Walks down from the form to the innermost control that contains the focus, since typed
        ' characters go there.
        While focused.Controls.Cast(Of Control)().Any(Function(c) c.ContainsFocus)
            focused = focused.Controls.Cast(Of Control)().First(Function(c) c.ContainsFocus)
        End While
        For Each c As Char In text
            ' Each character is sent as its own WM_CHAR.
            DialogDriver.SendMessageTo(focused, &H102, wParam:=AscW(c))
        Next
        Pump()
    End Sub

    Private Shared Function FirstLine(editor As Tern) As String
        Dim text As String = String.Empty
        Dim fmt() As Integer = Nothing
        editor.TerGetLine(0, text, fmt)
        Return text.TrimEnd(ChrW(13), ChrW(10))
    End Function

    ''' <summary>
    ''' What a mouse click on the shell's menu bar does to the focused control under Mono: it gets
    ''' WM_KILLFOCUS (its focus flag goes) while the keyboard focus stays in it.
    ''' </summary>
    Private Shared Sub MenuClickedWithTheMouse(focused As Control)
        DialogDriver.SendMessageTo(focused, &H8)
    End Sub

    ''' <summary>The worksheet the plan file holds now.</summary>
    Private Function SavedBudgetSheet() As SpreadsheetGear.IWorksheet
        Dim xlsPath As String = Nothing
        Dim xlsName As String = Nothing
        ' A separate clsDatabase on the file reads what has been saved, not what the open writer
        ' holds in memory.
        Assert.True(New clsDatabase(m_PlanPath, "", "").ReadXLSFromAccessAsBLOB(xlsPath, xlsName))
        Return SpreadsheetGear.Factory.GetWorkbook(xlsPath).Worksheets("Budget")
    End Function

    <Fact>
    Public Sub EasyInterfaceListsTheSectionsByGroupAndADoubleClickOpensThePlanWriterThere()
        ClickView(m_Shell.EasyInterfaceToolStripButton)

        ' The Easy Interface's Panel1 holds one sliding bar for each group, in group order.
        Dim bars As List(Of SlidingTitleBar) = EasyInterface.Controls.Find("Panel1", True).First().Controls.OfType(Of SlidingTitleBar)().ToList()
        Assert.Equal({"Company Overview", "Quality Policy", "Financials", "Module 1", "Module 2", "Module 3"}, bars.Select(Function(b) b.Text))
        Dim financials As TreeControl = bars(2).Panel.Controls.OfType(Of TreeControl)().Single()
        Assert.Equal({"Budget"}, financials.Nodes.Cast(Of Node)().Select(Function(n) n.Text))

        financials.Nodes(0).Select()
        ' The private double-click handler is invoked by reflection while the Budget node is
        ' selected.
        GetType(frmEasyInterface).GetMethod("TreeControl_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(EasyInterface, {financials, EventArgs.Empty})
        Pump()

        ' Budget is node 9, and it opens on the worksheet tab.
        Assert.Equal(9, PlanWriter.TreeNodeInfo.NodeID)
        Assert.Equal("WorkSheet", PlanWriter.TabControl1.SelectedTab.Title)
        ' The only box noted is the sample-text question, which the guard closed; caption and
        ' message are joined by ": ", giving "QA: ..." here.
        Assert.Equal("QA: This software will help you create a plan by prompting you section by section." & vbCrLf & "When you navigate to each section you will be presented with a question and a blank area to enter details about your company." & vbCrLf & vbCrLf & "If you want some pre-developed text then you can click the INSERT SAMPLE TEXT button in each section or you can set SAMPLE TEXT inserted automatically." & vbCrLf & vbCrLf & "Do you wish to automate sample text in all sections NOW?", Assert.Single(m_Unexpected))
    End Sub

    <Fact>
    Public Sub ChoosingAProfileOpensTheEasyInterfaceOnThatProfilesSections()
        ' Two profiles as the profile manager leaves them; the second hides Quality Policy.
        Dim plan As New clsDatabase(m_PlanPath, "", "")
        ' The Profile table is created as the profile manager leaves it, with two profiles and
        ' neither of them the default.
        plan.ExecuteNonQuery("CREATE TABLE [Profile] (ProfileID INTEGER NOT NULL PRIMARY KEY, ProfileName TEXT(50), ProfileOrder INTEGER, DefaultProfile BIT, Hidden BIT)")
        plan.ExecuteNonQuery("INSERT INTO Profile (ProfileID, ProfileName, ProfileOrder, DefaultProfile, Hidden) VALUES (1, 'Head Office', 1, False, False)")
        plan.ExecuteNonQuery("INSERT INTO Profile (ProfileID, ProfileName, ProfileOrder, DefaultProfile, Hidden) VALUES (2, 'Branch', 2, False, False)")
        plan.ExecuteNonQuery("CREATE TABLE [TreeNodesInst] (NodeID INTEGER NOT NULL, NodeOrder INTEGER, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (NodeID, ProfileID))")
        plan.ExecuteNonQuery("INSERT INTO TreeNodesInst (NodeID, NodeOrder, Hidden, ProfileID) SELECT NodeID, NodeOrder, 0, 1 FROM TreeNodes")
        plan.ExecuteNonQuery("INSERT INTO TreeNodesInst (NodeID, NodeOrder, Hidden, ProfileID) SELECT NodeID, NodeOrder, 0, 2 FROM TreeNodes")
        ' Node 5 (Quality Policy) is hidden for profile 2 only.
        plan.ExecuteNonQuery("UPDATE TreeNodesInst SET Hidden = 1 WHERE NodeID = 5 AND ProfileID = 2")
        ' What ShowNewOpenPlan leaves behind for profiles without a default: the profile list.
        ShellField("m_SelProfileID").SetValue(m_Shell, 0)

        ClickView(m_Shell.ProfileListToolStripButton)
        Dim profiles As TreeControl = CType(EasyInterface.Controls.Find("TreeControl", True).Single(), TreeControl)
        Assert.Equal({"Head Office", "Branch"}, profiles.Nodes.Cast(Of Node)().Select(Function(n) n.Text))

        profiles.Nodes(1).Select()
        ' Double-clicking the second profile selects profile 2 and rebuilds the bars from that
        ' profile's rows, so Quality Policy is gone.
        GetType(frmEasyInterface).GetMethod("TreeControl_Prof_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(EasyInterface, {profiles, EventArgs.Empty})
        Pump()

        Assert.Equal(2, m_Shell.SelProfileID)
        Dim bars As IEnumerable(Of String) = EasyInterface.Controls.Find("Panel1", True).First().Controls.OfType(Of SlidingTitleBar)().Select(Function(b) b.Text)
        Assert.Equal({"Company Overview", "Financials", "Module 1", "Module 2", "Module 3"}, bars)
    End Sub

    <Fact>
    Public Sub WriteThePlanShowsTheTreeOfGroupsAndOpensOnTheFirstSectionsQuestion()
        Dim writer As frmMain = OpenPlanWriter()

        Assert.Empty(m_Unexpected)
        ' Only the three plan groups appear in the writer's tree; the module groups are not part
        ' of it.
        Assert.Equal({"Company Overview", "Quality Policy", "Financials"}, writer.TreeControl1.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
        ' Node 3, Background, is the first section; it opens on the text tab with its question in
        ' QTern.
        Assert.Equal(3, writer.TreeNodeInfo.NodeID)
        Assert.Equal("RTF", writer.TabControl1.SelectedTab.Title)
        Assert.Equal("How did the business start, and where does it stand today?", FirstLine(writer.QTern))
    End Sub

    <Fact>
    Public Sub NavigationComboBackButtonAndTreeClickMoveBetweenSectionsInStep()
        Dim writer As frmMain = OpenPlanWriter()

        GoToSection(writer, "Budget")
        Assert.Equal(9, writer.TreeNodeInfo.NodeID)
        Assert.Equal("WorkSheet", writer.TabControl1.SelectedTab.Title)

        ' Back steps through sections one at a time: from Budget (9) to node 8, then to node 7, a
        ' text section.
        writer.goBackwardToolStripButton.PerformClick()
        Pump()
        Assert.Equal(8, writer.TreeNodeInfo.NodeID)
        writer.goBackwardToolStripButton.PerformClick()
        Pump()
        Assert.Equal(7, writer.TreeNodeInfo.NodeID)
        Assert.Equal("RTF", writer.TabControl1.SelectedTab.Title)

        ' Clicking the first child of the second group, Quality Objectives (node 6), moves the
        ' combo and the question editor along with it.
        writer.TreeControl1.Nodes(1).Nodes(0).Select()
        Pump()
        Assert.Equal(6, writer.TreeNodeInfo.NodeID)
        Assert.Equal("Quality Objectives", CStr(writer.navigationToolStripComboBox.SelectedItem).Trim())
        Assert.Equal("Which quality objectives has the business set, and how are they measured?", FirstLine(writer.QTern))
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub TreeAutoCollapseKeepsOnlyTheGroupOfTheSectionGoneToOpen()
        Dim writer As frmMain = OpenPlanWriter()
        writer.TreeAutoCollapseToolStripMenuItem.PerformClick()
        Pump()

        GoToSection(writer, "Quality Objectives")
        GoToSection(writer, "Budget")
        ' After going to Budget, only its group (Financials) stays expanded; Quality Policy,
        ' opened on the way, was collapsed again.
        Assert.Equal({False, False, True}, writer.TreeControl1.Nodes.Cast(Of Node)().Select(Function(n) n.Expanded))
        ' A manual expand is allowed and is not undone while the section stays the same.
        writer.TreeControl1.Nodes(0).Expand()
        Assert.Equal({True, False, True}, writer.TreeControl1.Nodes.Cast(Of Node)().Select(Function(n) n.Expanded))
        Assert.Equal(9, writer.TreeNodeInfo.NodeID)
        Assert.Empty(m_Unexpected)
    End Sub

    ''' <summary>The control as the screen shows it, as PNG bytes.</summary>
    Private Shared Function OnScreen(c As Control) As Byte()
        Using shot As New Drawing.Bitmap(c.Width, c.Height), g As Drawing.Graphics = Drawing.Graphics.FromImage(shot), png As New MemoryStream
            ' CopyFromScreen reads what the screen shows, so the capture includes whatever the
            ' control last drew.
            g.CopyFromScreen(c.PointToScreen(Drawing.Point.Empty), Drawing.Point.Empty, c.Size)
            shot.Save(png, Drawing.Imaging.ImageFormat.Png)
            Return png.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub TreeAutoCollapseLeavesTheGroupItClosesDrawnClosed()
        Dim writer As frmMain = OpenPlanWriter()
        writer.TreeAutoCollapseToolStripMenuItem.PerformClick()
        writer.TreeControl1.Nodes(0).Select()
        Pump()
        writer.TreeControl1.Nodes(1).Expand()
        Pump()

        ' Expanding the first group makes auto-collapse close the second. The capture must then
        ' equal a fresh repaint, so nothing of the closed group's expanded drawing may remain.
        writer.TreeControl1.Nodes(0).Expand()
        Pump()
        Dim shown As Byte() = OnScreen(writer.TreeControl1)
        ' The tree drawn again from its nodes.
        writer.TreeControl1.Refresh()
        Pump()
        Assert.Equal(OnScreen(writer.TreeControl1), shown)
    End Sub

    <Fact>
    Public Sub CellTextAcceptedIntoTheBudgetRecalculatesAndIsSavedIntoThePlanOnLeavingTheSection()
        Dim writer As frmMain = OpenPlanWriter()
        GoToSection(writer, "Budget")
        Dim sheet As SpreadsheetGear.IWorksheet = writer.WorkbookView1.ActiveWorksheet

        sheet.Cells("B2").Select()
        Pump()
        ' Selecting B2 loads its value into the writer's text box.
        Assert.Equal("120000", writer.RichTextBox1.Text)
        writer.RichTextBox1.Text = "150000"
        writer.AcceptTextButton.PerformClick()
        ' B4 is B2 less B3, which is 80000 in the template, so 150000 - 80000 = 70000.
        Assert.Equal(70000.0, CDbl(sheet.Cells("B4").Value))

        sheet.Cells("B4").Select()
        Pump()
        ' The text box is disabled on B4, a computed cell.
        Assert.False(writer.RichTextBox1.Enabled)

        ' Leaving the section is what writes the workbook into the plan file.
        writer.goBackwardToolStripButton.PerformClick()
        Pump()
        Assert.Empty(m_Unexpected)
        Assert.Equal(150000.0, CDbl(SavedBudgetSheet().Cells("B2").Value))
    End Sub

    <Fact>
    Public Sub LettersTypedIntoABudgetCellAreEnteredIntoIt()
        Dim writer As frmMain = OpenPlanWriter()
        GoToSection(writer, "Budget")
        Dim sheet As SpreadsheetGear.IWorksheet = writer.WorkbookView1.ActiveWorksheet
        sheet.Cells("B2").Select()
        writer.WorkbookView1.Focus()
        Pump()

        ' Each key as the message loop hands it on: to the focused control unless its forms take it first.
        For Each c As Char In "two"
            ' The key goes to whichever child of the workbook view has focus, or to the view
            ' itself when no child has it.
            Dim focused As Control = If(writer.WorkbookView1.Controls.Cast(Of Control)().FirstOrDefault(Function(x) x.Focused), writer.WorkbookView1)
            Dim key As Message = Message.Create(focused.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)
            ' PreProcessMessage returns True when the key was handled before dispatch; only
            ' otherwise is WM_CHAR delivered to the control.
            If Not focused.PreProcessMessage(key) Then DialogDriver.SendMessageTo(focused, &H102, wParam:=AscW(c))
        Next
        ' Focus goes back to the view, and the loop is pumped before B2 is read.
        writer.WorkbookView1.Focus()
        Pump()
        Assert.Equal("two", sheet.Cells("B2").Value)
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub FormatFontOnTheWorksheetChangesTheCellKeepsTheSheetProtectedAndIsSaved()
        Dim writer As frmMain = OpenPlanWriter()
        GoToSection(writer, "Budget")
        Dim sheet As SpreadsheetGear.IWorksheet = writer.WorkbookView1.ActiveWorksheet
        sheet.Cells("A2").Select()
        Pump()
        ' The Budget sheet is protected while shown.
        Assert.True(writer.IsWorkSheetProtected)

        ' The guard is stopped so the Font dialog reaches this test's driver instead of being
        ' closed as unexpected.
        m_Guard.Dispose()
        Dim shown As New List(Of String)
        Using driver As New DialogDriver(Sub(f)
                                             shown.Add(f.Text)
                                             ' The Italic box is found by its text and ticked,
                                             ' then OK is clicked.
                                             f.Controls.OfType(Of CheckBox)().Single(Function(c) c.Text = "Italic").Checked = True
                                             f.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                                         End Sub)
            writer.FontToolStripMenuItem.PerformClick()
            Pump()
        End Using
        StartGuard()

        Assert.Equal({"Font"}, shown)
        Assert.True(sheet.Cells("A2").Font.Italic)
        ' Formatting must leave the sheet protected.
        Assert.True(sheet.ProtectContents)
        writer.goBackwardToolStripButton.PerformClick()
        Pump()
        Assert.Empty(m_Unexpected)
        Assert.True(SavedBudgetSheet().Cells("A2").Font.Italic)
    End Sub

    <Fact>
    Public Sub ToolbarNavigationWindowAndTileMenusChangeTheLayout()
        Dim writer As frmMain = OpenPlanWriter()

        ' The toolbar item hides and shows both shell tool strips together.
        m_Shell.ToolBarToolStripMenuItem.PerformClick()
        Assert.False(m_Shell.ToolStrip.Visible)
        Assert.False(m_Shell.ToolStrip1.Visible)
        m_Shell.ToolBarToolStripMenuItem.PerformClick()
        Assert.True(m_Shell.ToolStrip.Visible)
        Assert.True(m_Shell.ToolStrip1.Visible)
        m_Shell.StatusBarToolStripMenuItem.PerformClick()
        Assert.False(m_Shell.StatusStrip.Visible)
        m_Shell.StatusBarToolStripMenuItem.PerformClick()
        Assert.True(m_Shell.StatusStrip.Visible)
        Assert.True(m_Shell.StatusStrip.Height > 0)

        ' The navigation pane is hidden through the writer's private docking manager; the menu
        ' item must then bring the tree back.
        CType(GetType(frmMain).GetField("_m_dockingManager", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(writer), Crownwood.DotNetMagic.Docking.DockingManager).HideContent(writer.c1)
        Pump()
        Assert.False(writer.TreeControl1.Visible)
        m_Shell.NavigationWindowToolStripMenuItem.PerformClick()
        Pump()
        Assert.True(writer.TreeControl1.Visible)

        m_Shell.TileVerticalToolStripMenuItem.PerformClick()
        Pump()
        ' Tiling leaves the writer in the Normal state, beside the Easy Interface and at the same
        ' top.
        Assert.Equal(FormWindowState.Normal, writer.WindowState)
        Assert.NotEqual(EasyInterface.Left, writer.Left)
        Assert.Equal(EasyInterface.Top, writer.Top)
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub PlanWriterSplitLowerThanItsBottomPaneStaysUsable()
        Dim writer As frmMain = OpenPlanWriter()

        ' As when the window is made very low: the split area is less than 40 pixels high.
        writer.SplitContainer1.Height = 30
        Pump()
        ' Growing the split back must not raise an error box; the guard would note one.
        writer.SplitContainer1.Height = 500
        Pump()

        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub ModuleViewerListsTheModulesResourcesAndOpensTheFirstPage()
        Dim moduleDir As String = Path.Combine(Application.StartupPath, "TraRes", "Module1")
        ' Files of several kinds. The page and the lesson are expected in the tree, but readme.txt
        ' and the Intro_files folder's page are not.
        Dim added As String() = {Path.Combine(moduleDir, "Intro.htm"), Path.Combine(moduleDir, "readme.txt"), Path.Combine(moduleDir, "Lessons", "Lesson 1.wmv"), Path.Combine(moduleDir, "Intro_files", "style.htm")}
        For Each f As String In added
            Directory.CreateDirectory(Path.GetDirectoryName(f))
            File.WriteAllText(f, "<html><body>Intro</body></html>")
        Next
        Try
            ClickView(m_Shell.Module1ToolStripButton)

            Dim viewer As frmModule = m_Shell.MdiChildren.OfType(Of frmModule)().Single()
            Assert.Equal("Module 1", viewer.Text)
            ' Node names drop the file extension, e.g. "Lesson 1.wmv" shows as "Lesson 1".
            Assert.Equal({"Intro", "Lessons"}, viewer.TreeControl1.Nodes.Cast(Of Node)().Select(Function(n) n.Text))
            Assert.Equal({"Lesson 1"}, viewer.TreeControl1.Nodes(1).Nodes.Cast(Of Node)().Select(Function(n) n.Text))
            Assert.Equal("Intro", viewer.TreeControl1.SelectedNode.Text)
            Assert.Equal("WebBrowser", viewer.TabControl1.SelectedTab.Title)
            ' The browser's last report on the page, -1 once it has loaded, ends the progress shown.
            GetType(frmModule).GetMethod("WebBrowser1_ProgressChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(viewer, {viewer.WebBrowser1, New WebBrowserProgressChangedEventArgs(-1, 10000)})
            Assert.False(m_Shell.ToolStripProgressBar1.Visible)
            Assert.Empty(m_Unexpected)
        Finally
            For Each f As String In added
                File.Delete(f)
            Next
            ' Only the two subfolders this test made are removed; Module1 itself stays.
            Directory.Delete(Path.Combine(moduleDir, "Lessons"))
            Directory.Delete(Path.Combine(moduleDir, "Intro_files"))
        End Try
    End Sub

    <Fact>
    Public Sub InsertMenuTakesItsPlaceOnTheShellsMenuBarOnMovingFromTheBudgetToATextSection()
        ' Write the Plan opened on the Budget, from the Easy Interface.
        ClickView(m_Shell.EasyInterfaceToolStripButton)
        Dim financials As TreeControl = EasyInterface.Controls.Find("Panel1", True).First().Controls.OfType(Of SlidingTitleBar)().ToList()(2).Panel.Controls.OfType(Of TreeControl)().Single()
        financials.Nodes(0).Select()
        GetType(frmEasyInterface).GetMethod("TreeControl_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(EasyInterface, {financials, EventArgs.Empty})
        Pump()
        m_Unexpected.Clear()
        Dim writer As frmMain = PlanWriter
        GoToSection(writer, "Background")

        ' Moving from the Budget to a text section merges the writer's Insert menu onto the
        ' shell's menu bar.
        Assert.Equal(ToolStripItemPlacement.Main, writer.InsertToolStripMenuItem.Placement)
        Dim shown As List(Of ToolStripItem) = m_Shell.MenuStrip.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Available AndAlso i.Text <> "").ToList()
        Assert.Contains(writer.InsertToolStripMenuItem, shown)
        ' Visible items with text must sit left to right, each starting at or after the previous
        ' one's right edge.
        For k As Integer = 1 To shown.Count - 1
            Assert.True(shown(k).Bounds.Left >= shown(k - 1).Bounds.Right, shown(k).Text & " overlaps " & shown(k - 1).Text)
        Next
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub CopyAndPasteFromTheEditMenuClickedWithTheMouseCopyABudgetCell()
        ' Paste is enabled by the answer editor from the clipboard, which on a desktop holds text.
        Clipboard.SetText("text")
        Dim writer As frmMain = OpenPlanWriter()
        GoToSection(writer, "Budget")
        Dim sheet As SpreadsheetGear.IWorksheet = writer.WorkbookView1.ActiveWorksheet
        sheet.Cells("B2").Select()
        writer.WorkbookView1.Focus()
        Pump()

        ' Before each menu click the view gets WM_KILLFOCUS, as a mouse click on the menu bar
        ' causes; Copy and Paste must still act on the workbook.
        MenuClickedWithTheMouse(writer.WorkbookView1)
        writer.CopyToolStripMenuItem.PerformClick()
        sheet.Cells("B3").Select()
        writer.WorkbookView1.Focus()
        MenuClickedWithTheMouse(writer.WorkbookView1)
        writer.PasteToolStripMenuItem.PerformClick()

        ' B2's 120000 is pasted into B3, so B4 = 120000 - 120000 = 0.
        Assert.Equal(120000.0, CDbl(sheet.Cells("B3").Value))
        Assert.Equal(0.0, CDbl(sheet.Cells("B4").Value))
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub PrintPreviewOfTheBudgetShowsItsPageWithNoPrinterInstalled()
        Dim writer As frmMain = OpenPlanWriter()
        GoToSection(writer, "Budget")

        m_Guard.Dispose()
        Dim pages As Integer = -1
        ' Besides the preview, two more dialogs are expected, and both are closed.
        Dim closeIt As Action(Of Form) = Sub(f) f.Close()
        Using driver As New DialogDriver(Sub(preview)
                                             ' The preview's first control holds one PictureBox
                                             ' per page, and the Budget fits on one page.
                                             pages = preview.Controls(0).Controls.OfType(Of PictureBox)().Count()
                                             preview.Close()
                                         End Sub, closeIt, closeIt)
            writer.PrintPreviewToolStripMenuItem.PerformClick()
        End Using
        StartGuard()

        Assert.Equal(1, pages)
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub SpellCheckChangesEachMisspeltWordOfTheLineInItsPlace()
        Dim writer As frmMain = OpenPlanWriter()
        ' The misspelt line goes into the answer editor, where the check runs.
        writer.MTern.InsertTerText("The pumpp is verry good.", True)

        m_Guard.Dispose()
        Dim shown As New List(Of String)
        ' Each Change replaces the current misspelt word with the typed text and moves on, so
        ' "pumpp" becomes "pump" and then "verry" becomes "very".
        Using driver As New DialogDriver(Sub(dialog)
                                             Dim checker As frmSpellChecker = CType(dialog, frmSpellChecker)
                                             checker.AlternateWordTextBox.Text = "pump"
                                             checker.ChangeButton.PerformClick()
                                             checker.AlternateWordTextBox.Text = "very"
                                             checker.ChangeButton.PerformClick()
                                         End Sub,
                                         Sub(box)
                                             shown.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                             box.Close()
                                         End Sub)
            writer.SpellCheck2ToolStripMenuItem.PerformClick()
            ' Pumps up to 50 rounds, stopping once both steps have run.
            For i As Integer = 1 To 50
                If driver.StepsLeft = 0 Then Exit For
                Pump()
            Next
            Pump()
        End Using
        StartGuard()

        Assert.Equal("The pump is very good.", FirstLine(writer.MTern))
        ' The closing box reports reaching the end of the document.
        Assert.Contains("reached the end of the document", Assert.Single(shown))
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub ModuleViewerClickOpensTheClickedFileOnce()
        Dim moduleDir As String = Path.Combine(Application.StartupPath, "TraRes", "Module1")
        Dim added As String() = {Path.Combine(moduleDir, "Intro.htm"), Path.Combine(moduleDir, "Summary.htm")}
        For Each f As String In added
            File.WriteAllText(f, "<html><body>Page</body></html>")
        Next
        Try
            ClickView(m_Shell.Module1ToolStripButton)
            Dim viewer As frmModule = m_Shell.MdiChildren.OfType(Of frmModule)().Single()
            Dim opened As String = Nothing
            Dim opens As Integer = 0
            ' The viewer's chosen file path is read on each click of the tree.
            AddHandler viewer.TreeControl1.Click, Sub() opened = CStr(GetType(frmModule).GetField("m_NavFilePath", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(viewer))
            ' Each opening shows the loading cover first.
            AddHandler viewer.TmpPanel.VisibleChanged, Sub() If viewer.TmpPanel.Visible Then opens += 1
            Dim tree As TreeView = viewer.TreeControl1.Controls.OfType(Of TreeView)().Single()
            Assert.NotNull(tree.SelectedNode)
            ' The node that was not selected at the start is the one clicked, so the click must
            ' open a different file.
            Dim target As TreeNode = tree.Nodes.Cast(Of TreeNode)().Single(Function(n) n IsNot tree.SelectedNode)
            Pump()
            ' The pointer's own press and release, which the X server hands to the program.
            Dim at As Drawing.Point = tree.PointToScreen(New Drawing.Point(target.Bounds.Left + 2, target.Bounds.Top + 2))
            Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
            ' Screen -1 means the current screen. A press and release of button 1 follow, then the
            ' pointer moves to the corner so it no longer hovers over the tree.
            XTestFakeMotionEvent(display, -1, at.X, at.Y, 0)
            XTestFakeButtonEvent(display, 1, True, 0)
            XTestFakeButtonEvent(display, 1, False, 0)
            XTestFakeMotionEvent(display, -1, 0, 0, 0)
            XCloseDisplay(display)
            For i As Integer = 1 To 5
                Pump()
            Next

            Assert.Equal(Path.Combine(moduleDir, target.Text & ".htm"), opened)
            ' The loading cover showing once means the file was opened exactly once.
            Assert.Equal(1, opens)
            Assert.Empty(m_Unexpected)
        Finally
            For Each f As String In added
                File.Delete(f)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ModuleViewerNotesTypedForAVideoAreSavedOnMovingOnAndShownAgain()
        Dim lessons As String = Path.Combine(Application.StartupPath, "TraRes", "Module1", "Lessons")
        Dim notes As String = Path.Combine(Application.StartupPath, "TraRes", "Module1", "Your Notes")
        Directory.CreateDirectory(lessons)
        File.WriteAllText(Path.Combine(lessons, "Lesson 1.wmv"), "video")
        File.WriteAllText(Path.Combine(lessons, "Lesson 2.wmv"), "video")
        Try
            ClickView(m_Shell.Module1ToolStripButton)
            Dim viewer As frmModule = m_Shell.MdiChildren.OfType(Of frmModule)().Single()
            Dim tree As TreeControl = viewer.TreeControl1
            Dim lesson As Func(Of String, Node) = Function(name) tree.Nodes(0).Nodes.Cast(Of Node)().Single(Function(n) n.Text = name)
            lesson("Lesson 1").Select()
            Pump()
            ' The notes are typed into the viewer's editor while Lesson 1 is selected.
            TypeInto(viewer, viewer.Tern1, "Pause at 2 minutes")

            lesson("Lesson 2").Select()
            Pump()
            ' Moving on to Lesson 2 writes Lesson 1's notes to "Your Notes/Lesson 1.rtf".
            Assert.Contains("Pause at 2 minutes", File.ReadAllText(Path.Combine(notes, "Lesson 1.rtf")))
            lesson("Lesson 1").Select()
            Pump()
            ' Going back loads the saved notes into the editor again.
            Assert.Contains("Pause at 2 minutes", viewer.Tern1.Data)
        Finally
            Directory.Delete(lessons, True)
            If Directory.Exists(notes) Then Directory.Delete(notes, True)
        End Try
    End Sub

    <Fact>
    Public Sub TextTypedIntoTheMasterReportTemplateIsSavedIntoThePlan()
        Dim writer As frmMain = OpenPlanWriter()
        m_Guard.Dispose()
        Using driver As New DialogDriver(Sub(f)
                                             Dim manager As frmImportMultiMRTFToMDB = CType(f, frmImportMultiMRTFToMDB)
                                             ' Selects the first template and clicks Edit, which
                                             ' opens it in the writer's answer editor.
                                             manager.MasterRTFListView.Items(0).Selected = True
                                             manager.EditButton.PerformClick()
                                         End Sub)
            writer.MasterReportTemplatertfAdminToolStripMenuItem.PerformClick()
            Pump()
        End Using
        StartGuard()

        TypeInto(writer, writer.MTern, "Prepared by Ann")
        writer.SaveToolStripMenuItem.PerformClick()
        Pump()
        ' The first template, FileID 1, is read back raw from the plan's MasterRTFContent table.
        Dim saved As Byte() = CType(New clsDatabase(m_PlanPath, "", "").ExecuteReader("SELECT Content FROM MasterRTFContent WHERE FileID = 1").Rows(0)(0), Byte())
        ' Decoding with Text.Encoding.Default is enough to find the plain ASCII words inside the
        ' RTF bytes.
        Assert.Contains("Prepared by Ann", Text.Encoding.Default.GetString(saved))
        Assert.Empty(m_Unexpected)
    End Sub

End Class
