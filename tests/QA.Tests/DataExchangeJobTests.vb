' Drives the program's export, import, spreadsheet update and report template dialogs end to end,
' then checks what each one leaves in a workbook file or in the plan database. Each test copies
' the shipped plan into its own temp folder, and the fixture's frmMain is an MDI child of an
' MDIParent1 built from the QA settings file. A DialogDriver answers each modal form in turn: the
' first step fills in the dialog, the second reads the closing message box and closes both forms,
' and two CloseBox steps take any further boxes. Results are read back afterwards with NPOI,
' SpreadsheetGear or SQL on the plan. Being in the "UI" collection, these tests do not run in
' parallel with each other.
Imports System.Reflection
Imports System.Windows.Forms
Imports QAProduct
Imports SubSystems.TE

''' <summary>
''' The data exchange jobs (File > Export/Import and the admin spreadsheet and report template
''' managers) run through their own dialogs on a temp copy of the shipped plan template, loaded into
''' frmMain the way File > Open loads it; modal steps are answered by a DialogDriver.
''' </summary>
<Collection("UI")>
Public Class DataExchangeJobTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID-named folder for every test instance, so plan copies and exported workbooks
    ''' never meet across tests.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly m_Parent As New MDIParent1("NPSettings_QA.ini")
    Private ReadOnly m_Main As New frmMain

    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        ' Made a child here, before any test loads a plan into the form.
        m_Main.MdiParent = m_Parent
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The child form goes before its MDI parent; the folder goes last, recursively, taking the
        ' plan copy and every workbook a test wrote.
        m_Main.Dispose()
        m_Parent.Dispose()
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>The plan set in frmMain on its whole tree with its workbook open, as File > Open leaves it, and the scratch editor frmMain's Load makes.</summary>
    Private Function OpenPlan() As clsIMDFile
        ' The target name is fixed, so this can run only once per test: File.Copy without
        ' overwrite throws if Plan.qaf already exists.
        Dim copy As String = Path.Combine(m_Folder, "Plan.qaf")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), copy)
        ' frmMain is never shown here, so its Load never runs; the scratch Tern is made by hand,
        ' given a handle by CreateControl, and written into the private m_TempTern field by
        ' reflection.
        Dim scratch As New Tern
        scratch.CreateControl()
        GetType(frmMain).GetField("m_TempTern", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_Main, scratch)
        Dim plan As New clsIMDFile(copy)
        plan.ParentForm = m_Main
        plan.SelProfileID = -1
        m_Main.IMDFileInst = plan
        ' The worksheet needs the plan's database before OpenSpreadsheetFile; a False result fails
        ' the test here rather than later inside a dialog.
        plan.WorkSheetInst.DatabaseInst = plan.DatabaseInst
        Assert.True(plan.WorkSheetInst.OpenSpreadsheetFile())
        Return plan
    End Function

    Private Shared Function Grid(f As Form) As DataGridView
        ' Find searches at any depth and takes the first match, throwing if there is none.
        Return DialogDriver.Find(Of DataGridView)(f, "DataGridView1")
    End Function

    ''' <summary>Closes a further message box that a failing job shows after its first one.</summary>
    Private Shared Sub CloseBox(box As Form)
        ' Given twice as the last driver steps, so up to two extra modal boxes are closed instead
        ' of waiting for a click.
        box.Close()
    End Sub

    ''' <summary>The text of a message box as Mono's MessageBox form holds it.</summary>
    Private Shared Function MessageText(box As Form) As String
        ' GetField returns Nothing when the form has no msgbox_text field, and the GetValue call
        ' then throws.
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>
    ''' File > Export/Import > Export Sheets without Office: every group ticked, Next, the target
    ''' file, Export; returns the message the export ends with. Given handedOn, the program's
    ''' message loop then runs on until that file appears, as the dialog hands the export on from
    ''' its timer after it has closed.
    ''' </summary>
    Private Function ExportAll(target As String, Optional handedOn As String = Nothing) As String
        ' Stays Nothing if no box is ever shown, which then fails the caller's Assert.Equal.
        Dim message As String = Nothing
        Using dlg As New frmExportSheets,
              driver As New DialogDriver(
                Sub(f)
                    ' Column 2 takes the tick; every listed group is set True before the first
                    ' Next.
                    For Each row As DataGridViewRow In Grid(f).Rows
                        row.Cells(2).Value = True
                    Next
                    ' The first Next runs at once and moves to the page that holds SaveLocTextBox.
                    DialogDriver.Click("NextButton")(f)
                    DialogDriver.Find(Of TextBox)(f, "SaveLocTextBox").Text = target
                    ' The last click is posted to run after this step returns, so the driver's
                    ' timer is free to answer the modal message box the export shows.
                    f.BeginInvoke(Sub() DialogDriver.Click("NextButton")(f))
                End Sub,
                Sub(box)
                    ' The second modal form is the closing message box: its text is kept, then the
                    ' box and the dialog are closed so ShowDialog returns.
                    message = MessageText(box)
                    box.Close()
                    dlg.Close()
                End Sub,
                AddressOf CloseBox, AddressOf CloseBox)
            dlg.pMainForm = m_Main
            dlg.InitTabPageIndex = 0
            dlg.ShowDialog()
            ' With handedOn given, the message loop is pumped every 20 ms after the dialog closes
            ' until that file exists, for at most 20 seconds; with Nothing the loop ends at once.
            Dim until As Date = Now.AddSeconds(20)
            While handedOn IsNot Nothing AndAlso Not File.Exists(handedOn) AndAlso Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            ' Errors holds any exception a scripted step threw; an empty list means every step ran
            ' without throwing.
            Assert.Empty(driver.Errors)
        End Using
        Return message
    End Function

    <Fact>
    Public Sub ExportWritesAWorkbookWithTheTableOfContentsTheSheetsAndTheAnswers()
        Dim plan As clsIMDFile = OpenPlan()
        ' Node 3's answer is set before the export, so the Background sheet's second text box must
        ' carry this text.
        plan.DatabaseInst.ExecuteNonQuery("UPDATE UserText SET Answer = '{\rtf1 Started in 1999 in a garage.\par}' WHERE NodeID = 3")
        Dim target As String = Path.Combine(m_Folder, "Exp_Plan.xls")
        Assert.Equal("Exported successfully!", ExportAll(target))
        Using stream As New FileStream(target, FileMode.Open, FileAccess.Read)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook(stream)
            ' Rows 3 and 4 of the contents sheet hold a group name in column 2 and, one row down
            ' and one column in, its question's sheet name.
            Assert.Equal("Table of Content", book.GetSheetName(0))
            Dim toc As NPOI.SS.UserModel.ISheet = book.GetSheet("Table of Content")
            Assert.Equal("Company Overview", toc.GetRow(3).GetCell(2).StringCellValue)
            Assert.Equal("Background", toc.GetRow(4).GetCell(3).StringCellValue)
            Dim index As NPOI.SS.UserModel.ISheet = book.GetSheet("IndexTable")
            Assert.True(book.IsSheetVeryHidden(book.GetSheetIndex(index)))
            ' Rows 1 to 5 of the very hidden IndexTable give sheet name, node ID and node type;
            ' for example row 1 reads Background|3|RTF, the node updated above, and Budget is node
            ' 9 of type WS.
            Dim indexRows = Enumerable.Range(1, 5).Select(Function(r) index.GetRow(r).GetCell(1).StringCellValue & "|" & index.GetRow(r).GetCell(2).NumericCellValue & "|" & index.GetRow(r).GetCell(4).StringCellValue)
            Assert.Equal({"Background|3|RTF", "Products and Services|4|RTF", "Quality Objectives|6|RTF", "Responsibilities|7|RTF", "Budget|9|WS"}, indexRows)
            ' The text boxes on an RTF sheet come question first, then the answer as plain text.
            Dim texts = CType(book.GetSheet("Background").DrawingPatriarch, NPOI.HSSF.UserModel.HSSFPatriarch).Children.OfType(Of NPOI.HSSF.UserModel.HSSFTextbox)().Select(Function(t) t.String.String.Trim()).ToArray()
            Assert.Equal({"How did the business start, and where does it stand today?", "Started in 1999 in a garage."}, texts)
            Assert.False(book.IsSheetHidden(book.GetSheetIndex("Budget")) OrElse book.IsSheetVeryHidden(book.GetSheetIndex("Budget")))
            ' The worksheet node is exported visible, with a print area of A1:B4.
            Assert.Equal("Budget!$A$1:$B$4", book.GetPrintArea(book.GetSheetIndex("Budget")))
        End Using
    End Sub

    ''' <summary>
    ''' Export Sheets to its end: after "Exported successfully!" the workbook is handed to the
    ''' system's opener (an xdg-open put first on PATH that notes its argument) and the program's
    ''' message loop goes on with no exception out of the dialog's timer.
    ''' </summary>
    <Fact>
    Public Sub ExportSheetsHandsTheWorkbookToTheSystemAndTheProgramGoesOn()
        OpenPlan()
        Dim target As String = Path.Combine(m_Folder, "Exp_Plan.xls")
        Dim handed As String = Path.Combine(m_Folder, "handed")
        Dim opener As String = Path.Combine(m_Folder, "xdg-open")
        ' The script writes its first argument to a .tmp file and then renames it, so the handed
        ' file only appears once complete and the wait loop never reads a partial write.
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & handed & ".tmp' && mv '" & handed & ".tmp' '" & handed & "'" & vbLf)
        Process.Start("chmod", "+x " & opener).WaitForExit()
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The temp folder goes first on PATH, colon-separated as on Unix, so a lookup of xdg-open
        ' finds the script; Finally restores PATH even if the export assertion fails.
        Environment.SetEnvironmentVariable("PATH", m_Folder & ":" & searchPath)
        Try
            Assert.Equal("Exported successfully!", ExportAll(target, handed))
        Finally
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try
        ' Trim drops the newline that echo adds.
        Assert.Equal(target, File.ReadAllText(handed).Trim())
    End Sub

    <Fact>
    Public Sub ImportOfAnExportedWorkbookTakesTheChangedAnswerIntoThePlan()
        Dim plan As clsIMDFile = OpenPlan()
        Dim exported As String = Path.Combine(m_Folder, "Exp_Plan.xls")
        Assert.Equal("Exported successfully!", ExportAll(exported))
        Dim changed As String = Path.Combine(m_Folder, "Changed.xls")
        Using source As New FileStream(exported, FileMode.Open, FileAccess.Read)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook(source)
            ' ElementAt(1) is the answer box, after the question; the edited book is saved under a
            ' new name.
            Dim answer = CType(book.GetSheet("Products and Services").DrawingPatriarch, NPOI.HSSF.UserModel.HSSFPatriarch).Children.OfType(Of NPOI.HSSF.UserModel.HSSFTextbox)().ElementAt(1)
            answer.String = New NPOI.HSSF.UserModel.HSSFRichTextString("Quality audits every spring.")
            Using target As New FileStream(changed, FileMode.Create)
                book.Write(target)
            End Using
        End Using

        Dim message As String = Nothing
        Dim listed As Boolean
        Using dlg As New frmImportSheets,
              driver As New DialogDriver(
                Sub(f)
                    ' The step only sets the path and starts the dialog's Timer2; the group list
                    ' is handled when Panel2 becomes visible, through the handler added below.
                    dlg.ImpFilePathTextBox.Text = changed
                    dlg.Timer2.Enabled = True
                End Sub,
                Sub(box)
                    message = MessageText(box)
                    box.Close()
                    dlg.Close()
                End Sub,
                AddressOf CloseBox, AddressOf CloseBox)
            ' VisibleChanged fires on hide as well as show; the listed flag makes the handler act
            ' only on the first time Panel2 is visible, so Next is never clicked twice over.
            AddHandler dlg.Panel2.VisibleChanged,
                Sub()
                    If listed OrElse Not dlg.Panel2.Visible Then Return
                    listed = True
                    For Each row As DataGridViewRow In dlg.DataGridView1.Rows
                        row.Cells(2).Value = True
                    Next
                    dlg.NextButton.PerformClick()
                    ' The second Next is posted so it runs after this handler has returned.
                    dlg.BeginInvoke(Sub() dlg.NextButton.PerformClick())
                End Sub
            dlg.pForm = m_Main
            dlg.WorkbookView1 = m_Main.WorkbookView1
            dlg.InitTabPageIndex = 0
            dlg.ShowDialog()
            Assert.Empty(driver.Errors)
        End Using
        Assert.Equal("Imported successfully!", message)
        ' Node 4 is the Products and Services sheet in the IndexTable checked above; Contains
        ' checks only the text itself, whatever surrounds it in the stored answer.
        Dim stored As String = CStr(plan.DatabaseInst.ExecuteReader("SELECT Answer FROM UserText WHERE NodeID = 4").Rows(0)(0))
        Assert.Contains("Quality audits every spring.", stored)
    End Sub

    <Fact>
    Public Sub MainSpreadsheetUpdateStoresTheChosenWorkbookProtectedInThePlan()
        ' No OpenPlan here, since this dialog takes the plan's path through IMDFilePath.
        Dim copy As String = Path.Combine(m_Folder, "Plan.qaf")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), copy)
        Dim workbook As String = Path.Combine(m_Folder, "Master.xls")
        Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook
        ' A one-sheet, one-cell workbook whose single value is checked after it comes back out of
        ' the plan.
        book.CreateSheet("Cash Flow").CreateRow(0).CreateCell(0).SetCellValue("Opening balance")
        Using target As New FileStream(workbook, FileMode.Create)
            book.Write(target)
        End Using

        Dim message As String = Nothing
        Dim result As DialogResult
        Using dlg As New frmImportXLSToMDB,
              driver As New DialogDriver(
                Sub(f)
                    dlg.XLSTextBox.Text = workbook
                    ' Posted so the message box the update shows is answered by the driver's
                    ' timer.
                    f.BeginInvoke(Sub() dlg.UpdateButton.PerformClick())
                End Sub,
                Sub(box)
                    message = MessageText(box)
                    box.Close()
                    dlg.Close()
                End Sub,
                AddressOf CloseBox, AddressOf CloseBox)
            dlg.MDIParent1Form = m_Parent
            dlg.IMDFilePath = copy
            result = dlg.ShowDialog()
            Assert.Empty(driver.Errors)
        End Using
        Assert.Equal("Updated successfully!", message)
        Assert.Equal(DialogResult.OK, result)

        ' Opened afresh from the file after the dialog closed, so what is read is what the dialog
        ' stored.
        Dim plan As New clsIMDFile(copy)
        Dim storedPath As String = Nothing
        Dim storedName As String = Nothing
        ' The call fills storedPath with a file written from the stored bytes and storedName with
        ' the name stored beside them.
        Assert.True(plan.DatabaseInst.ReadXLSFromAccessAsBLOB(storedPath, storedName))
        Assert.Equal("Master.xls", storedName)
        Dim stored As SpreadsheetGear.IWorkbook = SpreadsheetGear.Factory.GetWorkbook(storedPath)
        Assert.Equal("Opening balance", CStr(stored.Worksheets("Cash Flow").Cells(0, 0).Value))
        ' The workbook goes into the plan with its sheet contents protected.
        Assert.True(stored.Worksheets("Cash Flow").ProtectContents)
    End Sub

    <Fact>
    Public Sub MasterReportTemplateAddedAndMovedUpIsStoredFirstWithItsContent()
        Dim copy As String = Path.Combine(m_Folder, "Plan.qaf")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), copy)
        Dim plan As New clsIMDFile(copy)
        plan.SelProfileID = -1
        Dim template As String = Path.Combine(m_Folder, "Scope.rtf")
        File.WriteAllText(template, "{\rtf1 Scope of the system\par}")

        Dim failure As String = Nothing
        Using dlg As New frmImportMultiMRTFToMDB(plan),
              driver As New DialogDriver(
                Sub(f)
                    dlg.GrpTextBox.Text = "Scope"
                    dlg.FNameTextBox.Text = "Scope.rtf"
                    ' Tag carries the full path to read, while the text box shows only the file
                    ' name.
                    dlg.FNameTextBox.Tag = template
                    ' Add, Up and OK are posted to run after the step returns; Up moves the new
                    ' entry above the template's own.
                    f.BeginInvoke(Sub()
                                      dlg.AddButton.PerformClick()
                                      dlg.UpButton.PerformClick()
                                      dlg.OKButton.PerformClick()
                                  End Sub)
                End Sub,
                Sub(box)
                    failure = MessageText(box)
                    box.Close()
                    dlg.Close()
                End Sub,
                AddressOf CloseBox, AddressOf CloseBox)
            dlg.MDIParent1Form = m_Parent
            dlg.ShowDialog()
            Assert.Empty(driver.Errors)
        End Using
        ' Nothing here means no message box appeared, which is how this dialog ends on success.
        Assert.Null(failure)

        Dim stored As DataTable = plan.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent ORDER BY FileOrder")
        ' Sorted by FileOrder: Scope.rtf is now 1 and the template's Title.rtf in Group 1 has
        ' moved down to 2.
        Assert.Equal({"Scope|Scope.rtf|1", "Group 1|Title.rtf|2"}, stored.Rows.Cast(Of DataRow)().Select(Function(r) r("SecGroup") & "|" & r("FileName") & "|" & r("FileOrder")))
        ' The stored Content bytes begin with the text of the file that was added.
        Assert.StartsWith("{\rtf1 Scope of the system\par}", Text.Encoding.ASCII.GetString(CType(stored.Rows(0)("Content"), Byte())))
    End Sub

End Class
