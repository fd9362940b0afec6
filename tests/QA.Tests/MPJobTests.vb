' Runs MP product jobs through a shown MDIParent1 built the way the MP start builds it. The
' constructor copies MP's build files beside the test host and records which files already existed
' (m_Kept, with their bytes) and which it created (m_Placed). It then switches Module1's globals
' and the thread culture, stores the first-start company details and shows the shell with its
' timer stopped; Dispose undoes these steps. Jobs are started through RunAnswering, where a timer
' hands each new modal dialog the next scripted step and notes any extra one in m_Unexpected,
' which each test asserts empty.
Imports System.Reflection
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls
Imports QAProduct

''' <summary>
''' The MP ("Master Plan") product's own jobs, run from its main window as for the QA jobs in
''' PlanFileJobTests: Module1's globals as Main sets them for MP, the product information read from
''' NPSettings_MP.ini, MP's built files (bin/MP) put beside the test host for the test, a temp copy
''' of Global.ini holding the company details of the first start, and an en-AU culture as the
''' wizard's money boxes expect. Every dialog not scripted (an error box) is noted and closed.
''' </summary>
<Collection("UI")>
Public Class MPJobTests
    Implements IDisposable

    ''' <summary>
    ''' Four levels up from the test output folder to the MP Debug build of the product, whose files
    ''' the constructor copies.
    ''' </summary>
    Private Shared ReadOnly MPBuild As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "QAProduct", "src", "bin", "MP", "Debug"))
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), "QA-mp-" & Guid.NewGuid().ToString())
    ''' <summary>
    ''' Original bytes of files that existed before they were overwritten; Dispose writes them back.
    ''' </summary>
    Private ReadOnly m_Kept As New Dictionary(Of String, Byte())
    ''' <summary>
    ''' Files and folders this class created. Dispose deletes them in reverse order, so files go
    ''' before the folders that hold them.
    ''' </summary>
    Private ReadOnly m_Placed As New List(Of String)
    ''' <summary>
    ''' Captured before the constructor switches the culture, so Dispose can restore it.
    ''' </summary>
    Private ReadOnly m_Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly m_Unexpected As New List(Of String)
    Private ReadOnly m_Parent As MDIParent1

    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        Try
            For Each name As String In {"Icons", "Images", "IMD Template"}
                ' Only folders that were missing are recorded, so Dispose never deletes a folder
                ' the host already had.
                If Not Directory.Exists(Path.Combine(Application.StartupPath, name)) Then m_Placed.Add(Directory.CreateDirectory(Path.Combine(Application.StartupPath, name)).FullName)
            Next
            For Each name As String In {"NPSettings_MP.ini", "Settings_MP.ini", "Tipofday.txt", "sub.dat", Path.Combine("Icons", "book_edit.ico"), Path.Combine("IMD Template", "Sample Plan.pln")}.Concat(
                    Directory.GetFiles(Path.Combine(MPBuild, "Images")).Select(Function(f) Path.Combine("Images", Path.GetFileName(f))))
                Dim placed As String = Path.Combine(Application.StartupPath, name)
                ' A file that already exists has its bytes saved before the overwrite; any other
                ' file is recorded as new so it can be deleted later.
                If File.Exists(placed) Then m_Kept(placed) = File.ReadAllBytes(placed) Else m_Placed.Add(placed)
                File.Copy(Path.Combine(MPBuild, name), placed, True)
            Next
            ' The wizard's money text, such as "$55,000", is read under this culture; Dispose
            ' restores the culture it replaced.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-AU")
            ' Module1's globals as Main sets them for MP; of these, Dispose resets only the
            ' product type, back to QA.
            gbProdType = ProductType.MP
            IsNewPiracy = True
            IsDemoVersion = False
            PSettingsINIFileName = "NPSettings_MP.ini"
            SettingsINIFileName = "Settings_MP.ini"
            ProdFileExt = ".pln"
            ProdMainIconFName = "book_edit.ico"
            File.Copy(Path.Combine(MPBuild, "Global.ini"), Path.Combine(m_Folder, "Global.ini"))
            ' The INI copy lives in the temp folder, so first-start writes never reach the build's
            ' Global.ini.
            GlobalINIInst = New clsGlobalINI(Path.Combine(m_Folder, "Global.ini"))
            GlobalINIInst.GetSetAppInfoInINI()
            Using details As New frmClientDetails
                details.ClientCompNameTextBox.Text = "Harbour Traders"
                details.ClientCompNameShortTextBox.Text = "Harbour"
                Dim user As New clsUserDetails With {.ClientDetailsForm = details}
                ' Stores the company details in the CompanyDetails table; the setup test later
                ' finds the company name in the plan's Client Overview sheet.
                Assert.True(user.StoreBusiEntityDetailsInTable("CompanyDetails"))
            End Using
            m_Parent = New MDIParent1(PSettingsINIFileName)
            ' Reads the product information from NPSettings_MP.ini; False fails construction
            ' before the shell is shown.
            Assert.True(m_Parent.ActivationInst.InitializeProductInfo(New Label))
            m_Parent.Show()
            ' Timer1 is stopped as soon as the shell shows, so it does not start the program by
            ' itself; the tip test runs that start-up routine directly.
            m_Parent.Timer1.Enabled = False
        Catch
            ' xUnit does not call Dispose when the constructor throws, so whatever was already
            ' placed or changed is undone here before the exception continues.
            Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' m_Parent is Nothing when construction failed before the shell was built.
        If m_Parent IsNot Nothing Then
            For Each child As Form In m_Parent.MdiChildren
                child.Dispose()
            Next
            m_Parent.Dispose()
        End If
        Threading.Thread.CurrentThread.CurrentCulture = m_Culture
        gbProdType = ProductType.QA
        For Each kept In m_Kept
            File.WriteAllBytes(kept.Key, kept.Value)
        Next
        For Each placed As String In Enumerable.Reverse(m_Placed)
            ' Entries that are files are deleted, and entries that are folders are removed with
            ' their contents.
            If File.Exists(placed) Then File.Delete(placed) Else If Directory.Exists(placed) Then Directory.Delete(placed, True)
        Next
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>
    ''' Runs the call while each modal dialog it opens gets the next step; a dialog beyond the steps
    ''' (an error box) is noted by its caption and message and closed.
    ''' </summary>
    Private Sub RunAnswering(start As Action, ParamArray steps() As Action(Of Form))
        ' Steps are used in order, one for each newly seen modal dialog.
        Dim waiting As New Queue(Of Action(Of Form))(steps)
        ' A dialog is handed out only once, even though it stays open across several ticks.
        Dim answered As New HashSet(Of Form)
        Using tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     ' Only visible modal forms count; the shell and its MDI
                                     ' children are excluded.
                                     Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(
                                         Function(f) f IsNot m_Parent AndAlso Not f.IsMdiChild AndAlso f.Visible AndAlso f.Modal AndAlso Not answered.Contains(f))
                                     If dialog Is Nothing Then Return
                                     answered.Add(dialog)
                                     If waiting.Count > 0 Then
                                         ' The step runs inside the timer tick, which keeps firing
                                         ' from the modal dialog's own message loop while start is
                                         ' still blocked.
                                         waiting.Dequeue()(dialog)
                                     Else
                                         ' The message is taken from a private msgbox_text field
                                         ' when the dialog type has one; otherwise only the
                                         ' caption is noted.
                                         Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                         m_Unexpected.Add(dialog.Text & If(message Is Nothing, "", ": " & CStr(message.GetValue(dialog))))
                                         dialog.Close()
                                     End If
                                 End Sub
            tmr.Start()
            start()
            ' About 200 ms of pumping after start returns lets dialogs opened later be answered;
            ' once the Using ends, the timer is disposed and nothing more is answered.
            For i As Integer = 1 To 20
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Next
        End Using
        ' Every scripted step must have been used; a leftover step means an expected dialog never
        ' opened.
        Assert.Empty(waiting)
    End Sub

    ''' <summary>The wizard's step: the given boxes filled in, then Next up to Finish.</summary>
    Private Shared Function Wizard(ParamArray boxes() As (Name As String, Text As String)) As Action(Of Form)
        Return Sub(f)
                   ' All boxes are filled before any Next is clicked.
                   For Each box In boxes
                       DialogDriver.Find(Of Control)(f, box.Name).Text = box.Text
                   Next
                   ' Six Next clicks page through the wizard up to Finish.
                   For i As Integer = 1 To 6
                       DialogDriver.Click("NextButton")(f)
                   Next
               End Sub
    End Function

    ''' <summary>File > New on MP's template, the wizard answered by the given step.</summary>
    Private Function NewPlan(wizardStep As Action(Of Form)) As String
        Dim plan As String = Path.Combine(m_Folder, "Harbour.pln")
        ' File > New asks three things in turn: a box answered with OK, the file chooser given the
        ' plan path, and then the setup wizard.
        RunAnswering(AddressOf m_Parent.NewToolStripMenuItem.PerformClick, DialogDriver.ClickLater("btnOK"), DialogDriver.ChooseFile(plan), wizardStep)
        Return plan
    End Function

    Private Function Child(Of T As Form)() As T
        ' Single fails when no live child of that type is open or when more than one is, which
        ' catches duplicate windows.
        Return m_Parent.MdiChildren.OfType(Of T)().Single(Function(f) Not f.IsDisposed)
    End Function

    ''' <summary>The names of the groups Write the Plan shows.</summary>
    Private Function WritePlanGroups() As String()
        ' Top-level nodes of the writer's tree, one for each group shown.
        Return Child(Of frmMain)().TreeControl1.Nodes.Cast(Of Node)().Select(Function(n) n.Text).ToArray()
    End Function

    Private Shared Function PlanWorkbook(plan As String) As SpreadsheetGear.IWorkbook
        Dim xls As String = Nothing
        ' The plan stores its workbook as a BLOB; the call writes it out and returns its path in
        ' xls.
        Assert.True(New clsDatabase(plan, "", "").ReadXLSFromAccessAsBLOB(xls, Nothing))
        Return SpreadsheetGear.Factory.GetWorkbook(xls)
    End Function

    <Fact>
    Public Sub TipOfTheDayShowsATipFromTheTipFileAtStartAndFromHelp()
        Dim tips As String() = File.ReadAllLines(Path.Combine(MPBuild, "Tipofday.txt"))
        Dim shown As New List(Of String)
        Dim readTip As Action(Of Form) = Sub(f)
                                             ' Label2 holds the tip text.
                                             shown.Add(DialogDriver.Find(Of Label)(f, "Label2").Text)
                                             DialogDriver.Click("OKButton")(f)
                                         End Sub

        ' With the User Guide turned off the start goes on to New/Open, closed here.
        GlobalINIInst.DoDisplayUG = False
        ' The private start-up routine is invoked by reflection because the timer is stopped. Its
        ' first dialog is the tip, and its second, the New/Open window, is closed.
        RunAnswering(Sub() GetType(MDIParent1).GetMethod("KickOffMainProgram", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_Parent, Nothing),
                     readTip, Sub(f) f.Close())
        RunAnswering(AddressOf m_Parent.TipOfTheDayToolStripMenuItem.PerformClick, readTip)

        Assert.Equal(2, shown.Count)
        ' Each tip shown must be one whole line of the tip file.
        Assert.All(shown, Sub(tip) Assert.Contains(tip, tips))
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub SetupWizardAfterNewAndFromToolsWritesItsValuesIntoThePlansSheets()
        ' Six products, the first named and given a revenue typed with a currency sign and a
        ' thousands separator.
        Dim plan As String = NewPlan(Wizard(("NoofProdComboBox", "6"), ("Prod1NameTextBox", "Marine Rope"), ("Prod1RevenueTextBox", "$55,000")))
        Dim shownAgain As String = Nothing
        ' Opening the wizard again from Tools must show the values saved by the first run.
        RunAnswering(AddressOf m_Parent.PreliminarySetupWizardToolStripMenuItem.PerformClick,
                     Sub(f)
                         shownAgain = DialogDriver.Find(Of TextBox)(f, "Prod1NameTextBox").Text
                         Wizard(("Competitor1TextBox", "Ropes Inc"))(f)
                     End Sub)

        Assert.Equal("Marine Rope", shownAgain)
        Dim workbook As SpreadsheetGear.IWorkbook = PlanWorkbook(plan)
        Assert.Equal("Harbour Traders", workbook.Worksheets("Client Overview").Cells("Company").Value)
        ' The product count lands in D3 as text, and the revenue lands in a named cell as the
        ' number 55000.
        Assert.Equal("6", CStr(workbook.Worksheets("Product Overview").Cells("D3").Value))
        Assert.Equal(55000.0, workbook.Worksheets("Product Overview").Cells("Prodct1Revenue").Value)
        Assert.Equal("Ropes Inc", workbook.Worksheets("Competitor Positioning").Cells("C10").Value)
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub EachPictureTileOpensItsPartOfThePlan()
        ' Cancelling the wizard leaves the new plan open on the Easy Interface.
        NewPlan(Sub(f) DialogDriver.Click("CancelButton")(f))
        Dim easy As frmEasyInterface = Child(Of frmEasyInterface)()
        Dim clickTile = Sub(tile As String) GetType(frmEasyInterface).GetMethod(tile & "_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(easy, {easy, EventArgs.Empty})
        ' The tiles must not overlap: each left tile ends at or before the next one starts.
        Assert.True(easy.PicPanel2.Right <= easy.PicPanel3.Left AndAlso easy.PicPanel5.Right <= easy.PicPanel6.Left)

        For Each tile In {("PicPanel2", "Business Plan"), ("PicPanel3", "Milestones"), ("PicPanel4", "Financials"), ("PicPanel5", "Strategic Overview")}
            ' Each tile opens Write the Plan showing only its own group, with no dialog scripted.
            RunAnswering(Sub() clickTile(tile.Item1))
            Assert.Equal({tile.Item2}, WritePlanGroups())
        Next
        Dim opened As Form = Nothing
        ' The sixth tile opens the New/Open window modally; it is captured and closed here.
        RunAnswering(Sub() clickTile("PicPanel6"), Sub(f)
                                                        opened = f
                                                        f.Close()
                                                    End Sub)

        Assert.IsType(Of frmNewOpen)(opened)
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub GroupButtonsOpenWriteThePlanOnTheirGroupShowingAsManyProductRowsAsThePlanHas()
        NewPlan(Sub(f) DialogDriver.Click("CancelButton")(f))

        For Each button As ToolStripButton In {m_Parent.BusinessPlanToolStripButton, m_Parent.MilestonesToolStripButton, m_Parent.FinancialsToolStripButton, m_Parent.StrategicOverviewToolStripButton}
            RunAnswering(AddressOf button.PerformClick)
            ' The tree shows exactly one group, named by the button's text.
            Assert.Equal({button.Text}, WritePlanGroups())
        Next

        Dim products As SpreadsheetGear.IWorksheet = Child(Of frmMain)().WorkbookView1.ActiveWorkbook.Worksheets("Product Overview")
        ' With the template's own product count, row 13 is the last product row shown and row 14
        ' is hidden.
        Assert.False(products.Cells("B13").EntireRow.Hidden)
        Assert.True(products.Cells("B14").EntireRow.Hidden)
        Assert.Empty(m_Unexpected)
    End Sub

    <Fact>
    Public Sub ProductCountAcceptedIntoD3ShowsThatManyProductRows()
        NewPlan(Sub(f) DialogDriver.Click("CancelButton")(f))
        RunAnswering(AddressOf m_Parent.StrategicOverviewToolStripButton.PerformClick)
        Dim writer As frmMain = Child(Of frmMain)()
        ' Moving the combo to Product Overview runs inside RunAnswering, so any box it raises is
        ' noted.
        RunAnswering(Sub() writer.navigationToolStripComboBox.SelectedIndex = writer.navigationToolStripComboBox.Items.Cast(Of String)().ToList().FindIndex(Function(item) item.Trim() = "Product Overview"))
        Dim products As SpreadsheetGear.IWorksheet = writer.WorkbookView1.ActiveWorksheet
        ' Entering 3 into D3 through the writer's text box and Accept button leaves B12 as the
        ' last shown row, one row fewer than the template's own count showed (B13).
        products.Cells("D3").Select()
        writer.RichTextBox1.Text = "3"
        writer.AcceptTextButton.PerformClick()

        Assert.False(products.Cells("B12").EntireRow.Hidden)
        Assert.True(products.Cells("B13").EntireRow.Hidden)
        Assert.Empty(m_Unexpected)
    End Sub
End Class
