' Exercises the Report menu of the main plan window through xUnit facts, each on a fresh instance
' of this class. The constructor sets up the QA module state, a copied global INI, the company
' details, style and report folders beside the test host, and a temp copy of the sample plan. It
' then opens the Easy Interface and main forms as MDI children and runs their Load handlers by
' reflection. Tests click menu items through ClickWith, which gives a DialogDriver an ordered list
' of steps for the modal windows that open; spare Answer steps record message boxes into
' m_Messages and close them. Assertions read the plan database through Plan, the editor's Data and
' Tag, or files written to disk.
Imports System.Reflection
Imports System.Windows.Forms
Imports QAProduct

''' <summary>
''' The Report menu of Write the Plan (frmMain) on a temp copy of the shipped plan template, opened
''' the way the program opens it: Easy Interface loads the plan, frmMain loads it as an MDI child.
''' The menu items are clicked; the modal windows they open are answered by a DialogDriver.
''' </summary>
<Collection("UI")>
Public Class ReportJobTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID makes this folder unique to each instance, so the plan copy and exported files never
    ''' mix between tests; Dispose deletes it.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    ''' <summary>
    ''' These three folders sit beside Application.StartupPath and are not unique per instance, so
    ''' two live fixtures would overwrite and delete each other's copies; tests in one xUnit
    ''' collection run one at a time.
    ''' </summary>
    Private ReadOnly m_StylesDir As String = Path.Combine(Application.StartupPath, "Styles_Fly")
    Private ReadOnly m_MasterStylesDir As String = Path.Combine(Application.StartupPath, "Styles_MRTF")
    ''' <summary>
    ''' Created empty in the constructor and deleted in Dispose, which is why the caching test can
    ''' expect exactly one .rtf file here.
    ''' </summary>
    Private ReadOnly m_ReportDir As String = Path.Combine(Application.StartupPath, "TempGenReport")
    Private ReadOnly m_Parent As MDIParent1
    Private ReadOnly m_Easy As New frmEasyInterface
    Private ReadOnly m_Main As New frmMain
    ' Message boxes shown while a menu item ran: "caption: text".
    Private ReadOnly m_Messages As New List(Of String)

    ''' <summary>
    ''' Order matters: the Module1 names and the INI must be set before the client details are
    ''' stored and before the MDI parent is built, and the parent needs a handle before the children
    ''' are shown.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        ' What Module1.Main and the splash screen set up for QA before any window opens.
        Module1.IsNewPiracy = True
        Module1.PSettingsINIFileName = "NPSettings_QA.ini"
        Module1.SettingsINIFileName = "Settings_QA.ini"
        Module1.ProdFileExt = ".qaf"
        Module1.ProdSampleManualPDF = "SampleManual_QA.pdf"
        ' The global INI is copied into the temp folder, so clsGlobalINI works on a file that
        ' Dispose removes with the folder.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Global.ini"), Path.Combine(m_Folder, "Global.ini"))
        Module1.GlobalINIInst = New clsGlobalINI(Path.Combine(m_Folder, "Global.ini"))
        ' The company details the first start asks for.
        Using details As New frmClientDetails
            ' The form is never shown; StoreBusiEntityDetailsInTable reads these boxes through
            ' ClientDetailsForm. The short name comes back later in the report line "Information
            ' Memorandum Prepared For: Abco".
            details.ClientCompNameTextBox.Text = "Abco Company"
            details.ClientCompNameShortTextBox.Text = "Abco"
            details.SalutationTextBox.Text = "Ms"
            details.FirstNameTextBox.Text = "Ann"
            details.LastNameTextBox.Text = "Lee"
            Dim user As New clsUserDetails
            user.ClientDetailsForm = details
            Assert.True(user.StoreBusiEntityDetailsInTable("CompanyDetails"))
        End Using
        ' The program reads report styles from, and caches reports in, folders beside the
        ' executable, which here is the test host.
        CopyFolder(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Styles_Fly"), m_StylesDir)
        CopyFolder(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Styles_MRTF"), m_MasterStylesDir)
        Directory.CreateDirectory(m_ReportDir)

        Dim plan As String = Path.Combine(m_Folder, "Plan.qaf")
        ' Every test writes to this copy, so the template in the test host's output folder keeps
        ' its original content.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), plan)
        m_Parent = New MDIParent1(Module1.PSettingsINIFileName)
        ' The parent's window exists but is not loaded (its Load starts the activation chain), so
        ' the children are not loaded by Show: their Load handlers are run here.
        GetType(Control).GetMethod("CreateHandle", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_Parent, Nothing)
        ' During setup the driver has only Answer, so any modal box raised while the forms load is
        ' recorded and closed.
        Using driver As New DialogDriver(AddressOf Answer)
            m_Easy.MdiParent = m_Parent
            m_Easy.IMDFilePath = plan
            m_Easy.Show()
            ' Show does not raise Load here, so the handler is called directly with the form as
            ' sender.
            RunHandler(m_Easy, "frmEasyInterface_Load")
            ' The first activation asks whether to insert sample text everywhere: No.
            RunHandler(m_Easy, "Timer2_Tick")
            m_Main.MdiParent = m_Parent
            ' The main form reuses the plan and substitution database instances that the Easy
            ' Interface opened, so Plan() reads the same database the UI writes.
            m_Main.IMDFileInst = m_Easy.IMDFileInst
            m_Main.SubsDbFileInst = m_Easy.SubsDbFileInst
            ' Tests rely on these starting values; the profile test later sets SelProfileID to 1
            ' after creating a matching profile row.
            m_Main.IMDFileInst.SelProfileID = -1
            m_Main.IMDFileInst.GrpFilterID = 0
            m_Main.Show()
            RunHandler(m_Main, "frmMain_Load")
        End Using
        ' Messages from setup are dropped, so each test asserts only on boxes raised by its own
        ' clicks.
        m_Messages.Clear()
    End Sub

    ''' <summary>
    ''' Child forms are disposed before their MDI parent, and the folders are deleted only after
    ''' every form holding their files is gone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Module1.IsNewPiracy = False
        m_Main.Dispose()
        m_Easy.Dispose()
        m_Parent.Dispose()
        Directory.Delete(m_StylesDir, True)
        Directory.Delete(m_MasterStylesDir, True)
        Directory.Delete(m_ReportDir, True)
        Directory.Delete(m_Folder, True)
    End Sub

    Private Shared Sub CopyFolder(source As String, target As String)
        ' GetFiles returns full paths that start with source. With source "C:\s" and file
        ' "C:\s\a\b.css", Substring(source.Length + 1) gives "a\b.css". This assumes source has no
        ' trailing separator, and it copies no empty folders.
        For Each f As String In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
            Dim copy As String = Path.Combine(target, f.Substring(source.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(copy))
            File.Copy(f, copy, True)
        Next
    End Sub

    Private Shared Sub RunHandler(form As Form, handler As String)
        ' Event handlers are private instance methods taking (sender, e); if the name is wrong,
        ' GetMethod returns Nothing and the Invoke call fails the test with an exception.
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, EventArgs.Empty})
    End Sub

    ''' <summary>Notes a message box's caption and text, then closes it (No/Cancel); leaves a progress window alone.</summary>
    Private Sub Answer(box As Form)
        ' Progress windows are left open, and nothing is added to m_Messages for them.
        If TypeOf box Is frmProgBar OrElse TypeOf box Is frmMergeProgress Then Return
        ' If the box's type has no msgbox_text field, the entry is just "caption: ".
        Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        m_Messages.Add(box.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(box))))
        box.Close()
    End Sub

    ''' <summary>
    ''' Clicks the item with the given steps for its modal windows, then enough Answer steps for
    ''' any message box; the click returns when every modal window has closed.
    ''' </summary>
    Private Sub ClickWith(item As ToolStripItem, ParamArray steps() As Action(Of Form))
        ' The given steps come first in the order their windows open, followed by five Answer
        ' steps for any message boxes after them.
        Dim all As New List(Of Action(Of Form))(steps)
        For i = 1 To 5
            all.Add(AddressOf Answer)
        Next
        Using driver As New DialogDriver(all.ToArray())
            item.PerformClick()
            ' Checked inside the Using, after PerformClick has returned and every step has run.
            Assert.Empty(driver.Errors)
        End Using
    End Sub

    ''' <summary>
    ''' A step for the report wizard: once its second load pass (run from its own timer, which
    ''' does not tick inside the driver's step) has enabled the buttons, does the work and clicks
    ''' the wizard's OK/Generate button.
    ''' </summary>
    Private Shared Function Wizard(work As Action(Of frmReportGenWizard2)) As Action(Of Form)
        Return Sub(f)
                   Dim wiz As frmReportGenWizard2 = CType(f, frmReportGenWizard2)
                   ' A Windows Forms timer ticks on the UI thread, and the modal wizard's message
                   ' loop pumps it, so the wizard is polled every 50 ms until GenButton is
                   ' enabled.
                   Dim poll As New Timer With {.Interval = 50}
                   AddHandler poll.Tick, Sub()
                                             If Not wiz.GenButton.Enabled Then Return
                                             ' Disposing the timer on the first tick that finds
                                             ' the button enabled makes the work and the click run
                                             ' only once.
                                             poll.Dispose()
                                             work(wiz)
                                             wiz.GenButton.PerformClick()
                                         End Sub
                   poll.Start()
               End Sub
    End Function

    Private Function Plan() As clsDatabase
        Return m_Main.IMDFileInst.DatabaseInst
    End Function

    ''' <summary>The user's answers: the sample text of Background and Quality Objectives; the rest stay blank.</summary>
    Private Sub AnswerTwoQuestions()
        Plan().ExecuteNonQuery("UPDATE UserText SET Answer = (SELECT Answer FROM DefaultText WHERE DefaultText.NodeID = UserText.NodeID) WHERE NodeID IN (3, 6)")
    End Sub

    Private Function GenerateOnTheFly() As String
        ' An empty work step accepts the wizard's defaults; the generated report is then read from
        ' the editor's Data.
        ClickWith(m_Main.GenerateReportToolStripMenuItem, Wizard(Sub(wiz) Return))
        Return m_Main.MTern.Data
    End Function

    <Fact>
    Public Sub MergeOptionIsStoredInThePlanAndReportContentsOnlyOfferedForMasterRtf()
        ' The plan opens with the on-the-fly merge option, and Report Contents is hidden.
        Assert.Equal(CheckState.Checked, m_Main.OnTheFlyToolStripMenuItem.CheckState)
        Assert.False(m_Main.ReportContentToolStripMenuItem.Available)

        m_Main.UsingMasterRTFToolStripMenuItem.PerformClick()
        Assert.Equal(2, CInt(Plan().ExecuteReader("SELECT pOption FROM MergeOption").Rows(0)(0)))
        Assert.Equal(CheckState.Unchecked, m_Main.OnTheFlyToolStripMenuItem.CheckState)
        Assert.True(m_Main.ReportContentToolStripMenuItem.Available)

        m_Main.OnTheFlyToolStripMenuItem.PerformClick()
        Assert.Equal(1, CInt(Plan().ExecuteReader("SELECT pOption FROM MergeOption").Rows(0)(0)))
        Assert.False(m_Main.ReportContentToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub HeaderFooterWizardSavesTheTextsAndTheGeneratedReportCarriesThem()
        AnswerTwoQuestions()
        ClickWith(m_Main.HeaderFooterToolStripMenuItem, Wizard(Sub(wiz)
                                                                   ' From this menu item the wizard opens on its first
                                                                   ' tab (index 0); Report Contents opens on 1 and
                                                                   ' Report Styles on 2.
                                                                   Assert.Equal(0, wiz.TabControl1.SelectedIndex)
                                                                   wiz.HDRTextBox.Text = "Quality Manual of"
                                                                   wiz.PgNumCheckBox.Checked = False
                                                                   wiz.FooterComboBox.SelectedIndex = 1
                                                               End Sub))
        ' Rows 1 to 3 take the three controls set above: ID 1 gets the header text, ID 2 gets
        ' CompanyFormat 1 from footer combo index 1, and ID 3 gets InsChecked 0 from the cleared
        ' page-number box.
        Dim header As DataRow = Plan().ExecuteReader("SELECT * FROM HDRFTRPgNum WHERE ID = 1").Rows(0)
        Assert.Equal("Quality Manual of", header("InsText"))
        Assert.Equal(1, CInt(Plan().ExecuteReader("SELECT CompanyFormat FROM HDRFTRPgNum WHERE ID = 2").Rows(0)(0)))
        Assert.Equal(0, CInt(Plan().ExecuteReader("SELECT InsChecked FROM HDRFTRPgNum WHERE ID = 3").Rows(0)(0)))

        Dim report As String = GenerateOnTheFly()
        Assert.Contains("Quality Manual of", report)
        ' With page numbers off, the generated RTF has no PAGE text.
        Assert.DoesNotContain("PAGE", report)
    End Sub

    <Fact>
    Public Sub HeaderFooterWizardOpensAProfileWhoseFooterWasCopiedWithoutText()
        ' The footer is off with no text when the plan's profile gets its copy of the rows.
        Plan().ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsChecked = 0, InsText = '' WHERE ID = 2")
        Plan().ExecuteNonQuery("CREATE TABLE [Profile] (ProfileID INTEGER NOT NULL PRIMARY KEY, ProfileName TEXT(50), ProfileOrder INTEGER, DefaultProfile BIT)")
        Plan().ExecuteNonQuery("INSERT INTO Profile VALUES (1, 'Auditors', 1, 1)")
        Plan().ExecuteNonQuery("CREATE TABLE [MasterRTFContentInst] (FileID INTEGER NOT NULL, FileOrder INTEGER, Included BIT, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (FileID, ProfileID))")
        m_Main.IMDFileInst.SelProfileID = 1
        Dim loaded As New List(Of String)
        ClickWith(m_Main.HeaderFooterToolStripMenuItem, Wizard(Sub(wiz)
                                                                   loaded.AddRange({wiz.HDRTextBox.Text, wiz.FTRTextBox.Text, wiz.PgNumCheckBox.Checked.ToString()})
                                                                   ' The copy is checked; a checked footer needs text.
                                                                   wiz.FTRCheckBox.Checked = False
                                                               End Sub))
        ' Clearing the footer box before OK means no blank-footer box appears, so no message is
        ' recorded.
        Assert.Empty(m_Messages)
        ' The wizard loaded the template header, an empty footer and a checked page-number box.
        Assert.Equal({"Information Memorandum Prepared For:", "", "True"}, loaded)
    End Sub

    <Fact>
    Public Sub HeaderWizardKeepsItselfOpenWhenTheHeaderIsOnButBlank()
        Dim wizardStillOpen As Boolean
        ' The first step fills the header with spaces and clicks Generate; the second takes the
        ' warning box, records it, notes whether the wizard is still visible, and then cancels the
        ' wizard.
        ClickWith(m_Main.HeaderFooterToolStripMenuItem, Wizard(Sub(wiz) wiz.HDRTextBox.Text = "   "),
                  Sub(box)
                      Answer(box)
                      wizardStillOpen = Application.OpenForms.OfType(Of frmReportGenWizard2)().Any(Function(w) w.Visible)
                      Application.OpenForms.OfType(Of frmReportGenWizard2)().First().CancelButton.PerformClick()
                  End Sub)
        Assert.Contains("Header text is blank.", m_Messages(0))
        Assert.True(wizardStillOpen)
        ' Cancelling left the stored header text as it was in the template.
        Assert.Equal("Information Memorandum Prepared For:", Plan().ExecuteReader("SELECT InsText FROM HDRFTRPgNum WHERE ID = 1").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ReportContentsOpensOnTheTemplateListAndPassesTheChosenFilesOn()
        ' Report Contents is available only under the master RTF option, as the first test shows.
        m_Main.UsingMasterRTFToolStripMenuItem.PerformClick()
        Dim page As Integer = -1
        Dim listed As New List(Of String)
        ClickWith(m_Main.ReportContentToolStripMenuItem, Wizard(Sub(wiz)
                                                                    page = wiz.TabControl1.SelectedIndex
                                                                    listed.AddRange(wiz.MasterRTFListView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "=" & i.Checked))
                                                                End Sub))
        Assert.Equal(1, page)
        Assert.Equal({"Group 1=True"}, listed)
        ' After OK, the chosen templates are held in the main form's RepGenMRTFDtTable rather than
        ' read from the plan database.
        Dim chosen As DataRow = m_Main.RepGenMRTFDtTable.Rows(0)
        Assert.Equal({1, 1}, {CInt(chosen("FileID")), CInt(chosen("FileOrder"))})
        Assert.True(CBool(chosen("Included")))
    End Sub

    <Fact>
    Public Sub ReportStylesListsTheShippedStyleAndStoresTheChoice()
        Dim page As Integer = -1
        ClickWith(m_Main.ReportStylesToolStripMenuItem, Wizard(Sub(wiz) page = wiz.TabControl1.SelectedIndex))
        Assert.Equal(2, page)
        Assert.Empty(m_Messages)
        ' Accepting the defaults stores the shipped style as the plan's one choice.
        Dim chosen As DataRow = Plan().ExecuteReader("SELECT * FROM Styles_Fly").Rows(0)
        Assert.Equal({"Plain", "Normal"}, {CStr(chosen("StyleTab")), CStr(chosen("StyleName"))})
    End Sub

    <Fact>
    Public Sub GeneratedReportHoldsTheAnsweredQuestionsInTreeOrderAndIsCached()
        AnswerTwoQuestions()
        Dim report As String = GenerateOnTheFly()

        Assert.Empty(m_Messages)
        Assert.Equal("Report", m_Main.MTern.Tag)
        ' LastIndexOf is used because headings can also appear earlier in the text, in the table
        ' of contents the test checks for, so the last match is the body heading.
        Dim background As Integer = report.LastIndexOf("Background")
        Dim founded As Integer = report.IndexOf("The business was founded in 2010")
        Dim objectives As Integer = report.LastIndexOf("Quality Objectives")
        Dim measured As Integer = report.IndexOf("Fewer than 1% of parts returned")
        ' The whole report is passed as the failure message so the order can be inspected.
        Assert.True(background >= 0 AndAlso background < founded AndAlso founded < objectives AndAlso objectives < measured, report)
        ' A question left unanswered does not appear in the report.
        Assert.DoesNotContain("Responsibilities", report)
        Assert.Contains("Table of Contents", report)
        Assert.Contains("Information Memorandum Prepared For: Abco", report)
        ' Single fails unless generating wrote exactly one cached report.
        Dim cached As String = Directory.GetFiles(m_ReportDir, "*.rtf").Single()
        Assert.Contains("The business was founded in 2010", File.ReadAllText(cached))
    End Sub

    <Fact>
    Public Sub MasterRtfReportHoldsTheAnswersAndTheBudgetNumbers()
        AnswerTwoQuestions()
        ' The plan's spreadsheet file is changed and saved before generating, so the master RTF
        ' merge must read the saved value; the profit line also depends on other cells in the
        ' sheet.
        Dim book As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook(m_Main.IMDFileInst.WorkSheetInst.SpreadsheetFilePath)
        book.Worksheets("Budget").Cells("B2").Value = 150000
        book.Save()
        m_Main.UsingMasterRTFToolStripMenuItem.PerformClick()

        Dim report As String = GenerateOnTheFly()
        Assert.Empty(m_Messages)
        Assert.Contains("The business was founded in 2010", report)
        Assert.Contains("Fewer than 1% of parts returned", report)
        Assert.Contains("Sales: 150000", report)
        Assert.Contains("Profit: 70000", report)
    End Sub

    <Fact>
    Public Sub GeneratingWithNoAnswerTellsTheUser()
        GenerateOnTheFly()
        ' With no answers, generation reports an error from PopulateTocWindow in a message box.
        Assert.Contains(m_Messages, Function(m) m.StartsWith("Error in PopulateTocWindow"))
    End Sub

    <Fact>
    Public Sub ExportWritesTheReportAsRtfAndPdfFailsWithAMessageWithoutThePdf995Printer()
        AnswerTwoQuestions()
        GenerateOnTheFly()
        Dim rtf As String = Path.Combine(m_Folder, "Manual.rtf")
        ' Two steps: OK on the export options with RTF left selected, then the file dialog
        ' answered with the target path.
        ClickWith(m_Main.ExportReportToolStripMenuItem, Sub(f) CType(f, frmExportTocWin).btnOK.PerformClick(), DialogDriver.ChooseFile(rtf))
        Assert.Contains("The business was founded in 2010", File.ReadAllText(rtf))

        m_Messages.Clear()
        Dim pdf As String = Path.Combine(m_Folder, "Manual.pdf")
        ClickWith(m_Main.ExportReportToolStripMenuItem,
                  Sub(f)
                      Dim options As frmExportTocWin = CType(f, frmExportTocWin)
                      options.PDFRadioButton.Checked = True
                      options.btnOK.PerformClick()
                  End Sub, DialogDriver.ChooseFile(pdf))
        ' PDF export needs a printer setting file; without it exactly one message is shown and no
        ' file is written.
        Assert.Equal({"Error in SaveReportAsPDF: Setting file does not exist."}, m_Messages)
        Assert.False(File.Exists(pdf))
    End Sub

    <Fact>
    Public Sub PreviousReportOpensInTheEditorForExport()
        AnswerTwoQuestions()
        GenerateOnTheFly()
        m_Main.CloseReportToolStripButton.PerformClick()
        Assert.False(m_Main.ExportReportToolStripMenuItem.Enabled)

        ClickWith(m_Main.ViewPreviousReportsToolStripMenuItem,
                  Sub(f)
                      Dim list As ListView = CType(f, frmPrevReports).PrevRepListView
                      ' The first listed report is the one cached by the generation above.
                      list.Items(0).Selected = True
                      CType(f, frmPrevReports).btnOK.PerformClick()
                  End Sub)
        Assert.Contains("The business was founded in 2010", m_Main.MTern.Data)
        Assert.True(m_Main.ExportReportToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub MasterTemplateOpensInTheEditorFromTheTemplateManager()
        ' EditButton opens the first stored template in the editor, which marks it with the
        ' "RTemplate" tag instead of "Report".
        ClickWith(m_Main.MasterReportTemplatertfAdminToolStripMenuItem,
                  Sub(f)
                      Dim manager As frmImportMultiMRTFToMDB = CType(f, frmImportMultiMRTFToMDB)
                      manager.MasterRTFListView.Items(0).Selected = True
                      manager.EditButton.PerformClick()
                  End Sub)
        Assert.Empty(m_Messages)
        Assert.Equal("RTemplate", m_Main.MTern.Tag)
        Assert.Contains("Quality Manual", m_Main.MTern.Data)
    End Sub

End Class
