Imports System.Globalization
''' <summary>
''' Wizard dialog that loads business details from a details table, and the rest from cells and
''' named ranges of several worksheets, into its pages. The user steps through the pages with Back
''' and Next, and on Finish the values are written back to the same table and cells. Callers must
''' set MDIParent1Form, IMDFileInst and isNewWizardFile before the form loads, because Load reads
''' all three. Each input keeps its last accepted value in Tag, so its Leave handler can restore it
''' when new input is rejected.
''' </summary>
Public Class frmMPWizard
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Supplies the database used for client details and profiles. It may also supply an existing
    ''' clsWorkSheet whose workbook view this form then shares.
    ''' </summary>
    Private m_IMDFileInst As clsIMDFile
    ''' <summary>
    ''' The view whose ActiveWorkbook is read and written. It is either a private view built from
    ''' the stored spreadsheet, or the view of the file's existing clsWorkSheet; in the second case
    ''' every cell write lands in that shared workbook.
    ''' </summary>
    Private m_WorkbookView1 As SpreadsheetGear.Windows.Forms.WorkbookView
    ''' <summary>
    ''' The spreadsheet file the workbook is saved to on Finish and deleted from on close, whichever
    ''' setter branch filled it.
    ''' </summary>
    Private m_TempSpreadSheetFilePath As String
    Private m_MDIParent1Form As MDIParent1
    Private m_WorkSheetInst As clsWorkSheet
    ''' <summary>
    ''' Currency format for the revenue boxes: en-AU with zero decimal digits, so the Integer 15000
    ''' shows as "$15,000".
    ''' </summary>
    Private m_nfi As NumberFormatInfo
    ''' <summary>
    ''' ProfileID of the last clicked profile node, or -1 when no node has been clicked since Load.
    ''' </summary>
    Private m_SelProfileID As Integer
    ''' <summary>
    ''' Set from the Profile table queries at the end of InitDataFromSpreadSheet; that method shows
    ''' which case gives which value.
    ''' </summary>
    Private m_ProfileExists As Boolean
    ''' <summary>
    ''' When True, the start year defaults to the current year and the historical year is derived
    ''' from it, instead of both being read from the workbook.
    ''' </summary>
    Private m_isNewWizardFile As Boolean
    ''' <summary>
    ''' Read during loading, so it must be assigned before the form is shown.
    ''' </summary>
    Public Property isNewWizardFile() As Boolean
        Get
            Return m_isNewWizardFile
        End Get
        Set(ByVal value As Boolean)
            m_isNewWizardFile = value
        End Set
    End Property

    ''' <summary>
    ''' Read by the caller after the dialog closes to learn the chosen profile; -1 means no node was
    ''' clicked.
    ''' </summary>
    Public ReadOnly Property SelProfileID() As Integer
        Get
            Return m_SelProfileID
        End Get
    End Property

    ''' <summary>
    ''' Must be set before Load. ProdTitle supplies the window title and the message box captions,
    ''' and ActivationInst decides which details table is used.
    ''' </summary>
    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning the file also chooses the workbook. If the file has no clsWorkSheet yet, the
    ''' spreadsheet stored in its database is opened in a new private view. Otherwise the existing
    ''' view, sheet object and file path are all shared with the rest of the program.
    ''' </summary>
    Public WriteOnly Property IMDFileInst() As clsIMDFile
        Set(ByVal value As clsIMDFile)
            m_IMDFileInst = value
            If m_IMDFileInst.WorkSheetInst Is Nothing = True Then
                Dim myWorkbook1 As SpreadsheetGear.IWorkbook
                Dim myFullFileName As String

                myFullFileName = String.Empty
                ' The new sheet object is kept in m_WorkSheetInst, whose SaveSpreadSheetFile is
                ' what UpdateSpreadSheet calls on Finish.
                m_WorkSheetInst = New clsWorkSheet
                m_WorkSheetInst.DatabaseInst = m_IMDFileInst.DatabaseInst
                m_WorkbookView1 = New SpreadsheetGear.Windows.Forms.WorkbookView
                ' The lock is held while the workbook is opened and attached. The Finally releases
                ' it even when reading or opening throws.
                m_WorkbookView1.GetLock()
                Try
                    ' The stored spreadsheet is read with m_TempSpreadSheetFilePath as the path
                    ' argument. A workbook is opened from that path, using the current culture,
                    ' only when the call returns True. If it returns False the view has no
                    ' workbook, so the worksheet reads in InitDataFromSpreadSheet throw into that
                    ' method's Catch after the names are loaded.
                    If m_IMDFileInst.DatabaseInst.ReadXLSFromAccessAsBLOB(m_TempSpreadSheetFilePath, myFullFileName, "") = True Then
                        myWorkbook1 = SpreadsheetGear.Factory.GetWorkbook(m_TempSpreadSheetFilePath, Globalization.CultureInfo.CurrentCulture)
                        m_WorkbookView1.ActiveWorkbook = myWorkbook1
                    End If

                Catch ex As Exception
                    ' The error is shown, not rethrown, so the setter returns and the form can
                    ' still open with whatever the view holds.
                    MessageBox.Show(ex.Message, "Error in IMDFileInst[Property]", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Finally
                    m_WorkbookView1.ReleaseLock()
                End Try
            Else
                ' Sharing the existing view means the wizard's cell writes, including the one made
                ' during loading, go into the workbook the program already has open.
                m_WorkbookView1 = m_IMDFileInst.WorkSheetInst.WorkbookView
                m_WorkSheetInst = m_IMDFileInst.WorkSheetInst
                ' The shared sheet object is pointed at this file's database again before the
                ' wizard uses it.
                m_WorkSheetInst.DatabaseInst = m_IMDFileInst.DatabaseInst
                ' The close handler deletes whatever path is held here, including this one taken
                ' from the shared sheet object.
                m_TempSpreadSheetFilePath = m_WorkSheetInst.SpreadsheetFilePath
            End If
        End Set
    End Property

    ''' <summary>
    ''' Runs on every close, whether from Finish, Cancel or the window's close box. The file is
    ''' deleted only if it exists, so a path that was never written is skipped.
    ''' </summary>
    Private Sub frmMPWizard_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If IO.File.Exists(m_TempSpreadSheetFilePath) = True Then
            Kill(m_TempSpreadSheetFilePath)
        End If
    End Sub
    Private Sub frmMPWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Preliminary Setup Wizard"
            ' Needs MDIParent1Form already set. If it is Nothing, this line throws, the Catch
            ' reports it, and all loading is skipped.
            TitleLabel.Text = m_MDIParent1Form.ProdTitle
            ' Tab headers are hidden, so Back and Next are the only way to change pages.
            TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
            TabPage1.BackColor = Color.FromArgb(191, 219, 255)
            TabPage2.BackColor = Color.FromArgb(191, 219, 255)
            TabPage3.BackColor = Color.FromArgb(191, 219, 255)
            TabPage4.BackColor = Color.FromArgb(191, 219, 255)
            TabPage5.BackColor = Color.FromArgb(191, 219, 255)
            TabPage6.BackColor = Color.FromArgb(191, 219, 255)
            TabPage7.BackColor = Color.FromArgb(191, 219, 255)
            ' Passing False ignores the machine's regional overrides, so the format is the same
            ' everywhere. The culture object created this way is writable, which allows the digit
            ' change on the next line.
            m_nfi = New CultureInfo("en-AU", False).NumberFormat
            ' Only Integers are formatted with it, so this just drops the ".00": 1234 shows as
            ' "$1,234".
            m_nfi.CurrencyDecimalDigits = 0
            TreeControl1.SetTreeControlStyle(CType(7, Crownwood.DotNetMagic.Controls.TreeControlStyles))
            TreeControl1.BorderStyle = CType(2, Crownwood.DotNetMagic.Controls.TreeBorderStyle)
            TreeControl1.AutoEdit = False
            TreeControl1.LineVisibility = CType(0, Crownwood.DotNetMagic.Controls.LineBoxVisibility)
            m_SelProfileID = -1
            ' Loading must follow the m_nfi setup, because the revenue values are formatted with
            ' it.
            InitDataFromSpreadSheet()
            ' The designer leaves index 4 selected. Moving to page 7 first makes the move to page
            ' 0 always a real change, so SelectionChanged runs and sets the step title and buttons
            ' for the first page.
            TabControl1.SelectedIndex = 7
            TabControl1.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in frmMPWizard_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Fills every page from two sources: the business names come from a details table, and
    ''' everything else comes from fixed cells and named ranges of four worksheets; the profile list
    ''' is built last. Each value goes into both Text and Tag, so Tag starts out as the fallback
    ''' value for the Leave handlers. The whole body runs under the view's lock, and one exception
    ''' stops the rest of the loading and is shown in a message box.
    ''' </summary>
    Private Sub InitDataFromSpreadSheet()
        m_WorkbookView1.GetLock()
        Try
            Dim myWorksheet As SpreadsheetGear.IWorksheet
            Dim myint As Integer
            Dim myrowState As DataRow
            Dim mydataTable As DataTable

            Dim myFontName As String
            Dim myFontSize As Integer
            Dim myProfileNode As Crownwood.DotNetMagic.Controls.Node
            Dim myRowIndex As Integer

            Try
                ' Both branches choose the table the same way. Consultant and ConsultantAuthor
                ' editions read ClientDetails from the file's own database, and all other editions
                ' read CompanyDetails from the global INI database. The branches differ only in
                ' where the current edition is read from.
                If IsNewPiracy = True Then
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                        mydataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                    Else
                        mydataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                    End If
                Else
                    If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Or MyAppInfo.CurProdEdition = ProductEdition.Consultant Then
                        mydataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                    Else
                        mydataTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                    End If
                End If
                ' Only the first row is used. An empty table throws here, and the Catch then skips
                ' every later page.
                FormalNameTextBox.Text = mydataTable.Rows(0).Item("BusiEntityName").ToString
                FormalNameTextBox.Tag = mydataTable.Rows(0).Item("BusiEntityName").ToString
                AbbNameTextBox.Text = mydataTable.Rows(0).Item("BusiEntityNameShort").ToString
                AbbNameTextBox.Tag = mydataTable.Rows(0).Item("BusiEntityNameShort").ToString
                'Fill in the month combobox first
                With StartMonthComboBox
                    ' The items are the strings "1" to "12", so the month stored in the workbook
                    ' must be selected by exact string match.
                    .Items.Clear()
                    .Items.Add("1")
                    .Items.Add("2")
                    .Items.Add("3")
                    .Items.Add("4")
                    .Items.Add("5")
                    .Items.Add("6")
                    .Items.Add("7")
                    .Items.Add("8")
                    .Items.Add("9")
                    .Items.Add("10")
                    .Items.Add("11")
                    .Items.Add("12")

                    'Get the linked spreadsheet view from the clsWorkSheet
                    myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Financial Options")
                    ' When the sheet exists, D6 gives the year and D8 the month. Each is floored
                    ' and turned into text, so a stored 7.0 becomes "7", which matches an item and
                    ' selects it.
                    If myWorksheet Is Nothing = False Then
                        'Tab1 starting year
                        If isNewWizardFile = True Then
                            ' New files start at the current year, and this value is also used
                            ' below to derive the historical year.
                            StartYearTextBox.Text = Today.Year
                            StartYearTextBox.Tag = Today.Year
                        Else
                            ' Flooring turns a stored 2023.0 into "2023" for the box and its Tag.
                            StartYearTextBox.Text = Math.Floor(myWorksheet.Cells.Item("D6").Value)
                            StartYearTextBox.Tag = Math.Floor(myWorksheet.Cells.Item("D6").Value)
                        End If

                        'Tab1 starting month
                        .SelectedItem = Math.Floor(myWorksheet.Cells.Item("D8").Value).ToString
                    End If
                End With

                'Fill in the number combobox
                With NoofProdComboBox
                    ' Items "1" to "18" are the product counts the wizard offers. D3 of Product
                    ' Overview is floored and matched against them as text, in the same way as the
                    ' month.
                    .Items.Clear()
                    .Items.Add("1")
                    .Items.Add("2")
                    .Items.Add("3")
                    .Items.Add("4")
                    .Items.Add("5")
                    .Items.Add("6")
                    .Items.Add("7")
                    .Items.Add("8")
                    .Items.Add("9")
                    .Items.Add("10")
                    .Items.Add("11")
                    .Items.Add("12")
                    .Items.Add("13")
                    .Items.Add("14")
                    .Items.Add("15")
                    .Items.Add("16")
                    .Items.Add("17")
                    .Items.Add("18")

                    'Populate the product names from the spreadsheet
                    myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Product Overview")
                    ' Cell values go straight into Text. An empty cell gives an empty box and a
                    ' Tag of Nothing.
                    If myWorksheet Is Nothing = False Then
                        'Tab2 get the number of products
                        .SelectedItem = Math.Floor(myWorksheet.Cells.Item("D3").Value).ToString

                        'Tab3 get the product names
                        'From Product tab!B10:B13, and put it in 4 textboxes
                        Prod1NameTextBox.Text = myWorksheet.Cells.Item("B10").Value
                        Prod1NameTextBox.Tag = myWorksheet.Cells.Item("B10").Value
                        Prod2NameTextBox.Text = myWorksheet.Cells.Item("B11").Value
                        Prod2NameTextBox.Tag = myWorksheet.Cells.Item("B11").Value
                        Prod3NameTextBox.Text = myWorksheet.Cells.Item("B12").Value
                        Prod3NameTextBox.Tag = myWorksheet.Cells.Item("B12").Value
                        Prod4NameTextBox.Text = myWorksheet.Cells.Item("B13").Value
                        Prod4NameTextBox.Tag = myWorksheet.Cells.Item("B13").Value

                        'Tab4 get the approximate revenue for each product
                        myint = myWorksheet.Cells.Item("Prodct1Revenue").Value
                        ' The cell value is converted to Integer before it is formatted, so an
                        ' empty cell shows "$0" and a fraction is rounded. Tag keeps the Integer,
                        ' not the text, so the Leave handlers can format it again.
                        Prod1RevenueTextBox.Text = myint.ToString("C", m_nfi)
                        Prod1RevenueTextBox.Tag = myint
                        ' The named ranges Prodct1Revenue, Prodct1Revenue2, Prodct1Revenue3 and
                        ' Prodct1Revenue4 map to products 1 to 4, in that order.
                        myint = myWorksheet.Cells.Item("Prodct1Revenue2").Value
                        Prod2RevenueTextBox.Text = myint.ToString("C", m_nfi)
                        Prod2RevenueTextBox.Tag = myint
                        myint = myWorksheet.Cells.Item("Prodct1Revenue3").Value
                        Prod3RevenueTextBox.Text = myint.ToString("C", m_nfi)
                        Prod3RevenueTextBox.Tag = myint
                        myint = myWorksheet.Cells.Item("Prodct1Revenue4").Value
                        Prod4RevenueTextBox.Text = myint.ToString("C", m_nfi)
                        Prod4RevenueTextBox.Tag = myint
                    End If
                End With

                'Tab5 get the product names for comparison
                'From Competitor tab!C9:C13 , into 5 textboxes
                myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Competitor Positioning")
                ' C9 holds the user's best-selling product and C10 to C13 hold the four
                ' competitors, giving five boxes.
                If myWorksheet Is Nothing = False Then
                    BestSellProdTextBox.Text = myWorksheet.Cells.Item("C9").Value
                    BestSellProdTextBox.Tag = myWorksheet.Cells.Item("C9").Value
                    Competitor1TextBox.Text = myWorksheet.Cells.Item("C10").Value
                    Competitor1TextBox.Tag = myWorksheet.Cells.Item("C10").Value
                    Competitor2TextBox.Text = myWorksheet.Cells.Item("C11").Value
                    Competitor2TextBox.Tag = myWorksheet.Cells.Item("C11").Value
                    Competitor3TextBox.Text = myWorksheet.Cells.Item("C12").Value
                    Competitor3TextBox.Tag = myWorksheet.Cells.Item("C12").Value
                    Competitor4TextBox.Text = myWorksheet.Cells.Item("C13").Value
                    Competitor4TextBox.Tag = myWorksheet.Cells.Item("C13").Value
                End If

                'Tab6 get the FY's Revenue GP and Profit
                'From Historical tab!D12 D15 D24, put into the three Revenue-Profit textboxes
                myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Historical Financials")
                If myWorksheet Is Nothing = False Then
                    'The year
                    If isNewWizardFile = True Then
                        ' For a new file the historical year is the start year minus 2; for
                        ' example, 2025 gives 2023. It is written into D9 straight away, so the
                        ' workbook changes even if the wizard is later cancelled.
                        FYLabel.Text = Convert.ToInt16(StartYearTextBox.Text) - 2
                        ' D9 is locked, so the sheet is unprotected and the cell unlocked only for
                        ' this write. The cell is then relocked and the sheet protected again with
                        ' the same password.
                        myWorksheet.Unprotect("9957")
                        myWorksheet.Cells.Item("D9").Locked = False
                        myWorksheet.Cells.Item("D9").Value = Convert.ToInt16(FYLabel.Text)
                        myWorksheet.Cells.Item("D9").Locked = True
                        myWorksheet.Protect("9957")
                    Else
                        ' Existing files show the year already stored in D9.
                        FYLabel.Text = myWorksheet.Cells.Item("D9").Value
                    End If

                    ' Revenue, gross profit and profit come from D12, D15 and D24. They are
                    ' converted and formatted like the product revenues.
                    myint = myWorksheet.Cells.Item("D12").Value
                    RevenueTextBox.Text = myint.ToString("C", m_nfi)
                    RevenueTextBox.Tag = myint
                    myint = myWorksheet.Cells.Item("D15").Value
                    GrossProfitTextBox.Text = myint.ToString("C", m_nfi)
                    GrossProfitTextBox.Tag = myint
                    myint = myWorksheet.Cells.Item("D24").Value
                    ProfitTextBox.Text = myint.ToString("C", m_nfi)
                    ProfitTextBox.Tag = myint
                End If

                'Tab7 
                myFontName = "Tahoma"
                myFontSize = 8
                ' Profiles are listed only when the file's database has a Profile table. Nodes are
                ' added in ProfileOrder order, each one showing ProfileName and carrying ProfileID
                ' in Tag for TreeControl1_Click.
                If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") = True Then
                    mydataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder ASC")
                    If mydataTable.Rows.Count > 0 Then
                        For myRowIndex = 0 To mydataTable.Rows.Count - 1
                            myrowState = mydataTable.Rows(myRowIndex)
                            myProfileNode = New Crownwood.DotNetMagic.Controls.Node(CType(myrowState("ProfileName"), System.String))
                            myProfileNode.NodeFont = New Font(myFontName, myFontSize)
                            myProfileNode.Tag = myrowState("ProfileID")
                            TreeControl1.Nodes.Add(myProfileNode)
                        Next

                        ' m_ProfileExists ends False when some row has DefaultProfile = True. It
                        ' ends True only when profiles exist but none is marked default. With no
                        ' table or no rows it is False.
                        mydataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile WHERE DefaultProfile = True")
                        If mydataTable.Rows.Count > 0 Then
                            m_ProfileExists = False
                        Else
                            m_ProfileExists = True
                        End If

                    Else
                        m_ProfileExists = False
                    End If
                Else
                    m_ProfileExists = False
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in InitDataFromSpreadSheet", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End Try
        Finally
            ' Released in the outer Finally so the lock is freed after the inner Catch has run as
            ' well.
            m_WorkbookView1.ReleaseLock()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the wizard's values back. The business names go through an UPDATE, then the values go
    ''' into cells of five worksheets, and finally the workbook is saved to
    ''' m_TempSpreadSheetFilePath. It runs under the view's lock, and an exception is shown and
    ''' stops the remaining writes, including the save.
    ''' </summary>
    Private Sub UpdateSpreadSheet()
        m_WorkbookView1.GetLock()
        Try
            Dim myWorksheet As SpreadsheetGear.IWorksheet
            Dim myint As Integer
            Dim mySQLColumnValue As String

            Try
                ' The edition choice mirrors InitDataFromSpreadSheet, so the names go back to the
                ' table they came from. Single quotes are doubled to keep each name inside its SQL
                ' string literal; for example, O'Neil becomes O''Neil. The statement has no WHERE
                ' clause, so every row of the table receives the names, while loading reads only
                ' row 0.
                If IsNewPiracy = True Then
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                        mySQLColumnValue = "UPDATE ClientDetails SET BusiEntityName = '" & Replace(Trim(FormalNameTextBox.Text), "'", "''") & "', BusiEntityNameShort = '" & Replace(Trim(AbbNameTextBox.Text), "'", "''") & "'"
                        m_IMDFileInst.DatabaseInst.ExecuteNonQuery(mySQLColumnValue)
                    Else
                        mySQLColumnValue = "UPDATE CompanyDetails SET BusiEntityName = '" & Replace(Trim(FormalNameTextBox.Text), "'", "''") & "', BusiEntityNameShort = '" & Replace(Trim(AbbNameTextBox.Text), "'", "''") & "'"
                        GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery(mySQLColumnValue)
                    End If
                Else
                    If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Or MyAppInfo.CurProdEdition = ProductEdition.Consultant Then
                        mySQLColumnValue = "UPDATE ClientDetails SET BusiEntityName = '" & Replace(Trim(FormalNameTextBox.Text), "'", "''") & "', BusiEntityNameShort = '" & Replace(Trim(AbbNameTextBox.Text), "'", "''") & "'"
                        m_IMDFileInst.DatabaseInst.ExecuteNonQuery(mySQLColumnValue)
                    Else
                        mySQLColumnValue = "UPDATE CompanyDetails SET BusiEntityName = '" & Replace(Trim(FormalNameTextBox.Text), "'", "''") & "', BusiEntityNameShort = '" & Replace(Trim(AbbNameTextBox.Text), "'", "''") & "'"
                        GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery(mySQLColumnValue)
                    End If
                End If

                ' Client Overview is not read during loading. Its Company and CompanyShort named
                ' cells only receive the trimmed names here.
                myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Client Overview")
                If myWorksheet Is Nothing = False Then
                    myWorksheet.Cells.Item("Company").Value = Trim(FormalNameTextBox.Text)
                    myWorksheet.Cells.Item("CompanyShort").Value = Trim(Trim(AbbNameTextBox.Text))
                End If

                'Set the new value into the respective cells
                myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Financial Options")
                ' The year goes in as the box's text and the month as the selected item string,
                ' exactly as they appear in the controls.
                If myWorksheet Is Nothing = False Then
                    'Tab1 starting year
                    myWorksheet.Cells.Item("D6").Value = StartYearTextBox.Text
                    'Tab1 starting month
                    myWorksheet.Cells.Item("D8").Value = StartMonthComboBox.SelectedItem
                End If

                myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Product Overview")
                ' D3 receives the chosen count string, and the product names are trimmed before
                ' they are stored.
                If myWorksheet Is Nothing = False Then
                    'Tab2 the number of products
                    myWorksheet.Cells.Item("D3").Value = NoofProdComboBox.SelectedItem
                    'Tab3 the product names
                    'Into Product tab!B10:B13, from 4 textboxes
                    myWorksheet.Cells.Item("B10").Value = Trim(Prod1NameTextBox.Text)
                    myWorksheet.Cells.Item("B11").Value = Trim(Prod2NameTextBox.Text)
                    myWorksheet.Cells.Item("B12").Value = Trim(Prod3NameTextBox.Text)
                    myWorksheet.Cells.Item("B13").Value = Trim(Prod4NameTextBox.Text)
                    'Tab4 the approximate revenue for each product
                    myint = Prod1RevenueTextBox.Text
                    ' Each revenue box holds the currency text left by its Leave handler, for
                    ' example "$15,000". VB's implicit string conversion turns that text back into
                    ' an Integer for the named range. A conversion failure goes to the Catch and
                    ' stops the remaining writes and the save.
                    myWorksheet.Cells.Item("Prodct1Revenue").Value = myint
                    myint = Prod2RevenueTextBox.Text
                    myWorksheet.Cells.Item("Prodct1Revenue2").Value = myint
                    myint = Prod3RevenueTextBox.Text
                    myWorksheet.Cells.Item("Prodct1Revenue3").Value = myint
                    myint = Prod4RevenueTextBox.Text
                    myWorksheet.Cells.Item("Prodct1Revenue4").Value = myint
                End If

                'Tab5 the product names for comparison
                myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Competitor Positioning")
                ' The trimmed names go to C9 to C13, the same cells the load read.
                If myWorksheet Is Nothing = False Then
                    'Into Competitor tab!C9:C13, from 5 textboxes
                    myWorksheet.Cells.Item("C9").Value = Trim(BestSellProdTextBox.Text)
                    myWorksheet.Cells.Item("C10").Value = Trim(Competitor1TextBox.Text)
                    myWorksheet.Cells.Item("C11").Value = Trim(Competitor2TextBox.Text)
                    myWorksheet.Cells.Item("C12").Value = Trim(Competitor3TextBox.Text)
                    myWorksheet.Cells.Item("C13").Value = Trim(Competitor4TextBox.Text)
                End If

                'Tab6 the FY's Revenue GP and Profit
                'Into Historical tab!D12 D15 D24, from the three Revenue-Profit textboxes
                myWorksheet = m_WorkbookView1.ActiveWorkbook.Worksheets("Historical Financials")
                If myWorksheet Is Nothing = False Then
                    ' The historical figures are converted like the product revenues. D9, the
                    ' year, is not written here.
                    myint = RevenueTextBox.Text
                    myWorksheet.Cells.Item("D12").Value = myint
                    myint = GrossProfitTextBox.Text
                    myWorksheet.Cells.Item("D15").Value = myint
                    myint = ProfitTextBox.Text
                    myWorksheet.Cells.Item("D24").Value = myint

                End If
                'Last, save the worksheet object into TempXLSFile
                m_WorkSheetInst.SaveSpreadSheetFile(m_WorkbookView1, m_TempSpreadSheetFilePath)
            Catch ex As Exception
                ' Reaching this point means the save did not happen. The dialog still closes,
                ' because NextButton_Click calls Close after this method returns, but with Cancel
                ' so the caller does not treat the values as saved.
                MessageBox.Show(ex.Message, "Error in UpdateSpreadSheet", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End Try
        Finally
            m_WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the header and the buttons for each page the wizard reaches. TabPages were added in the
    ''' order 1, 2, 3, 4, 5, 7, 6, 8, so index 5 is the Finish page. On that page Next is relabelled
    ''' "Finish", which is the text NextButton_Click tests. Indexes above 5 match no case, so the
    ''' buttons keep their last state.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        ' The header shows the page title in brackets, for example "[Past Revenue]" at index 4.
        StepTitleLabel.Text = "[" & TabControl1.SelectedTab.Title & "]"
        Select Case TabControl1.SelectedIndex
            Case 0
                BackButton.Enabled = False
                NextButton.Enabled = True
                NextButton.Text = "Next"
            Case 1
                BackButton.Enabled = True
                NextButton.Enabled = True
                NextButton.Text = "Next"
            Case 2
                BackButton.Enabled = True
                NextButton.Enabled = True
                NextButton.Text = "Next"
            Case 3
                BackButton.Enabled = True
                NextButton.Enabled = True
                NextButton.Text = "Next"
            Case 4
                BackButton.Enabled = True
                NextButton.Enabled = True
                NextButton.Text = "Next"
            Case 5
                BackButton.Enabled = True
                NextButton.Enabled = True
                NextButton.Text = "Finish"
        End Select
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' The button text, not the index, decides between finishing and advancing. Renaming
        ' "Finish" in SelectionChanged would therefore need the same change here.
        If NextButton.Text = "Finish" Then
            ' DialogResult is set before the write; UpdateSpreadSheet changes it to Cancel
            ' when it reports an error.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            UpdateSpreadSheet()
            ' Closing runs frmMPWizard_FormClosing, which deletes the file at
            ' m_TempSpreadSheetFilePath.
            Me.Close()
        Else
            ' Next stops at index 5, the Finish page.
            If TabControl1.SelectedIndex < 5 Then
                TabControl1.SelectedIndex = TabControl1.SelectedIndex + 1
            End If
        End If
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ' Back stops at index 0, where SelectionChanged also disables the button.
        If TabControl1.SelectedIndex > 0 Then
            TabControl1.SelectedIndex = TabControl1.SelectedIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' Accepts any text that IsNumeric allows, converts it to Integer, shows it as currency and
    ''' keeps the Integer in Tag; typing 15000 gives "$15,000". Rejected text is replaced by the Tag
    ''' value, formatted again, and focus returns to the box. The other five revenue handlers below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub Prod1RevenueTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod1RevenueTextBox.Leave
        Dim myInt As Integer
        If IsNumeric(Prod1RevenueTextBox.Text) = True Then
            ' The conversion rounds fractions: 2500.6 gives 2501.
            myInt = Prod1RevenueTextBox.Text
            Prod1RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod1RevenueTextBox.Tag = myInt
        Else
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' Tag holds the last accepted Integer. A Tag that loading never set converts to 0.
            myInt = Prod1RevenueTextBox.Tag
            Prod1RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod1RevenueTextBox.Focus()
        End If
    End Sub
    Private Sub Prod2RevenueTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod2RevenueTextBox.Leave
        Dim myInt As Integer
        If IsNumeric(Prod2RevenueTextBox.Text) = True Then
            myInt = Prod2RevenueTextBox.Text
            Prod2RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod2RevenueTextBox.Tag = myInt
        Else
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            myInt = Prod2RevenueTextBox.Tag
            Prod2RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod2RevenueTextBox.Focus()
        End If
    End Sub
    Private Sub Prod3RevenueTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod3RevenueTextBox.Leave
        Dim myInt As Integer
        If IsNumeric(Prod3RevenueTextBox.Text) = True Then
            myInt = Prod3RevenueTextBox.Text
            Prod3RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod3RevenueTextBox.Tag = myInt
        Else
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            myInt = Prod3RevenueTextBox.Tag
            Prod3RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod3RevenueTextBox.Focus()
        End If
    End Sub
    Private Sub Prod4RevenueTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod4RevenueTextBox.Leave
        Dim myInt As Integer
        If IsNumeric(Prod4RevenueTextBox.Text) = True Then
            myInt = Prod4RevenueTextBox.Text
            Prod4RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod4RevenueTextBox.Tag = myInt
        Else
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            myInt = Prod4RevenueTextBox.Tag
            Prod4RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            Prod4RevenueTextBox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same validation as the product revenue boxes, so the value UpdateSpreadSheet writes to D12
    ''' is the last accepted Integer, shown as currency.
    ''' </summary>
    Private Sub RevenueTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevenueTextBox.Leave
        Dim myInt As Integer
        If IsNumeric(RevenueTextBox.Text) = True Then
            myInt = RevenueTextBox.Text
            RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            RevenueTextBox.Tag = myInt
        Else
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            myInt = RevenueTextBox.Tag
            RevenueTextBox.Text = myInt.ToString("C", m_nfi)
            RevenueTextBox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Backs D15 on Historical Financials, with the same accept-or-restore rule.
    ''' </summary>
    Private Sub GrossProfitTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrossProfitTextBox.Leave
        Dim myInt As Integer
        If IsNumeric(GrossProfitTextBox.Text) = True Then
            myInt = GrossProfitTextBox.Text
            GrossProfitTextBox.Text = myInt.ToString("C", m_nfi)
            GrossProfitTextBox.Tag = myInt
        Else
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            myInt = GrossProfitTextBox.Tag
            GrossProfitTextBox.Text = myInt.ToString("C", m_nfi)
            GrossProfitTextBox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Backs D24 on Historical Financials, with the same accept-or-restore rule.
    ''' </summary>
    Private Sub ProfitTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProfitTextBox.Leave
        Dim myInt As Integer
        If IsNumeric(ProfitTextBox.Text) = True Then
            myInt = ProfitTextBox.Text
            ProfitTextBox.Text = myInt.ToString("C", m_nfi)
            ProfitTextBox.Tag = myInt
        Else
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            myInt = ProfitTextBox.Tag
            ProfitTextBox.Text = myInt.ToString("C", m_nfi)
            ProfitTextBox.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Cancel writes nothing back. FormClosing still deletes the spreadsheet file, and a D9 year
    ''' written during loading for a new file stays in the workbook.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Blank or whitespace-only names are rejected, and the last accepted text in Tag is restored.
    ''' Accepted text is stored untrimmed; UpdateSpreadSheet trims it when writing.
    ''' </summary>
    Private Sub FormalNameTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FormalNameTextBox.Leave
        If String.IsNullOrEmpty(Trim(FormalNameTextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            FormalNameTextBox.Text = FormalNameTextBox.Tag
            FormalNameTextBox.Focus()
        Else
            FormalNameTextBox.Tag = FormalNameTextBox.Text
        End If
    End Sub
    Private Sub AbbNameTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AbbNameTextBox.Leave
        If String.IsNullOrEmpty(Trim(AbbNameTextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            AbbNameTextBox.Text = AbbNameTextBox.Tag
            AbbNameTextBox.Focus()
        Else
            AbbNameTextBox.Tag = AbbNameTextBox.Text
        End If
    End Sub

    ''' <summary>
    ''' Only numeric text is checked, so any number, such as "2024.5", passes. On rejection, the Tag
    ''' fallback restores the last accepted year.
    ''' </summary>
    Private Sub StartYearTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartYearTextBox.Leave
        If IsNumeric(Trim(StartYearTextBox.Text)) = False Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            StartYearTextBox.Text = StartYearTextBox.Tag
            StartYearTextBox.Focus()
        Else
            StartYearTextBox.Tag = StartYearTextBox.Text
        End If
    End Sub

    ''' <summary>
    ''' The four product name boxes follow the same rule as FormalNameTextBox_Leave: no blank names,
    ''' with a fallback to Tag. Their trimmed values go to B10 to B13.
    ''' </summary>
    Private Sub Prod1NameTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod1NameTextBox.Leave
        If String.IsNullOrEmpty(Trim(Prod1NameTextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Prod1NameTextBox.Text = Prod1NameTextBox.Tag
            Prod1NameTextBox.Focus()
        Else
            Prod1NameTextBox.Tag = Prod1NameTextBox.Text
        End If
    End Sub

    Private Sub Prod2NameTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod2NameTextBox.Leave
        If String.IsNullOrEmpty(Trim(Prod2NameTextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Prod2NameTextBox.Text = Prod2NameTextBox.Tag
            Prod2NameTextBox.Focus()
        Else
            Prod2NameTextBox.Tag = Prod2NameTextBox.Text
        End If
    End Sub

    Private Sub Prod3NameTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod3NameTextBox.Leave
        If String.IsNullOrEmpty(Trim(Prod3NameTextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Prod3NameTextBox.Text = Prod3NameTextBox.Tag
            Prod3NameTextBox.Focus()
        Else
            Prod3NameTextBox.Tag = Prod3NameTextBox.Text
        End If
    End Sub
    Private Sub Prod4NameTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Prod4NameTextBox.Leave
        If String.IsNullOrEmpty(Trim(Prod4NameTextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Prod4NameTextBox.Text = Prod4NameTextBox.Tag
            Prod4NameTextBox.Focus()
        Else
            Prod4NameTextBox.Tag = Prod4NameTextBox.Text
        End If
    End Sub
    ''' <summary>
    ''' The best-selling product name for C9; blank entries are rejected and restored from Tag, as
    ''' for the product names.
    ''' </summary>
    Private Sub BestSellProdTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BestSellProdTextBox.Leave
        If String.IsNullOrEmpty(Trim(BestSellProdTextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            BestSellProdTextBox.Text = BestSellProdTextBox.Tag
            BestSellProdTextBox.Focus()
        Else
            BestSellProdTextBox.Tag = BestSellProdTextBox.Text
        End If
    End Sub
    ''' <summary>
    ''' The competitor boxes feed C10 to C13 and share the same blank-name rule.
    ''' </summary>
    Private Sub Competitor1TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Competitor1TextBox.Leave
        If String.IsNullOrEmpty(Trim(Competitor1TextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Competitor1TextBox.Text = Competitor1TextBox.Tag
            Competitor1TextBox.Focus()
        Else
            Competitor1TextBox.Tag = Competitor1TextBox.Text
        End If
    End Sub
    Private Sub Competitor2TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Competitor2TextBox.Leave
        If String.IsNullOrEmpty(Trim(Competitor2TextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Competitor2TextBox.Text = Competitor2TextBox.Tag
            Competitor2TextBox.Focus()
        Else
            Competitor2TextBox.Tag = Competitor2TextBox.Text
        End If
    End Sub
    Private Sub Competitor3TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Competitor3TextBox.Leave
        If String.IsNullOrEmpty(Trim(Competitor3TextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Competitor3TextBox.Text = Competitor3TextBox.Tag
            Competitor3TextBox.Focus()
        Else
            Competitor3TextBox.Tag = Competitor3TextBox.Text
        End If
    End Sub
    Private Sub Competitor4TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Competitor4TextBox.Leave
        If String.IsNullOrEmpty(Trim(Competitor4TextBox.Text)) = True Then
            MessageBox.Show("Not valid!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Competitor4TextBox.Text = Competitor4TextBox.Tag
            Competitor4TextBox.Focus()
        Else
            Competitor4TextBox.Tag = Competitor4TextBox.Text
        End If
    End Sub

    ''' <summary>
    ''' Records the ProfileID stored in the clicked node's Tag. A click that leaves no node selected
    ''' keeps the previous value.
    ''' </summary>
    Private Sub TreeControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeControl1.Click
        If TreeControl1.SelectedNode Is Nothing = False Then
            m_SelProfileID = TreeControl1.SelectedNode.Tag
        End If
    End Sub

End Class
