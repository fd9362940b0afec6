' Runs the Consultant Navigator product through its real shell and forms inside the test process.
' The constructor copies the shipped CN template to a temporary plan, encrypts the settings files,
' places them with the icon, data files and resource folders beside the test host, and sets the
' Module1 globals for CN. It then shows the shell with its timer stopped and hands it the plan by
' reflection. Each test reaches a screen by invoking private handlers, and Run pumps messages
' while a DialogDriver answers modal dialogs in script order and closes and records any others.
' Dispose hides the shell, sets the globals back to QA values, then deletes every placed file and
' restores what it replaced.
Imports System.Reflection
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls
Imports PiracyDotNET
Imports QAProduct

''' <summary>
''' The CN (Consultant Navigator) jobs, with the product globals Main sets for CN.exe, the shell in
''' author mode (AuthorMode.txt) and a temp copy of the shipped CN template opened as New leaves it:
''' profiles without a default, so the shell shows the Profiles screen (FrontNavigator). The CN
''' files (settings, icon, resource folders) are put beside the test host for the run; modal
''' dialogs are answered by a DialogDriver while the test pumps messages.
''' </summary>
<Collection("UI")>
Public Class ConsultantNavigatorJobTests
    Implements IDisposable

    ''' <summary>
    ''' The CN folder under the test host's base directory is only ever read here: the template,
    ''' settings, icon and resources are copied or encrypted out of it.
    ''' </summary>
    Private Shared ReadOnly Shipped As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CN")
    ''' <summary>
    ''' A new GUID per instance gives each test its own folder and plan copy, because xUnit builds a
    ''' fresh instance for every test; Dispose deletes the whole folder.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly m_PlanPath As String = Path.Combine(m_Folder, "Plan.cnn")
    ''' <summary>
    ''' Every target path handed out by Place, in order; Dispose deletes each one and moves back its
    ''' .kept original if there is one.
    ''' </summary>
    Private ReadOnly m_Placed As New List(Of String)
    ''' <summary>
    ''' Folders beside the test host that did not exist before the run, plus any a test adds itself;
    ''' Dispose deletes them recursively after the placed files.
    ''' </summary>
    Private ReadOnly m_Created As New List(Of String)
    Private ReadOnly m_Shell As MDIParent1
    Private ReadOnly m_Plan As clsDatabase

    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        ' The template is copied rather than opened in place, so the tables the tests create, fill
        ' and drop never change the shipped file.
        File.Copy(Path.Combine(Shipped, "IMD Template", "Sample Plan.cnn"), m_PlanPath)
        ' The test's own connection to the copy: it seeds the plan here, and later the tests read
        ' back what the forms wrote through it.
        m_Plan = New clsDatabase(m_PlanPath, "", "")
        ' The automatic sample text question, asked at the first view of the new plan, answered No.
        m_Plan.ExecuteNonQuery("CREATE TABLE [AllSampleText] ([sOption] INT)")
        m_Plan.ExecuteNonQuery("INSERT INTO AllSampleText VALUES (-1)")
        ' The settings encrypted as the build does; the update check is marked done today.
        For Each name As String In {"NPSettings_CN.ini", "Settings_CN.ini"}
            ' The plain copy goes to the temp folder and only the encrypted output is placed
            ' beside the host, so the append below never touches the shipped file.
            Dim plain As String = Path.Combine(m_Folder, name)
            File.Copy(Path.Combine(Shipped, name), plain)
            ' Only the NP settings file gets the section; {0} is vbCrLf, so the header starts on a
            ' fresh line even if the shipped file has no trailing newline, and each key=value pair
            ' takes its own line.
            If name.StartsWith("NP") Then File.AppendAllText(plain, String.Format("{0}[Update Info]{0}Update Check Day={1}{0}Update Check Month={2}{0}Update Check Year={3}{0}", vbCrLf, Today.Day, Today.Month, Today.Year))
            ' If encryption returns False, the constructor fails here, before any shell exists,
            ' and so does the test.
            Assert.True(clsCommonMod.EncryptFile(plain, Place(name)))
        Next
        ' Place records the Icons folder in m_Created only when it is new, so a folder that was
        ' already there survives Dispose.
        File.Copy(Path.Combine(Shipped, "Icons", "Anchor12.ico"), Place(Path.Combine("Icons", "Anchor12.ico")))
        ' sub.dat and Global.ini come from the base directory, not the CN folder; tests later read
        ' subscription rows from this placed copy of sub.dat.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sub.dat"), Place("sub.dat"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Global.ini"), Place("Global.ini"))
        ' Each folder is copied file by file with its subfolders, and the folder's own name stays
        ' as the first segment: Shipped\Resources\Marketing\x.doc becomes
        ' Resources\Marketing\x.doc beside the host, since folder.Length + 1 cuts off the folder
        ' and its separator.
        For Each folder As String In {Path.Combine(Shipped, "Resources"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TraRes")}
            For Each f As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                File.Copy(f, Place(Path.Combine(Path.GetFileName(folder), f.Substring(folder.Length + 1))))
            Next
        Next

        ' What Main sets for CN.exe, and the splash's settings database.
        Module1.IsNewPiracy = True
        Module1.gbShowButton = True
        Module1.gbProdType = ProductType.CN
        Module1.PSettingsINIFileName = "NPSettings_CN.ini"
        Module1.SettingsINIFileName = "Settings_CN.ini"
        Module1.ProdFileExt = ".cnn"
        Module1.ProdMainIconFName = "Anchor12.ico"
        ' Reads Global.ini from StartupPath, which is the copy placed above, so this must come
        ' after the Place calls.
        Module1.GlobalINIInst = New clsGlobalINI(Path.Combine(Application.StartupPath, "Global.ini"))
        Module1.GlobalINIInst.GetSetAppInfoInINI()
        m_Shell = New MDIParent1("NPSettings_CN.ini")
        ' A throwaway Label is passed in; the run stops here unless product info initializes
        ' successfully.
        Assert.True(m_Shell.ActivationInst.InitializeProductInfo(New Label))
        m_Shell.Show()
        ' The timer is turned off right after Show so that none of its ticks interleave with the
        ' steps each test drives itself.
        m_Shell.Timer1.Enabled = False
        ' The plan path is set as if New had chosen the temp copy. A selected profile ID of 0
        ' matches none of the template's profiles, whose IDs in these tests run from 1 to 3, so
        ' the shell opens on the Profiles screen.
        ShellField("NewOpenForm").SetValue(m_Shell, New frmNewOpen With {.IMDFilePath = m_PlanPath})
        ShellField("m_SelProfileID").SetValue(m_Shell, 0)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the shell ends the program (MDIParent1_FormClosed calls End), so it is only hidden.
        m_Shell.Hide()
        ' Only these globals go back to QA values; IsNewPiracy and GlobalINIInst keep what the
        ' constructor set.
        Module1.gbShowButton = False
        Module1.gbProdType = ProductType.QA
        Module1.PSettingsINIFileName = "NPSettings_QA.ini"
        Module1.SettingsINIFileName = "Settings_QA.ini"
        Module1.ProdFileExt = ".qaf"
        Module1.ProdMainIconFName = "14.ico"
        ' The placed file is deleted before its .kept original is moved back, because File.Move
        ' refuses an existing destination.
        For Each placed As String In m_Placed
            File.Delete(placed)
            If File.Exists(placed & ".kept") Then File.Move(placed & ".kept", placed)
        Next
        ' The delete is recursive, so it also removes anything the forms wrote into these folders
        ' during the test.
        For Each folder As String In m_Created
            Directory.Delete(folder, True)
        Next
        ' The temp folder holds the plan copy, the plain settings files and any source files a
        ' test created.
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>A path beside the test host for a CN file, any file already there kept aside and any new folder removed at the end.</summary>
    Private Function Place(relative As String) As String
        ' Every placed file goes under StartupPath, where the product looks for its files.
        Dim target As String = Path.Combine(Application.StartupPath, relative)
        ' This is the first path segment: for "sub.dat" it equals the target and nothing is
        ' recorded, while for "Icons\Anchor12.ico" it is StartupPath\Icons.
        Dim folder As String = Path.Combine(Application.StartupPath, relative.Split(Path.DirectorySeparatorChar)(0))
        ' The check runs before CreateDirectory on the next line, so only folders this run creates
        ' are recorded for deletion.
        If folder <> target AndAlso Not Directory.Exists(folder) Then m_Created.Add(folder)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        ' An existing file is renamed aside instead of being overwritten, which lets Dispose put
        ' it back.
        If File.Exists(target) Then File.Move(target, target & ".kept")
        m_Placed.Add(target)
        Return target
    End Function

    ''' <summary>
    ''' Reads private instance fields of the shell; an unknown name returns Nothing, so a renamed
    ''' field shows up as a NullReferenceException at GetValue or SetValue.
    ''' </summary>
    Private Shared Function ShellField(name As String) As FieldInfo
        Return GetType(MDIParent1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    ''' <summary>
    ''' Looks up a private handler by name alone, which throws if the name is overloaded; an
    ''' exception inside the handler arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Sub Invoke(target As Object, method As String, ParamArray args() As Object)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ''' <summary>
    ''' Runs the call with the scripted steps answering its dialogs in turn, then closes any further
    ''' box and returns its caption and text.
    ''' </summary>
    Private Shared Function Run(start As Action, ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim unexpected As New List(Of String)
        ' This is the fallback answer for dialogs beyond the script: it records the caption, adds
        ' the msgbox_text field value when the form has one, and closes the form.
        Dim note As Action(Of Form) = Sub(f)
                                          Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                          unexpected.Add(f.Text & If(message Is Nothing, "", ": " & CStr(message.GetValue(f))))
                                          f.Close()
                                      End Sub
        ' Five notes follow the scripted steps, so the script is used up when StepsLeft reaches 5:
        ' with two scripted steps the driver starts at 7 and the loop below stops at 5.
        Using driver As New DialogDriver(steps.Concat(Enumerable.Repeat(note, 5)).ToArray())
            ' If start shows a modal dialog, this call returns only after the driver has closed
            ' it.
            start()
            ' A 30-second limit ends the wait if a scripted dialog never appears; the timeout
            ' itself is caught by the assert after the loop.
            Dim deadline As Date = Now.AddSeconds(30)
            Do While driver.StepsLeft > 5 AndAlso Now < deadline
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
            ' About 30 more short pumps let late dialogs and queued BeginInvoke callbacks run, so
            ' the notes can still catch them.
            For i As Integer = 1 To 30
                Application.DoEvents()
                Threading.Thread.Sleep(5)
            Next
            ' Driver errors are checked first, so a failing step is reported before a missing
            ' dialog.
            Assert.Empty(driver.Errors)
            Assert.True(driver.StepsLeft <= 5, "a scripted dialog did not come")
        End Using
        ' The list is empty when only scripted dialogs appeared; tests assert it empty or compare
        ' it with the exact messages expected.
        Return unexpected
    End Function

    Private Shared Function ButtonCalled(caption As String) As Action(Of Form)
        ' The "&" is stripped so that a mnemonic caption such as "&Yes" matches "Yes"; First
        ' throws when no such button exists.
        Return Sub(f) DialogDriver.AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = caption).PerformClick()
    End Function

    ''' <summary>Closes the open form of the type once the current dialog has returned to it.</summary>
    Private Shared Sub CloseLater(Of T As Form)()
        ' Single throws unless exactly one form of this type is open.
        Dim owner As Form = Application.OpenForms.OfType(Of T)().Single()
        ' The close is queued rather than called, so it runs from the message loop after the
        ' current step has returned.
        owner.BeginInvoke(New MethodInvoker(AddressOf owner.Close))
    End Sub

    Private ReadOnly Property EasyInterface As frmEasyInterface
        Get
            ' The shell keeps the form in a private field, read here by reflection.
            Return CType(ShellField("_EasyInterfaceForm").GetValue(m_Shell), frmEasyInterface)
        End Get
    End Property

    ''' <summary>A click on one of the shell's view buttons, as the view handler takes it.</summary>
    Private Sub ClickView(item As ToolStripItem)
        ' With no scripted steps, any dialog the view switch shows is recorded and fails the
        ' assert.
        Assert.Empty(Run(Sub() Invoke(m_Shell, "Module1ToolStripButton_Click", item, EventArgs.Empty)))
    End Sub

    ''' <summary>The Profiles screen as the shell shows it after New.</summary>
    Private Function ProfilesScreen() As FrontNavigator
        ' The toolbar item itself is passed as the sender, as the shared view handler expects.
        ClickView(m_Shell.ProfileListToolStripButton)
        ' The navigator is nested inside the easy interface, so all its controls are searched, and
        ' exactly one FrontNavigator must be found.
        Return DialogDriver.AllControls(EasyInterface).OfType(Of FrontNavigator)().Single()
    End Function

    ''' <summary>Show buttons, then Display All.</summary>
    Private Shared Sub DisplayAll(navigator As FrontNavigator)
        ' The buttons must be shown first, because PerformClick does nothing on a button that is
        ' hidden or disabled.
        Invoke(navigator, "LinkLabel1_LinkClicked", navigator.LinkLabel1, Nothing)
        navigator.displayAllButton.PerformClick()
    End Sub

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(10)
        ' Polls for up to 10 seconds and returns quietly on timeout, so the caller's next assert
        ' reports the failure.
        Do Until condition() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Function Names(grid As DataGridView, column As Integer) As String()
        ' Cell values are read in row order from the given column.
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(column).Value)).ToArray()
    End Function

    Private Shared Function GridIn(bar As SlidingTitleBar) As DataGridView
        ' Only a grid placed directly in the bar's panel counts, and there must be exactly one.
        Return bar.Panel.Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Function Column(query As String) As Object()
        ' Returns the first field of each row, in the order the query gives.
        Return m_Plan.ExecuteReader(query).Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray()
    End Function

    ''' <summary>Write the Plan on the first profile, as a double-click on it and the toolbar button open it.</summary>
    Private Function PlanWriter() As frmMain
        ' The profile must be opened before the Assumption view, which then works on that profile.
        Dim navigator As FrontNavigator = ProfilesScreen()
        Dim assessment As DataGridView = GridIn(navigator.assessmentSlidingTitleBar)
        assessment.Rows(0).Cells(0).Selected = True
        Assert.Empty(Run(Sub() Invoke(navigator, "_dataGridView1_CellDoubleClick", assessment, New DataGridViewCellEventArgs(0, 0))))
        ClickView(m_Shell.AssumptionToolStripButton)
        ' The writer form comes from a private field of the shell after the view switch.
        Return CType(ShellField("_AssumptionForm").GetValue(m_Shell), frmMain)
    End Function

    <Fact>
    Public Sub SplashGivesAPersonalCopyTheVideoModuleAndTheProductsName()
        ' A first start: the shipped settings as the build encrypts them, the splash, then the shell's toolbar.
        Assert.True(clsCommonMod.EncryptFile(Path.Combine(Shipped, "Settings_CN.ini"), Path.Combine(Application.StartupPath, "Settings_CN.ini")))
        ' The splash is given the shell so its tick can act on it.
        Dim splash As New SplashScreen With {.MDIParent1Form = m_Shell}
        ' The tick handler is called directly rather than waiting for the timer to fire.
        Assert.Empty(Run(Sub() Invoke(splash, "Timer2_Tick", splash, EventArgs.Empty)))
        ' Applied after the splash has read the settings, so the toolbar reflects them.
        m_Shell.ApplySoftwareConfig()

        Assert.Equal("Consultant Navigator", splash.ProdNameLabel.Text)
        ' Comparing all three values as one array shows every mismatch in a single failure.
        Assert.Equal({"Video", "True", "False"}, {m_Shell.Module1ToolStripButton.Text, CStr(m_Shell.Module1ToolStripButton.Available), CStr(m_Shell.Module2ToolStripButton.Available)})
        splash.Dispose()
    End Sub

    <Fact>
    Public Sub ProfilesScreenListsAllAddsToTheWorkflowRemovesAndOpensAProfile()
        Dim navigator As FrontNavigator = ProfilesScreen()
        Dim category As DataGridView = GridIn(navigator.clientProfileSlidingTitleBar)
        Dim workflow As DataGridView = GridIn(navigator.workflowSlidingTitleBar)
        ' Before Display All, the assessment grid holds the first profile and the Strategy
        ' category lists two profiles.
        Assert.Equal({"Business Health Check"}, Names(GridIn(navigator.assessmentSlidingTitleBar), 0))
        Assert.Equal("Strategy", navigator.category1Button.Text)
        Assert.Equal({"Business Health Check", "Succession Planning"}, Names(category, 0))

        DisplayAll(navigator)
        ' Display All adds Marketing Review as the third row.
        Assert.Equal({"Business Health Check", "Succession Planning", "Marketing Review"}, Names(category, 0))

        ' Row 2 is Marketing Review, the profile added to the workflow.
        category.Rows(2).Cells(0).Selected = True
        navigator.addToWfButton.PerformClick()
        Assert.Equal({"Marketing Review"}, Names(workflow, 1))
        ' The workflow row is stored in the plan with Marketing Review's ProfileID, 3.
        Assert.Equal({3}, Column("SELECT ProfileID FROM ClientWorkFlow"))

        workflow.Rows(0).Cells(1).Selected = True
        ' The removal asks for confirmation, which is answered Yes; both the grid row and the plan
        ' row go.
        Assert.Empty(Run(AddressOf navigator.RemoveFromWorkflowToolStripMenuItem.PerformClick, ButtonCalled("Yes")))
        Assert.Empty(workflow.Rows)
        Assert.Empty(Column("SELECT ProfileID FROM ClientWorkFlow"))

        category.Rows(1).Cells(0).Selected = True
        ' Double-clicking row 1, Succession Planning, selects profile 2 and leaves profile mode.
        Assert.Empty(Run(Sub() Invoke(navigator, "_dataGridView3_CellDoubleClick", category, New DataGridViewCellEventArgs(0, 1))))
        Assert.Equal(2, m_Shell.SelProfileID)
        Assert.False(EasyInterface.ProfileMode)
    End Sub

    <Fact>
    Public Sub ANonActivatedProfileIsOfferedForSubscriptionAndTheActivationIsRefused()
        ' With gbShowButton False, double-clicking a profile that is not activated shows the
        ' subscription form instead of opening the profile.
        Module1.gbShowButton = False
        Dim navigator As FrontNavigator = ProfilesScreen()
        Dim assessment As DataGridView = GridIn(navigator.assessmentSlidingTitleBar)
        assessment.Rows(0).Cells(0).Selected = True
        Dim offered As String = Nothing
        Dim refusal As String = Nothing

        Assert.Empty(Run(Sub() Invoke(navigator, "_dataGridView1_CellDoubleClick", assessment, New DataGridViewCellEventArgs(0, 0)),
                         Sub(f)
                             offered = f.Text & ": " & DialogDriver.Find(Of Label)(f, "Label7").Text
                             ' A key that does not activate; the form reports failure in Label4.
                             DialogDriver.Find(Of TextBox)(f, "TextBox1").Text = "1234-5678"
                             DialogDriver.Find(Of Button)(f, "activateButton").PerformClick()
                             refusal = DialogDriver.Find(Of Label)(f, "Label4").Text
                             f.Close()
                         End Sub))

        Assert.Equal("Single Module Subscription: Strategy Pack", offered)
        Assert.Equal("Sorry, failed to activate. Please try again.", refusal)
        ' The refused profile is not selected.
        Assert.NotEqual(1, m_Shell.SelProfileID)
        ' The subscription row for HC in the placed sub.dat is still not activated.
        Assert.Equal(False, New clsDatabase(Path.Combine(Application.StartupPath, "sub.dat"), "", "").ExecuteReader("SELECT Activated FROM SubsInfo WHERE UniqueID = 'HC'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub MultiModuleSubscriptionListsTheSaleItemsAndRefusesTheKey()
        ' Called only to bring up the Profiles screen; the menu item works from there.
        ProfilesScreen()
        Dim items As String() = Nothing
        Dim verified As Boolean = True

        Assert.Empty(Run(AddressOf m_Shell.MultiModuleSubscriptionToolStripMenuItem.PerformClick,
                         Sub(f)
                             Dim grid As DataGridView = DialogDriver.Find(Of DataGridView)(f, "DataGridView1")
                             ' The sale items fill the grid after the dialog shows, so the step
                             ' waits for them.
                             WaitFor(Function() grid.Rows.Count > 0)
                             items = Names(grid, 1)
                             DialogDriver.Find(Of TextBox)(f, "batchActivationKeyTextBox").Text = "123-2A"
                             DialogDriver.Find(Of Button)(f, "verifyButton").PerformClick()
                             ' The verify button stays enabled when the key is refused, so
                             ' verified ends up False.
                             verified = Not DialogDriver.Find(Of Button)(f, "verifyButton").Enabled
                             f.Close()
                         End Sub))

        Assert.Equal({"Strategy Pack", "Marketing Pack"}, items)
        Assert.False(verified)
        ' No subscription in sub.dat became activated.
        Assert.Empty(New clsDatabase(Path.Combine(Application.StartupPath, "sub.dat"), "", "").ExecuteReader("SELECT * FROM SubsInfo WHERE Activated = True").Rows)
    End Sub

    <Fact>
    Public Sub ResourceLibraryAddsAFolderAndAResourceAndDeletesIt()
        Dim navigator As FrontNavigator = ProfilesScreen()
        DisplayAll(navigator)
        Dim tree As TreeControl = navigator.resRefSlidingTitleBar.Panel.Controls.OfType(Of TreeControl)().Single()
        ' Sorted, so the folders' display order does not matter.
        Assert.Equal({"Marketing", "Strategy"}, tree.Nodes.Cast(Of Node)().Select(Function(n) n.Text).OrderBy(Function(t) t))
        Dim source As String = Path.Combine(m_Folder, "Engagement Letter.doc")
        ' The content only has to exist on disk for the add to copy it.
        File.WriteAllText(source, "{\rtf1 Dear client\par}")

        Assert.Empty(Run(AddressOf navigator.btnAddSibling.PerformClick,
                         Sub(f)
                             ' The name prompt has one text box; its first one is filled in.
                             DialogDriver.AllControls(f).OfType(Of TextBox)().First().Text = "Letters"
                             ButtonCalled("OK")(f)
                         End Sub))
        Dim letters As Node = tree.Nodes.Cast(Of Node)().Single(Function(n) n.Text = "Letters")
        ' Adding the node also creates the folder on disk under Resources.
        Assert.True(Directory.Exists(Path.Combine(Application.StartupPath, "Resources", "Letters")))

        ' The resource is added to the selected folder node.
        letters.Select()
        Assert.Empty(Run(AddressOf navigator.btnAddResource.PerformClick,
                         Sub(f)
                             ' The folder first (the dialog may be left in one that is gone), then the file.
                             For Each typed As String In {m_Folder, Path.GetFileName(source)}
                                 ' The open-file dialog's editable combo box takes a typed path.
                                 DialogDriver.AllControls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = typed
                                 ButtonCalled("Open")(f)
                             Next
                         End Sub))
        Dim added As String = Path.Combine(Application.StartupPath, "Resources", "Letters", "Engagement Letter.doc")
        Assert.True(File.Exists(added))
        ' The node shows the file name without its extension.
        Assert.Equal({"Engagement Letter"}, letters.Nodes.Cast(Of Node)().Select(Function(n) n.Text))

        ' Another file of the same name and icon beside it stays.
        Dim beside As String = Path.ChangeExtension(added, ".rtf")
        File.WriteAllText(beside, "{\rtf1 Kept\par}")
        letters.Nodes(0).Select()
        ' The deletion is confirmed with Yes; only the file the node stands for is removed.
        Assert.Empty(Run(AddressOf navigator.btnDelResource.PerformClick, ButtonCalled("Yes")))
        Assert.False(File.Exists(added))
        Assert.True(File.Exists(beside))
        Assert.Empty(letters.Nodes)
    End Sub

    <Fact>
    Public Sub ResourceLibraryMarksTheResourcesSoldInASubscription()
        ' With gbShowButton False, the tree marks the resources sold in a subscription.
        Module1.gbShowButton = False
        Dim navigator As FrontNavigator = ProfilesScreen()
        Dim tree As TreeControl = navigator.resRefSlidingTitleBar.Panel.Controls.OfType(Of TreeControl)().Single()

        navigator.category2Button.PerformClick()
        ' Under the second category, the marked resource is a top-level node.
        Assert.Equal({"Customer Survey"}, tree.Nodes.Cast(Of Node)().Where(Function(n) n.BackColor = Drawing.Color.LightBlue).Select(Function(n) n.Text))
        DisplayAll(navigator)
        ' After Display All the resources sit one level down, under their folders.
        Assert.Equal({"Customer Survey"}, tree.Nodes.Cast(Of Node)().SelectMany(Function(n) n.Nodes.Cast(Of Node)()).Where(Function(n) n.BackColor = Drawing.Color.LightBlue).Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub CategoryManagerAddsACategoryThatTheProfilesScreenShows()
        Dim writer As frmMain = PlanWriter()

        Assert.Empty(Run(AddressOf writer.CategoryManagerAdminToolStripMenuItem.PerformClick,
                         Sub(f)
                             ' One added category, then the manager is closed.
                             DialogDriver.Find(Of Button)(f, "addCategoryButton").PerformClick()
                             DialogDriver.Find(Of Button)(f, "CloseButton").PerformClick()
                         End Sub))

        ' The new category is stored last by CategoryOrder.
        Assert.Equal({"Strategy", "Marketing", "New Category"}, Column("SELECT CategoryName FROM Category ORDER BY CategoryOrder"))
        ' A fresh Profiles screen shows it on the third category button.
        Assert.Equal("New Category", ProfilesScreen().category3Button.Text)
    End Sub

    <Fact>
    Public Sub ResourceManagerAddsAResourceFolderWithAUniqueID()
        Dim writer As frmMain = PlanWriter()

        Assert.Empty(Run(AddressOf writer.ResourceManagerAdminToolStripMenuItem.PerformClick,
                         DialogDriver.ClickLater("addButton"),
                         Sub(f)
                             DialogDriver.Find(Of TextBox)(f, "TextBox1").Text = "Strategy Papers"
                             ' The folder path is entered relative to the install folder.
                             DialogDriver.Find(Of TextBox)(f, "TextBox2").Text = "Resources\Strategy"
                             DialogDriver.Find(Of Button)(f, "saveButton").PerformClick()
                             CloseLater(Of ResourceManagerForm)()
                         End Sub))

        Dim added As DataRow = m_Plan.ExecuteReader("SELECT * FROM ResourceFiles WHERE ResTitle = 'Strategy Papers'").Rows(0)
        Assert.Equal("Resources\Strategy", added("ResFilePath"))
        ' The generated UniqueID has two characters, like the template's HC and SP.
        Assert.Equal(2, CStr(added("UniqueID")).Length)
        ' A matching Resource row is written to sub.dat as well.
        Assert.Single(New clsDatabase(Path.Combine(Application.StartupPath, "sub.dat"), "", "").ExecuteReader("SELECT * FROM SubsInfo WHERE ModuleType = 'Resource' AND UniqueID = '" & CStr(added("UniqueID")) & "'").Rows)
    End Sub

    <Fact>
    Public Sub ResourceManagerRefusesAFolderAlreadyAdded()
        Dim writer As frmMain = PlanWriter()

        ' The template's own Marketing Kit folder, chosen again.
        Assert.Equal({"Consultant Navigator: This folder is already added." & vbCrLf & "Please try again."},
                     ResourceFolderChosen(writer, Path.Combine(Application.StartupPath, "Resources", "Marketing")))
    End Sub

    <Fact>
    Public Sub ResourceManagerRefusesAFolderBesideTheInstallFolder()
        Dim writer As frmMain = PlanWriter()
        ' A folder next to the install folder, its name beginning with the install folder's name.
        Dim beside As String = Application.StartupPath & " Backup"
        Directory.CreateDirectory(beside)
        ' Recorded in m_Created so Dispose removes it.
        m_Created.Add(beside)

        Assert.Equal({"Consultant Navigator: Invalid Resource Folder!"},
                     ResourceFolderChosen(writer, beside))
    End Sub

    ' Resource Manager > Add > Browse with the folder dialog answering the folder given; the messages shown.
    Private Function ResourceFolderChosen(writer As frmMain, folder As String) As List(Of String)
        ' Returns the message boxes shown while the Add form's folder is chosen.
        Return Run(AddressOf writer.ResourceManagerAdminToolStripMenuItem.PerformClick,
                   DialogDriver.ClickLater("addButton"),
                   Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                              ' Posted through BeginInvoke so the step returns
                                                              ' before the folder dialog opens modally; the Add
                                                              ' form and then the manager are closed once it is
                                                              ' done.
                                                              DialogDriver.Find(Of Button)(f, "browseButton").PerformClick()
                                                              f.Close()
                                                              CloseLater(Of ResourceManagerForm)()
                                                          End Sub)),
                   Sub(f)
                       ' The path is set on the Add form's folder dialog before OK is pressed.
                       Application.OpenForms.OfType(Of AddResourceForm)().Single().FolderBrowserDialog1.SelectedPath = folder
                       ButtonCalled("OK")(f)
                   End Sub)
    End Function

    <Fact>
    Public Sub PriceManagerSellsAProfileInANewSaleItem()
        Dim writer As frmMain = PlanWriter()

        Assert.Empty(Run(AddressOf writer.PriceManagerAdminToolStripMenuItem.PerformClick,
                         DialogDriver.ClickLater("addNewButton"),
                         Sub(f)
                             Dim modules As TreeControl = DialogDriver.Find(Of TreeControl)(f, "TreeControl1")
                             ' Checking the profile puts it in the new sale item.
                             modules.Nodes.Cast(Of Node)().Single(Function(n) n.Text = "Succession Planning").Checked = True
                             DialogDriver.Find(Of Button)(f, "nextButton").PerformClick()
                             DialogDriver.Find(Of TextBox)(f, "TextBox1").Text = "Succession Pack"
                             DialogDriver.Find(Of TextBox)(f, "TextBox2").Text = "150"
                             DialogDriver.Find(Of Button)(f, "nextButton").PerformClick()
                             CloseLater(Of PriceManagerForm)()
                         End Sub))

        Dim sold As DataTable = m_Plan.ExecuteReader("SELECT SaleItems.SaleItemID, PriceGroups.PriceGroupName, PriceGroups.Price FROM (SaleItems INNER JOIN PriceGroups ON SaleItems.PriceGroupID = PriceGroups.PriceGroupID) WHERE SaleItemName = 'Succession Pack'")
        ' The new item is joined to its price group, and the group's name and price are compared.
        Assert.Equal({"C", "150"}, {CStr(sold.Rows(0)(1)), CStr(sold.Rows(0)(2))})
        ' Profile 2 now points to the new sale item.
        Assert.Equal({sold.Rows(0)(0)}, Column("SELECT SaleItemID FROM Profile WHERE ProfileID = 2"))
    End Sub

    <Fact>
    Public Sub PriceManagerRefusesAFractionalPrice()
        Dim writer As frmMain = PlanWriter()

        Assert.Equal({"Consultant Navigator: The price must be a whole number of zero or more."},
                     Run(AddressOf writer.PriceManagerAdminToolStripMenuItem.PerformClick,
                         DialogDriver.ClickLater("addNewButton"),
                         Sub(f)
                             Dim modules As TreeControl = DialogDriver.Find(Of TreeControl)(f, "TreeControl1")
                             modules.Nodes.Cast(Of Node)().Single(Function(n) n.Text = "Succession Planning").Checked = True
                             DialogDriver.Find(Of Button)(f, "nextButton").PerformClick()
                             DialogDriver.Find(Of TextBox)(f, "TextBox1").Text = "Succession Pack"
                             ' This price is refused by the message expected above.
                             DialogDriver.Find(Of TextBox)(f, "TextBox2").Text = "12.5"
                             ' Posted so that the refusal box raised by nextButton is answered by
                             ' a note and returned.
                             f.BeginInvoke(New MethodInvoker(Sub()
                                                                 DialogDriver.Find(Of Button)(f, "nextButton").PerformClick()
                                                                 f.Close()
                                                                 CloseLater(Of PriceManagerForm)()
                                                             End Sub))
                         End Sub))

        ' Nothing was saved for the refused item.
        Assert.Empty(m_Plan.ExecuteReader("SELECT * FROM SaleItems WHERE SaleItemName = 'Succession Pack'").Rows)
    End Sub

    <Fact>
    Public Sub ViewModuleUniqueIdListsTheProfilesAndResourcesOrNoProfilesInAPlanWithoutThem()
        Dim writer As frmMain = PlanWriter()
        Dim listed As String() = Nothing
        Dim read As Action(Of Form) = Sub(f)
                                          ' Each item is read as name/type/ID from its first three
                                          ' columns.
                                          listed = DialogDriver.Find(Of ListView)(f, "ModuleListView").Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "/" & i.SubItems(1).Text & "/" & i.SubItems(2).Text).ToArray()
                                          f.Close()
                                      End Sub

        Assert.Empty(Run(AddressOf writer.ViewModuleUniqueIdAdminToolStripMenuItem.PerformClick, read))
        Assert.Equal({"Business Health Check/Profile/HC", "Succession Planning/Profile/SP", "Marketing Review/Profile/MR", "Marketing Kit/Resource/MK"}, listed)

        ' With the Profile table gone, only resources are listed.
        m_Plan.ExecuteNonQuery("DROP TABLE Profile")
        Assert.Empty(Run(AddressOf writer.ViewModuleUniqueIdAdminToolStripMenuItem.PerformClick, read))
        Assert.Equal({"Marketing Kit/Resource/MK"}, listed)
    End Sub

    <Fact>
    Public Sub HiddenRowsAndColumnsAreRecordedAndUnhidden()
        Dim writer As frmMain = PlanWriter()
        ' The sheet is chosen by its trimmed name; inside Run, any dialog the switch raises fails
        ' the test.
        Assert.Empty(Run(Sub() writer.navigationToolStripComboBox.SelectedIndex = writer.navigationToolStripComboBox.Items.Cast(Of String)().ToList().FindIndex(Function(item) item.Trim() = "Budget")))
        Dim sheet As SpreadsheetGear.IWorksheet = writer.WorkbookView1.ActiveWorksheet

        ' Rows 2 and 3 are hidden through this selection, and column B through the one below.
        sheet.Cells("A2:B3").Select()
        Assert.Empty(Run(AddressOf writer.ShowHideRowsToolStripMenuItem.PerformClick))
        sheet.Cells("B1").Select()
        Assert.Empty(Run(AddressOf writer.ShowHideColumnsToolStripMenuItem.PerformClick))
        Assert.True(sheet.Cells("A2").Rows.Hidden AndAlso sheet.Cells("A3").Rows.Hidden AndAlso sheet.Cells("B1").Columns.Hidden)
        ' The table name is spelled as the plan has it; sorting CellType descending puts the R
        ' entries before C, each in Seq order.
        Assert.Equal({"R1", "R2", "C1"}, Column("SELECT CellType || CVALUE FROM HidddenCells ORDER BY CellType DESC, Seq"))

        ' Both unhide commands ask for confirmation, which is answered Yes.
        Assert.Empty(Run(AddressOf writer.UnhideRowsToolStripMenuItem.PerformClick, ButtonCalled("Yes")))
        Assert.Empty(Run(AddressOf writer.UnhideColumnsToolStripMenuItem.PerformClick, ButtonCalled("Yes")))
        Assert.False(sheet.Cells("A2").Rows.Hidden OrElse sheet.Cells("B1").Columns.Hidden)
        ' Unhiding also empties the recorded hidden cells.
        Assert.Empty(Column("SELECT CellType FROM HidddenCells"))
    End Sub

End Class
