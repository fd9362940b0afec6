Imports System.IO
Imports System.Reflection
Imports Microsoft.Office.Core
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Imports a previously exported workbook into the open project, driven by three pages of
''' TabControl1: Browse, Select sheets, and a busy page with only a picture. Browsing kills running
''' Word and Excel processes, then Timer2 reads the workbook's IndexTable sheet in one of three
''' ways. With cbExcel unticked it uses SpreadsheetGear, with excelVersion 1 the old Excel9 interop,
''' and above 1 the current interop. Each index row is checked against the project's TreeNodes table
''' and placed in DataGridView1 (matched, ticked) or DataGridView2 (non-matched, unticked), with an
''' ItemInfo in the row Tag. Next copies the ticked rows into ImportItemListView, and Import hands
''' this form to clsImportData, which takes the same route as the loader. pForm must be set before
''' the form is shown, because every message caption comes from the MDI parent it supplies.
''' </summary>
Public Class frmImportSheets
    Dim m_WorkbookView1 As SpreadsheetGear.Windows.Forms.WorkbookView
    Private IsFormLoaded As Boolean

    ''' <summary>
    ''' Path of the workbook whose index was last loaded. Each loader sets it from the text box, and
    ''' Timer2_Tick clears it on failure. Timer2_Tick compares it with the text box to decide
    ''' whether a reload is needed, and Import passes it to clsImportData.
    ''' </summary>
    Private ImpXlsFilePath As String
    Private DataGridView1_Col1_width As Integer
    Private DataGridView1_Col2_width As Integer

    Private TempWorkBook As SpreadsheetGear.IWorkbook

    ''' <summary>
    ''' Source of IMDFileInst, which the loaders query for TreeNodes and Import uses to save the
    ''' spreadsheet after a successful import.
    ''' </summary>
    Private m_pForm As frmMain
    ''' <summary>
    ''' Set once Word has been started and quit by InitWordApp, so NextButton_Click does this at
    ''' most once per form instance.
    ''' </summary>
    Private WordAppInitialized As Boolean

    ''' <summary>
    ''' Filled only by the pForm setter. Its ProdTitle is the caption of most message boxes, so it
    ''' must not be Nothing by the time Timer3 fires after Load.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    ''' <summary>
    ''' One exported item as read from an IndexTable row: ItemID from column 2, WSName from column 1
    ''' and ItemType from column 4. A copy rides in each grid row's Tag and then in each list view
    ''' item's Tag.
    ''' </summary>
    Public Structure ItemInfo
        Dim ItemID As Integer
        Dim WSName As String
        Dim ItemType As String
    End Structure

    ''' <summary>
    ''' Setting this also casts the given form's MdiParent to MDIParent1. A parent of another type
    ''' throws InvalidCastException here, and a form with no MdiParent leaves m_MDIParent1Form as
    ''' Nothing.
    ''' </summary>
    Public Property pForm() As frmMain
        Get
            Return m_pForm
        End Get
        Set(ByVal value As frmMain)
            m_pForm = value
            m_MDIParent1Form = CType(m_pForm.MdiParent, MDIParent1)
        End Set
    End Property

    Public WriteOnly Property WorkbookView1() As SpreadsheetGear.Windows.Forms.WorkbookView
        Set(ByVal value As SpreadsheetGear.Windows.Forms.WorkbookView)
            m_WorkbookView1 = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the first wizard page. The designer leaves TabControl1 on page 2, the busy page, so
    ''' without this call the form opens on a page where every button is disabled by
    ''' TabControl1_SelectionChanged.
    ''' </summary>
    Public WriteOnly Property InitTabPageIndex() As Integer
        Set(ByVal value As Integer)
            TabControl1.SelectedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Sets up the form once. Panel2, which holds the matched and non-matched grids, stays hidden
    ''' until a workbook has loaded. The Word/Excel process check is left to Timer3 so that it runs
    ''' after the form has been shown.
    ''' </summary>
    Private Sub frmImportSheets_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set the dialog caption.
        Me.Text = "Import Wizard"

        'Prepare DataGridView1(Matched open items) for accepting new rows.
        DataGridView1_Col1_width = Me.DataGridView1.Columns(0).Width
        DataGridView1_Col2_width = Me.DataGridView1.Columns(1).Width

        'Prepare Selected Sheets Listview for Select sheets tab page !.
        Me.ImportItemListView.View = View.Details
        Me.ImportItemListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
        Me.ImportItemListView.MultiSelect = False
        Me.ImportItemListView.FullRowSelect = True
        Me.ImportItemListView.HideSelection = False
        ' Two columns: the item name, and a status that every queued row starts as "Queued".
        Me.ImportItemListView.Columns.Add("Item", 300, HorizontalAlignment.Center)
        Me.ImportItemListView.Columns.Add("Status", 70, HorizontalAlignment.Center)

        IsFormLoaded = True
        Me.Panel2.Visible = False
        ' excelVersion below 1 defaults to the SpreadsheetGear route. Any other value defaults to
        ' Excel automation. The user can still change the box before browsing.
        If excelVersion < 1 Then
            Me.cbExcel.Checked = False
        Else
            Me.cbExcel.Checked = True
        End If

        'check word process.
        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the bottom buttons in step with the page. Page 0 allows only Next, page 1 relabels
    ''' Next as "Import", and page 2 disables all three while work runs.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                BackButton.Enabled = False
                NextButton.Enabled = True
                NextButton.Text = "Next"
                btnCancel.Enabled = True
            Case 1
                BackButton.Enabled = True
                NextButton.Enabled = True
                ' The button text doubles as the wizard's mode. NextButton_Click branches on
                ' "Next" versus "Import", so the two strings here and there must stay identical.
                NextButton.Text = "Import"
                btnCancel.Enabled = True
            ' NextButton.Text is left as it was, so when the wizard leaves page 2 the label still
            ' matches the mode it came from.
            Case 2
                BackButton.Enabled = False
                NextButton.Enabled = False
                btnCancel.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Reads the IndexTable sheet with SpreadsheetGear and sorts its rows into matched and
    ''' non-matched grids. It returns True when the sheet was read to its end. It returns False on
    ''' any exception and also when the file is in use, because Exit Function returns the Boolean
    ''' default.
    ''' </summary>
    Private Function LoadWorksheetListNoExcel() As Boolean
        Dim i As Integer

        Dim FoundRow As Integer
        Dim TextInFmrWs As String
        Dim ItemID_Value As Integer
        Dim ItemName As String
        Dim MainItemName As String
        Dim ItemType As String

        Dim rowitemName As String
        Dim findrow() As DataRow

        Dim row As ItemInfo
        Dim TmpRow As DataRow
        Dim NodeTable As DataTable
        Dim DefaultTab As TabPage

        Dim IndexTableWs As SpreadsheetGear.IWorksheet = Nothing
        Dim WorkBk As SpreadsheetGear.IWorkbook = Nothing

        Try
            ' Every load rebuilds TabControl2 from nothing. The non-matched tab comes back only if
            ' this file has a non-matching row.
            TabControl2.TabPages.Clear()
            Panel3.Visible = False
            ' The path is recorded before the file is opened, so after a failure Timer2_Tick must
            ' clear it again to force a reload on the next browse.
            ImpXlsFilePath = ImpFilePathTextBox.Text

            ' The in-use check runs only for a file that exists. A missing path goes on to
            ' GetWorkbook, whose exception is caught below and reported as a failed load.
            If File.Exists(ImpXlsFilePath) Then
                If CFileInfo.FileInUse(ImpXlsFilePath) Then
                    MessageBox.Show(Path.GetFileName(ImpXlsFilePath) & " is being used by another process.", m_MDIParent1Form.ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                    Exit Function
                End If
            End If
            WorkBk = SpreadsheetGear.Factory.GetWorkbook(ImpXlsFilePath)

            ' The Matched tab takes DataGridView1 itself as its content, so the grid moves out of
            ' Panel2 into TabControl2.
            DefaultTab = New TabPage("Matched Items", DataGridView1)
            TabControl2.TabPages.Add(DefaultTab)
            TabControl2.Dock = DockStyle.Fill

            'For now we do not actually need to check Version. when converting to spreadsheetGear.
 
            IndexTableWs = WorkBk.Worksheets("IndexTable")
            ' The whole TreeNodes table is loaded once, and each index row is then looked up in
            ' memory by NodeID. A workbook without an IndexTable sheet fails before this line and
            ' ends in the Catch.
            NodeTable = m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")
            DataGridView1.Rows.Clear()
            ' Rows are read from row 1 with no header skipped, and the loop has no other bound. A
            ' non-numeric column 2 throws a conversion error that ends the whole load as a
            ' failure.
            Do
                i = i + 1


                'col2 (ItemID)
                ItemID_Value = IndexTableWs.Cells(i, 2).Value
                ' An empty cell converts to 0, so the first row with no ItemID ends the list.
                ' Items after a gap in column 2 are never read.
                If ItemID_Value = 0 Then Exit Do

                'col3 (System Item Name)
                ItemName = IndexTableWs.Cells(i, 3).Value

                'col1 (Manager name)
                rowitemName = IndexTableWs.Cells(i, 1).Value
                ' An empty column 3 falls back to column 1, so the name compared and shown can
                ' come from either column. WSName below always keeps column 1.
                If String.IsNullOrEmpty(ItemName) Then
                    ItemName = rowitemName
                End If

                'col4 (Item Type)
                ItemType = IndexTableWs.Cells(i, 4).Value

                'Fill row struct
                row.ItemID = ItemID_Value
                row.WSName = rowitemName
                row.ItemType = ItemType

                'Check this with data in Tree_node table
                findrow = NodeTable.Select("NodeID = " & ItemID_Value)
                ' An empty status means the row matched. Every other outcome leaves a text that is
                ' shown in the Status column.
                TextInFmrWs = String.Empty
                ' Only the first TreeNodes row with this NodeID is compared. An ID that is absent
                ' yields "Non-Exist in Main file".
                If findrow.Length > 0 Then
                    'load data
                    TmpRow = findrow(0)

                    'col1(NodeInstName)
                    If IsDBNull(TmpRow.Item("NodeNameInst")) Then
                        ' NodeNameInst wins when it holds text, and NodeName is used when it is
                        ' DBNull or empty.
                        MainItemName = TmpRow.Item("NodeName")
                    Else
                        If String.IsNullOrEmpty(TmpRow.Item("NodeNameInst")) Then
                            MainItemName = TmpRow.Item("NodeName")
                        Else
                            MainItemName = TmpRow.Item("NodeNameInst")
                        End If
                    End If

                    ' Names and types are compared case-insensitively. For example, sheet
                    ' "Manager"/"Grid" against node "MANAGER"/"RTF" gives "Non-Match in Type".
                    ' Against node "Other"/"RTF" it gives "Non-Match in Name/Type".
                    If MainItemName.ToString.ToUpper = ItemName.ToUpper Then
                        'col8(NodeType)
                        If TmpRow.Item("NodeType").ToString.ToUpper = ItemType.ToUpper Then
                            TextInFmrWs = String.Empty
                        Else
                            TextInFmrWs = "Non-Match in Type"
                        End If
                    Else
                        ' A name mismatch is always reported. The type check below only decides
                        ' whether "/Type" is appended.
                        TextInFmrWs = "Non-Match in Name"

                        'col8(NodeType)
                        If TmpRow.Item("NodeType").ToString.ToUpper = ItemType.ToUpper Then
                            TextInFmrWs = TextInFmrWs
                        Else
                            TextInFmrWs = TextInFmrWs & "/Type"
                        End If
                    End If
                Else
                    '1)NOT EXIST in Main
                    TextInFmrWs = "Non-Exist in Main file"
                End If

                ' Matched rows go to DataGridView1 already ticked, so importing everything that
                ' matched needs no clicks.
                If String.IsNullOrEmpty(TextInFmrWs) Then
                    'if(TextInFmrWs)is empty,copy text from row(col1) and paste into DataGridView1 Row instead
                    FoundRow = DataGridView1.Rows.Add
                    DataGridView1.Rows(FoundRow).Cells(0).Value = ItemName
                    DataGridView1.Rows(FoundRow).Cells(1).Value = "Matched"

                    'by default checked, to be checked here
                    DataGridView1.Rows(FoundRow).Cells(2).Value = True
                    ' The ItemInfo travels with the row, so later steps never need to re-read the
                    ' workbook to know the ID, sheet name or type.
                    DataGridView1.Rows(FoundRow).Tag = row
                Else
                    'we will need to create NonMatch tab in TabControl2 first then add datagridview2.
                    If TabControl2.TabPages.Count < 2 Then
                        ' Runs only for the first non-matched row of this load, while TabControl2
                        ' still holds just the Matched tab. It shows Panel3 and wraps it in a
                        ' second tab.
                        Panel3.Visible = True

                        Dim NonMatchTab As New TabPage("Non-Matched Items", Panel3)
                        TabControl2.TabPages.Add(NonMatchTab)
                        ' Old non-matched rows are cleared only here, when the tab is created for
                        ' this load.
                        DataGridView2.Rows.Clear()
                    End If
                    'paste text in DataGridView2 in non-matched tab in TabControl2.

                    FoundRow = DataGridView2.Rows.Add
                    ' Non-matched rows start unticked and carry the mismatch reason as their
                    ' status.
                    DataGridView2.Rows(FoundRow).Cells(0).Value = ItemName
                    DataGridView2.Rows(FoundRow).Cells(1).Value = TextInFmrWs
                    DataGridView2.Rows(FoundRow).Cells(2).Value = False
                    DataGridView2.Rows(FoundRow).Tag = row
                    DataGridView2.Rows(FoundRow).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                    ' The whole row is read-only and tinted so that it stands apart from the
                    ' matched grid.
                    DataGridView2.Rows(FoundRow).ReadOnly = True
                End If

            Loop

            ' Clears the default first-row highlight so that neither grid opens with a row
            ' selected.
            DataGridView1.ClearSelection()
            DataGridView2.ClearSelection()

            Return True
        Catch ex As Exception
            ' Any exception, including a missing sheet or a bad cell value, is shown and turned
            ' into False. Timer2_Tick then resets the path and asks for another file.
            MessageBox.Show(ex.Message, "Error in LoadWorksheetListNoExcel", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same matching logic as LoadWorksheetListNoExcel, but it reads the workbook by automating
    ''' Excel through the current interop assemblies. It is used when cbExcel is ticked and
    ''' excelVersion is above 1. Results, grids and failure handling are identical.
    ''' </summary>
    Private Function LoadWorksheetList2() As Boolean
        Dim i As Integer

        Dim FoundRow As Integer
        Dim TextInFmrWs As String
        Dim ItemID_Value As Integer
        Dim ItemName As String
        Dim MainItemName As String
        Dim ItemType As String

        Dim rowitemName As String
        Dim findrow() As DataRow

        Dim row As ItemInfo
        Dim TmpRow As DataRow
        Dim NodeTable As DataTable
        Dim DefaultTab As TabPage

        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim IndexTableWs As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim WorkBk As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim Ws As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Try
            TabControl2.TabPages.Clear()
            Panel3.Visible = False
            ImpXlsFilePath = ImpFilePathTextBox.Text

            If File.Exists(ImpXlsFilePath) Then
                If CFileInfo.FileInUse(ImpXlsFilePath) Then
                    MessageBox.Show(Path.GetFileName(ImpXlsFilePath) & " is being used by another process.", m_MDIParent1Form.ProdTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                    Exit Function
                End If
            End If

            ' Starts a new Excel instance for this load. It is closed and released when the
            ' load ends.
            ExcelApp = New Microsoft.Office.Interop.Excel.Application

            ' FileValidation is set only when excelVersion is exactly 3. Other versions open the
            ' file with Excel's default validation.
            If excelVersion = 3 Then
                ExcelApp.FileValidation = MsoFileValidationMode.msoFileValidationSkip
            End If

            ' The workbook is opened writable. That is why the earlier in-use check matters: a
            ' file locked by another process is rejected before Excel is started.
            WorkBk = ExcelApp.Workbooks.Open(ImpXlsFilePath, _
                                             ReadOnly:=False, _
                                             IgnoreReadOnlyRecommended:=False)

            DefaultTab = New TabPage("Matched Items", DataGridView1)
            TabControl2.TabPages.Add(DefaultTab)
            TabControl2.Dock = DockStyle.Fill

            'For now we do not actually need to check Version. when converting to spreadsheetGear.

            IndexTableWs = WorkBk.Worksheets("IndexTable")
            ' From here the loop matches the SpreadsheetGear version line for line. Cells are read
            ' through Value with Missing.Value for its optional type argument.
            NodeTable = m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")
            DataGridView1.Rows.Clear()
            Do
                i = i + 1


                'col2 (ItemID)
                ItemID_Value = IndexTableWs.Cells(i, 2).Value(Missing.Value)

                ' An empty cell comes back as Nothing and converts to 0, ending the list exactly
                ' as in the SpreadsheetGear route.
                If ItemID_Value = 0 Then Exit Do

                'col3 (System Item Name)
                ItemName = IndexTableWs.Cells(i, 3).Value(Missing.Value)

                'col1 (Manager name)
                rowitemName = IndexTableWs.Cells(i, 1).Value(Missing.Value)
                If String.IsNullOrEmpty(ItemName) Then
                    ItemName = rowitemName
                End If

                'col4 (Item Type)
                ItemType = IndexTableWs.Cells(i, 4).Value(Missing.Value)

                'Fill row struct
                row.ItemID = ItemID_Value
                row.WSName = rowitemName
                row.ItemType = ItemType

                'Check this with data in Tree_node table
                findrow = NodeTable.Select("NodeID = " & ItemID_Value)
                TextInFmrWs = String.Empty
                If findrow.Length > 0 Then
                    'load data
                    TmpRow = findrow(0)

                    'col1(NodeInstName)
                    If IsDBNull(TmpRow.Item("NodeNameInst")) Then
                        MainItemName = TmpRow.Item("NodeName")
                    Else
                        If String.IsNullOrEmpty(TmpRow.Item("NodeNameInst")) Then
                            MainItemName = TmpRow.Item("NodeName")
                        Else
                            MainItemName = TmpRow.Item("NodeNameInst")
                        End If
                    End If

                    If MainItemName.ToString.ToUpper = ItemName.ToUpper Then
                        'col8(NodeType)
                        If TmpRow.Item("NodeType").ToString.ToUpper = ItemType.ToUpper Then
                            TextInFmrWs = String.Empty
                        Else
                            TextInFmrWs = "Non-Match in Type"
                        End If
                    Else
                        TextInFmrWs = "Non-Match in Name"

                        'col8(NodeType)
                        If TmpRow.Item("NodeType").ToString.ToUpper = ItemType.ToUpper Then
                            TextInFmrWs = TextInFmrWs
                        Else
                            TextInFmrWs = TextInFmrWs & "/Type"
                        End If
                    End If
                Else
                    '1)NOT EXIST in Main
                    TextInFmrWs = "Non-Exist in Main file"
                End If

                If String.IsNullOrEmpty(TextInFmrWs) Then
                    'if(TextInFmrWs)is empty,copy text from row(col1) and paste into DataGridView1 Row instead
                    FoundRow = DataGridView1.Rows.Add
                    DataGridView1.Rows(FoundRow).Cells(0).Value = ItemName
                    DataGridView1.Rows(FoundRow).Cells(1).Value = "Matched"

                    'by default checked, to be checked here
                    DataGridView1.Rows(FoundRow).Cells(2).Value = True
                    DataGridView1.Rows(FoundRow).Tag = row
                Else
                    'we will need to create NonMatch tab in TabControl2 first then add datagridview2.
                    If TabControl2.TabPages.Count < 2 Then
                        Panel3.Visible = True

                        Dim NonMatchTab As New TabPage("Non-Matched Items", Panel3)
                        TabControl2.TabPages.Add(NonMatchTab)
                        DataGridView2.Rows.Clear()
                    End If
                    'paste text in DataGridView2 in non-matched tab in TabControl2.

                    FoundRow = DataGridView2.Rows.Add
                    DataGridView2.Rows(FoundRow).Cells(0).Value = ItemName
                    DataGridView2.Rows(FoundRow).Cells(1).Value = TextInFmrWs
                    DataGridView2.Rows(FoundRow).Cells(2).Value = False
                    DataGridView2.Rows(FoundRow).Tag = row
                    DataGridView2.Rows(FoundRow).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                    DataGridView2.Rows(FoundRow).ReadOnly = True
                End If

            Loop

            DataGridView1.ClearSelection()
            DataGridView2.ClearSelection()

            Return True
        Catch ex As Exception
            ' The caption names this routine, so a failure can be told apart from the Excel9
            ' route.
            MessageBox.Show(ex.Message, "Error in LoadWorksheetList2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            releaseObject(IndexTableWs)
            If WorkBk IsNot Nothing Then
                WorkBk.Close(SaveChanges:=False)
                releaseObject(WorkBk)
            End If
            If ExcelApp IsNot Nothing Then
                ExcelApp.Quit()
                releaseObject(ExcelApp)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same matching logic again, through the older Excel9 interop types, used when cbExcel is
    ''' ticked and excelVersion is 1. Unlike the current-interop version, it sets no FileValidation
    ''' and reads cells through Value with no argument.
    ''' </summary>
    Private Function LoadWorksheetList2_Ex9() As Boolean
        Dim i As Integer

        Dim FoundRow As Integer
        Dim TextInFmrWs As String
        Dim ItemID_Value As Integer
        Dim ItemName As String
        Dim MainItemName As String
        Dim ItemType As String

        Dim rowitemName As String
        Dim findrow() As DataRow

        Dim row As ItemInfo
        Dim TmpRow As DataRow
        Dim NodeTable As DataTable
        Dim DefaultTab As TabPage

        Dim ExcelApp As Old.Excel9.Interop.Application = Nothing
        Dim IndexTableWs As Old.Excel9.Interop.Worksheet = Nothing
        Dim WorkBk As Old.Excel9.Interop.Workbook = Nothing
        Dim Ws As Old.Excel9.Interop.Worksheet = Nothing

        Try
            TabControl2.TabPages.Clear()
            Panel3.Visible = False
            ImpXlsFilePath = ImpFilePathTextBox.Text

            If File.Exists(ImpXlsFilePath) Then
                If CFileInfo.FileInUse(ImpXlsFilePath) Then
                    MessageBox.Show(Path.GetFileName(ImpXlsFilePath) & " is being used by another process.", m_MDIParent1Form.ProdTitle, _
                                                                        System.Windows.Forms.MessageBoxButtons.OK, _
                                                                        System.Windows.Forms.MessageBoxIcon.Error, _
                                                                        System.Windows.Forms.MessageBoxDefaultButton.Button1)
                    Exit Function
                End If
            End If

            ' Starts an Excel instance through the old interop. It is closed and released when the
            ' load ends, like the one in LoadWorksheetList2.
            ExcelApp = New Old.Excel9.Interop.Application


            WorkBk = ExcelApp.Workbooks.Open(ImpXlsFilePath, _
                                             ReadOnly:=False, _
                                             IgnoreReadOnlyRecommended:=False)

            DefaultTab = New TabPage("Matched Items", DataGridView1)
            TabControl2.TabPages.Add(DefaultTab)
            TabControl2.Dock = DockStyle.Fill

            'For now we do not actually need to check Version. when converting to spreadsheetGear.

            IndexTableWs = WorkBk.Worksheets("IndexTable")
            ' Matching against TreeNodes proceeds exactly as in the other two loaders.
            NodeTable = m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")

            DataGridView1.Rows.Clear()
            Do
                i = i + 1


                'col2 (ItemID)
                ItemID_Value = IndexTableWs.Cells(i, 2).Value

                If ItemID_Value = 0 Then Exit Do

                'col3 (System Item Name)
                ItemName = IndexTableWs.Cells(i, 3).Value

                'col1 (Manager name)
                rowitemName = IndexTableWs.Cells(i, 1).Value
                If String.IsNullOrEmpty(ItemName) Then
                    ItemName = rowitemName
                End If

                'col4 (Item Type)
                ItemType = IndexTableWs.Cells(i, 4).Value

                'Fill row struct
                row.ItemID = ItemID_Value
                row.WSName = rowitemName
                row.ItemType = ItemType

                'Check this with data in Tree_node table
                findrow = NodeTable.Select("NodeID = " & ItemID_Value)
                TextInFmrWs = String.Empty
                If findrow.Length > 0 Then
                    'load data
                    TmpRow = findrow(0)

                    'col1(NodeInstName)
                    If IsDBNull(TmpRow.Item("NodeNameInst")) Then
                        MainItemName = TmpRow.Item("NodeName")
                    Else
                        If String.IsNullOrEmpty(TmpRow.Item("NodeNameInst")) Then
                            MainItemName = TmpRow.Item("NodeName")
                        Else
                            MainItemName = TmpRow.Item("NodeNameInst")
                        End If
                    End If

                    If MainItemName.ToString.ToUpper = ItemName.ToUpper Then
                        'col8(NodeType)
                        If TmpRow.Item("NodeType").ToString.ToUpper = ItemType.ToUpper Then
                            TextInFmrWs = String.Empty
                        Else
                            TextInFmrWs = "Non-Match in Type"
                        End If
                    Else
                        TextInFmrWs = "Non-Match in Name"

                        'col8(NodeType)
                        If TmpRow.Item("NodeType").ToString.ToUpper = ItemType.ToUpper Then
                            TextInFmrWs = TextInFmrWs
                        Else
                            TextInFmrWs = TextInFmrWs & "/Type"
                        End If
                    End If
                Else
                    '1)NOT EXIST in Main
                    TextInFmrWs = "Non-Exist in Main file"
                End If

                If String.IsNullOrEmpty(TextInFmrWs) Then
                    'if(TextInFmrWs)is empty,copy text from row(col1) and paste into DataGridView1 Row instead
                    FoundRow = DataGridView1.Rows.Add
                    DataGridView1.Rows(FoundRow).Cells(0).Value = ItemName
                    DataGridView1.Rows(FoundRow).Cells(1).Value = "Matched"

                    'by default checked, to be checked here
                    DataGridView1.Rows(FoundRow).Cells(2).Value = True
                    DataGridView1.Rows(FoundRow).Tag = row
                Else
                    'we will need to create NonMatch tab in TabControl2 first then add datagridview2.
                    If TabControl2.TabPages.Count < 2 Then
                        Panel3.Visible = True

                        Dim NonMatchTab As New TabPage("Non-Matched Items", Panel3)
                        TabControl2.TabPages.Add(NonMatchTab)
                        DataGridView2.Rows.Clear()
                    End If
                    'paste text in DataGridView2 in non-matched tab in TabControl2.

                    FoundRow = DataGridView2.Rows.Add
                    DataGridView2.Rows(FoundRow).Cells(0).Value = ItemName
                    DataGridView2.Rows(FoundRow).Cells(1).Value = TextInFmrWs
                    DataGridView2.Rows(FoundRow).Cells(2).Value = False
                    DataGridView2.Rows(FoundRow).Tag = row
                    DataGridView2.Rows(FoundRow).DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                    DataGridView2.Rows(FoundRow).ReadOnly = True
                End If

            Loop

            DataGridView1.ClearSelection()
            DataGridView2.ClearSelection()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadWorksheetList2_Ex9", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
            Return False
        Finally
            releaseObject(IndexTableWs)
            If WorkBk IsNot Nothing Then
                WorkBk.Close(SaveChanges:=False)
                releaseObject(WorkBk)
            End If
            If ExcelApp IsNot Nothing Then
                ExcelApp.Quit()
                releaseObject(ExcelApp)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Kills every process named WINWORD or EXCEL, whoever started it and whatever it has open.
    ''' Unsaved documents in them are lost, which is why Timer3_Tick warns before the first Browse.
    ''' </summary>
    Public Sub KillWordAndExcelProcess()
        Dim prcArr() As Process
        Dim prc As Process
        Dim i As Integer

        prcArr = Process.GetProcessesByName("WINWORD")
        For i = 0 To prcArr.Length - 1
            prc = prcArr(i)
            prc.Kill()
        Next

        prcArr = Process.GetProcessesByName("EXCEL")
        For i = 0 To prcArr.Length - 1
            prc = prcArr(i)
            prc.Kill()
        Next
    End Sub

    ''' <summary>
    ''' Clears out Word and Excel, lets the user pick an .xls or .xlsx file, then defers the load to
    ''' Timer2. Timer2's 10 ms tick lets the dialog close and the form repaint before the slow read
    ''' starts. Cancelling the dialog leaves the previous path and grids untouched.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        KillWordAndExcelProcess()

        With OpenFileDialog1
            .Title = "Select File"
            .Filter = m_MDIParent1Form.ProdTitle & " File (*.xls;*.xlsx)|*.xls;*.xlsx"
            .FileName = ""
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.ImpFilePathTextBox.Text = .FileName
                ' The grids stay hidden until Timer2_Tick has loaded, or kept, the chosen
                ' file.
                Panel2.Visible = False
                Timer2.Enabled = True
            End If
        End With
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' In "Next" mode it counts the ticked rows, may start Word, builds the queue list and moves to
    ''' page 1. In "Import" mode it runs the import. Any exception is shown, and the wizard stays on
    ''' whatever page it reached.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Try
            If Me.NextButton.Text = "Next" Then

                ' Switching to the busy page and refreshing the picture first makes it paint
                ' before the blocking work below.
                TabControl1.SelectedIndex = 2
                PictureBox1.Refresh()

                'Check if there is any selected item to be imported!
                Dim AnyRTFSelected As Boolean
                ' With nothing ticked the wizard returns to page 0. AnyRTFSelected starts False on
                ' each click, and the count may only set it to True.
                If GetTheNumberOfTicked(AnyRTFSelected) = 0 Then
                    TabControl1.SelectedIndex = 0
                    MessageBox.Show("No item has been selected." & Chr(13) & Chr(10) & "Please, select items first.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                'Init WordApp in case selected item contains RTF...
                If AnyRTFSelected AndAlso Not WordAppInitialized AndAlso Me.cbExcel.Checked Then
                    InitWordApp()
                End If

                ' A failure while building the queue list leaves the user on the Browse page
                ' rather than on the Import page.
                If PopulateImportItemListView() Then
                    TabControl1.SelectedIndex = 1
                Else
                    TabControl1.SelectedIndex = 0
                End If

            ElseIf NextButton.Text = "Import" Then
                'Do Importing without displaying progress here.
                Import()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NextButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Steps back one page and never goes below page 0. The busy page is never left this way
    ''' because Back is disabled there.
    ''' </summary>
    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        If TabControl1.SelectedIndex - 1 > -1 Then
            TabControl1.SelectedIndex = TabControl1.SelectedIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection on every click keeps the grid free of highlighted rows. The click
    ''' still toggles the Include checkbox.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Me.DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Scans DataGridView1 for a row whose first cell is empty and whose second cell equals WSName.
    ''' It returns True at the first such row whose Include cell is ticked, and False if none is
    ''' found.
    ''' </summary>
    Private Function WorksheetTicked(ByVal WSName As String) As Boolean
        Dim i As Integer
        Dim col1 As String
        Dim ColInclude As Boolean

        WorksheetTicked = False
        For i = 0 To DataGridView1.Rows.Count - 1
            If String.IsNullOrEmpty(DataGridView1.Rows(i).Cells(0).Value) Then
                col1 = DataGridView1.Rows(i).Cells(1).Value
                If WSName = col1 Then
                    ColInclude = DataGridView1.Rows(i).Cells(2).Value
                    If ColInclude Then
                        WorksheetTicked = True
                        Exit For
                    End If
                End If
            End If
        Next i
    End Function

    ''' <summary>
    ''' The licence key is set through TerSetLicenseKey before InitializeComponent runs, so it is
    ''' already in place when the designer-created controls are built.
    ''' </summary>
    Public Sub New()

        SubSystems.TE.Tern.TerSetLicenseKey("XXXXX-XXXXX-XXXXX")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Same selection-clearing behaviour as the matched grid.
    ''' </summary>
    Private Sub DataGridView2_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        Me.DataGridView2.ClearSelection()
    End Sub

    ''' <summary>
    ''' Starts Word once, shows it, adds an empty document, places the window at 0,0 with size
    ''' 400x150, and quits it. Every optional argument is passed as Missing.Value. Any exception is
    ''' only shown, and then WordAppInitialized stays False, so the next Next click tries again.
    ''' </summary>
    Private Sub InitWordApp()
        Dim wordApp As Microsoft.Office.Interop.Word.Application
        Dim worddoc As Microsoft.Office.Interop.Word.Document

        Dim oWordApp As Old.Word9.Interop.Application
        Dim oWordDoc As Old.Word9.Interop.Document

        Dim exc As Exception
        Dim oMsg As Object

        Try
            Dim confirm As Object = Missing.Value
            Dim template As Object = Missing.Value
            Dim NewTemplate As Object = Missing.Value
            Dim DocType As Object = Missing.Value

            ' excelVersion 1 uses the old Word9 interop, and values above 1 use the current one.
            ' Below 1 nothing is started, yet the flag is still set.
            If excelVersion = 1 Then
                oWordApp = New Old.Word9.Interop.Application
                oWordApp.Visible = True
                oWordDoc = oWordApp.Documents().Add(template, NewTemplate, DocType, confirm)
                Try
                    oWordApp.Left = WordAppLeft
                    oWordApp.Top = WordAppTop
                    oWordApp.Width = WordAppWidth
                    oWordApp.Height = WordAppHeight
                Finally
                    oWordApp.Quit(confirm, confirm, confirm)
                End Try
            ElseIf excelVersion > 1 Then
                wordApp = New Microsoft.Office.Interop.Word.Application
                ' As in the Excel loader, FileValidation is changed only when excelVersion is
                ' exactly 3.
                If excelVersion = 3 Then
                    wordApp.FileValidation = MsoFileValidationMode.msoFileValidationSkip
                End If

                wordApp.Visible = True
                worddoc = wordApp.Documents.Add(template, NewTemplate, DocType, confirm)
                Try
                    wordApp.Left = WordAppLeft
                    wordApp.Top = WordAppTop
                    wordApp.Width = WordAppWidth
                    wordApp.Height = WordAppHeight
                Finally
                    wordApp.Quit(confirm, confirm, confirm)
                End Try
            End If

            WordAppInitialized = True
        Catch exc
            oMsg = exc.Message
            MessageBox.Show(oMsg, "Error in InitWordApp", _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Error, _
                                  MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the import for the items in ImportItemListView through clsImportData, choosing the
    ''' route with the same cbExcel and excelVersion rules as the loaders. After a successful import
    ''' the project's spreadsheet is saved and a success message is shown.
    ''' </summary>
    Private Sub Import()
        'Do Importing without displaying progress here.
        Try
            ' Rebuilds the queue list so that it reflects the ticks at the moment of import.
            ' clsImportData receives this form and works from its state.
            PopulateImportItemListView()
            BackButton.Enabled = False
            NextButton.Enabled = False
            btnCancel.Enabled = False

            Dim ImportDataInst As clsImportData = New clsImportData
            ImportDataInst.ImportSheetsForm = Me
            ' With cbExcel ticked and excelVersion below 1, neither branch runs, and the form
            ' closes without importing anything.
            If Me.cbExcel.Checked Then
                If excelVersion = 1 Then
                    If ImportDataInst.ImportEx9(ImpXlsFilePath) Then
                        Me.m_pForm.IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                        MessageBox.Show("Imported successfully!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                ElseIf excelVersion > 1 Then
                    If ImportDataInst.Import(ImpXlsFilePath) Then
                        Me.m_pForm.IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                        MessageBox.Show("Imported successfully!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If
            Else
                'use spreadsheetGear
                If ImportDataInst.ImportNoExcel(ImpXlsFilePath) Then
                    Me.m_pForm.IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                    MessageBox.Show("Imported successfully!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If

            ' The form closes whether or not the import reported success. Only an exception keeps
            ' it open.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Import", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
        Finally
            ' Cancel is re-enabled on every path, so after an exception the user can still close
            ' the wizard.
            btnCancel.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' One-shot handler started by Browse. It loads the index when no file is loaded yet, or when
    ''' the chosen path differs from the loaded one. Choosing the path that is already loaded
    ''' reloads nothing and shows its grids again.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim LoadWorksheetListSuccess As Boolean

        ' Disabled first, so that a slow load cannot be re-entered by a later tick.
        Me.Timer2.Enabled = False

        'Validate Excel file.

        If String.IsNullOrEmpty(ImpFilePathTextBox.Text) Then
            Exit Sub
        Else
            ' An empty ImpXlsFilePath means either the first browse or a previous failure, so any
            ' path chosen now is loaded.
            If String.IsNullOrEmpty(ImpXlsFilePath) Then
                If Me.cbExcel.Checked Then
                    If excelVersion = 1 Then
                        ' Same three-way choice of reader as Import: old interop for excelVersion
                        ' 1, current interop above 1, SpreadsheetGear when the box is unticked.
                        LoadWorksheetListSuccess = LoadWorksheetList2_Ex9()
                    ElseIf excelVersion > 1 Then
                        LoadWorksheetListSuccess = LoadWorksheetList2()
                    End If
                Else
                    LoadWorksheetListSuccess = LoadWorksheetListNoExcel()
                End If

                ' Clearing the path guarantees that the next browse reloads even the same file.
                ' The file-in-use case also lands here and shows the not-exported message after
                ' its own warning.
                If LoadWorksheetListSuccess = False Then
                    ImpXlsFilePath = String.Empty
                    TabControl1.SelectedIndex = 0
                    MessageBox.Show("Selected file is not exported by " & m_MDIParent1Form.ProdTitle & "." & Chr(13) & Chr(10) & "Please, select the file again.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    Panel2.Visible = True
                End If


            ElseIf ImpXlsFilePath <> ImpFilePathTextBox.Text Then
                'Prepare data for listview.
                If Me.cbExcel.Checked Then
                    If excelVersion = 1 Then
                        LoadWorksheetListSuccess = LoadWorksheetList2_Ex9()
                    ElseIf excelVersion > 1 Then
                        LoadWorksheetListSuccess = LoadWorksheetList2()
                    End If
                Else
                    LoadWorksheetListSuccess = LoadWorksheetListNoExcel()
                End If

                If LoadWorksheetListSuccess = False Then
                    ImpXlsFilePath = String.Empty
                    TabControl1.SelectedIndex = 0
                    MessageBox.Show("Selected file is not exported by this product." & Chr(13) & Chr(10) & "Please, select the file again.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    Panel2.Visible = True
                End If
            Else
                Panel2.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts the ticked rows in both grids and returns the total. For example, 3 ticked matched
    ''' rows (one of type "rtf") and 1 ticked non-matched row return 4 and set AnyRTFSelected. The
    ''' flag is only ever set to True, so the caller must pass it in as False.
    ''' </summary>
    Private Function GetTheNumberOfTicked(ByRef AnyRTFSelected As Boolean) As Integer
        Dim row As ItemInfo
        Dim i As Integer

        GetTheNumberOfTicked = 0
        For i = 0 To DataGridView1.Rows.Count - 1
            ' CBool turns an unset cell into False, so rows that were never touched count as
            ' unticked.
            If CBool(DataGridView1.Rows(i).Cells(2).Value) Then
                row = CType(DataGridView1.Rows(i).Tag, ItemInfo)
                If row.ItemType.ToUpper = "RTF" Then
                    AnyRTFSelected = True
                End If
                GetTheNumberOfTicked = GetTheNumberOfTicked + 1
            End If
        Next i

        For i = 0 To DataGridView2.Rows.Count - 1
            If CBool(DataGridView2.Rows(i).Cells(2).Value) Then
                row = CType(DataGridView2.Rows(i).Tag, ItemInfo)
                If row.ItemType.ToUpper = "RTF" Then
                    AnyRTFSelected = True
                End If
                GetTheNumberOfTicked = GetTheNumberOfTicked + 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Rebuilds ImportItemListView as the import queue. The first row is always "Initialisation..."
    ''' with no Tag. After it come ticked matched rows and then ticked non-matched rows, each tagged
    ''' with its ItemInfo and set to "Queued". Two ticked rows give three items. Any exception is
    ''' shown and returns False.
    ''' </summary>
    Private Function PopulateImportItemListView() As Boolean
        Dim DGrixRow As DataGridViewRow
        Dim row As ItemInfo
        Dim Col1Value As String
        Dim item As ListViewItem
        Dim j As Integer

        Try
            ImportItemListView.Items.Clear()
            item = Me.ImportItemListView.Items.Add("Initialisation...")
            item.SubItems.Add("Queued")

            For j = 0 To DataGridView1.Rows.Count - 1
                DGrixRow = DataGridView1.Rows(j)
                ' The Tag is read for every row but used only for ticked ones.
                row = CType(DGrixRow.Tag, ItemInfo)
                If CBool(DGrixRow.Cells(2).Value) Then
                    Col1Value = DGrixRow.Cells(0).Value.ToString
                    item = ImportItemListView.Items.Add(Col1Value)
                    item.Tag = row
                    item.SubItems.Add("Queued")
                End If
            Next
            For j = 0 To DataGridView2.Rows.Count - 1
                DGrixRow = DataGridView2.Rows(j)
                row = CType(DGrixRow.Tag, ItemInfo)
                If CBool(DGrixRow.Cells(2).Value) Then
                    Col1Value = DGrixRow.Cells(0).Value.ToString
                    item = ImportItemListView.Items.Add(Col1Value)
                    item.Tag = row
                    item.SubItems.Add("Queued")
                End If
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateImportItemListView", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Releases one reference to a COM object and then forces a garbage collection. Any exception,
    ''' such as one for an object that is not COM, is swallowed.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' One-shot check started by Load. If any WINWORD or EXCEL process is running, the user is told
    ''' that Browse will force them closed. Answering No closes the wizard, and Yes only continues,
    ''' because the killing happens in btnBrowse_Click.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False

        Dim prcArr() As Process
        Dim IsWordProcessRunning As Boolean
        prcArr = Process.GetProcessesByName("WINWORD")
        If prcArr.Length > 0 Then
            IsWordProcessRunning = True
        End If

        prcArr = Process.GetProcessesByName("EXCEL")
        If prcArr.Length > 0 Then
            ' The flag name says Word, but it is also set for Excel, so either application
            ' triggers the same prompt.
            IsWordProcessRunning = True
        End If

        If IsWordProcessRunning Then
            If MessageBox.Show("Word/Excel application is currently running on the computer." & Chr(13) & Chr(10) & "All Word/Excel documents must be closed before running import." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Would you like the program to force them to be closed when it browses to file?" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "(Alert!: Please, make sure to save all your current work before clicking 'Browse' button.)", m_MDIParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                Me.Close()
            End If
        End If
    End Sub
End Class
