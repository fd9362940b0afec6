Imports System.IO 'File.Exists
Imports Crownwood.DotNetMagic.Menus
Imports Crownwood.DotNetMagic.Controls 'TabPageCollection
Imports System.Diagnostics 'For Process class
Imports Microsoft.Office.Interop 'for Word export

''' <summary>
''' Drives a three-page export wizard: page 0 lists plan groups and their items from the profile's
''' tree-node tables with an Include tick box, page 1 takes the target .xls path and shows the
''' queued items, and page 2 shows only a picture while work runs. The Next button's text, set on
''' every page change, decides whether a click moves forward or exports. A one-shot timer warns at
''' start-up about running Word or Excel, and leaving page 0 with RTF items ticked and the Excel box
''' checked kills those processes and starts and quits Word once. Export hands this form to
''' clsExportData, picks one of three export routines by the check box and excelVersion, and arms a
''' second one-shot timer that opens the written file. pMainForm must be set before the form loads,
''' because loading and every message box title read through it.
''' </summary>
Public Class frmExportSheets
    Private m_pMainForm As frmMain
    ''' <summary>
    ''' Set only after InitWordApp finishes without an exception, so Word is started at most once
    ''' per wizard; if startup throws, it stays False and the next Next click tries again.
    ''' </summary>
    Private WordAppInitialized As Boolean

    Private m_MDIParent1Form As MDIParent1

    ''' <summary>
    ''' Must be assigned before Show, since Load runs LoadTreeViewList through m_pMainForm and
    ''' message boxes take their title from m_MDIParent1Form.
    ''' </summary>
    Public Property pMainForm() As frmMain
        Get
            pMainForm = m_pMainForm
        End Get
        Set(ByVal value As frmMain)
            m_pMainForm = value
            ' The main form's MdiParent is cached here as MDIParent1, so assigning a main form
            ' that has no such parent leaves m_MDIParent1Form empty and later ProdTitle reads
            ' fail.
            m_MDIParent1Form = m_pMainForm.MdiParent
        End Set
    End Property

    ''' <summary>
    ''' Lets the caller pick the opening page; setting it raises SelectionChanged, which sets the
    ''' buttons for that page.
    ''' </summary>
    Public WriteOnly Property InitTabPageIndex() As Integer
        Set(ByVal value As Integer)
            Me.TabControl1.SelectedIndex = value
        End Set
    End Property
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmExportSheets_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmExportSheets_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Export Wizard"

        Me.ExportItemListView.View = View.Details
        Me.ExportItemListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
        Me.ExportItemListView.MultiSelect = False
        Me.ExportItemListView.FullRowSelect = True
        Me.ExportItemListView.HideSelection = False
        Me.ExportItemListView.Columns.Add("Item", 305, HorizontalAlignment.Center)
        Me.ExportItemListView.Columns.Add("Status", 70, HorizontalAlignment.Center)

        ' The grid is filled before the check box is set; a check box state below 1 means the
        ' export will not go through the installed Office.
        Call LoadTreeViewList()
        If excelVersion < 1 Then
            Me.cbExcel.Checked = False
        Else
            Me.cbExcel.Checked = True
        End If
        ' Timer3 fires once after Load returns, so its Word/Excel warning shows over a wizard that
        ' is already visible.
        Me.Timer3.Enabled = True
    End Sub

    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        ' Button state per page: 0 is item selection, 1 is path and export (Next reads "Export"),
        ' and 2 is the busy picture page, where every button is off so no click can start work
        ' twice.
        Select Case TabControl1.SelectedIndex
            Case 0
                BackButton.Enabled = False
                NextButton.Enabled = True
                NextButton.Text = "Next"
                btnCancel.Enabled = True
            Case 1
                BackButton.Enabled = True
                NextButton.Enabled = True
                NextButton.Text = "Export"
                btnCancel.Enabled = True
            Case 2
                BackButton.Enabled = False
                NextButton.Enabled = False
                btnCancel.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the status list from scratch: one fixed "Initialisation..." line, then one line per
    ''' ticked item row, each carrying that row's node info in Tag and starting as "Queued". Group
    ''' rows are skipped even when ticked. Returns False after showing the error, and
    ''' NextButton_Click then goes back to page 0.
    ''' </summary>
    Private Function PopulateExportItemListView() As Boolean
        Try
            Dim DataGridViewRow As DataGridViewRow
            Dim GroupName As String
            Dim lvitem As System.Windows.Forms.ListViewItem
            Dim nodeValues As clsTreeView.TNodeInfo2
            Me.ExportItemListView.Items.Clear()
            lvitem = Me.ExportItemListView.Items.Add("Initialisation...")
            lvitem.SubItems.Add("Queued")
            For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                DataGridViewRow = Me.DataGridView1.Rows(i)
                nodeValues = DataGridViewRow.Tag
                ' Group rows carry NodeType "GROUP" in their Tag; only item rows become list
                ' entries, and their label comes from column 1.
                If nodeValues.NodeType.ToUpper() <> "GROUP" Then
                    If CBool(DataGridViewRow.Cells(2).Value) Then
                        GroupName = DataGridViewRow.Cells(1).Value.ToString
                        lvitem = Me.ExportItemListView.Items.Add(GroupName)
                        lvitem.Tag = nodeValues
                        lvitem.SubItems.Add("Queued")
                    End If
                End If
            Next
            PopulateExportItemListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateExportItemListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            PopulateExportItemListView = False
        End Try
    End Function

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Dim AnyRTFSelected As Boolean
        Try
            ' The button text acts as the wizard state: "Next" only on page 0 and "Export" only on
            ' page 1, as set in TabControl1_SelectionChanged.
            If Me.NextButton.Text = "Next" Then 'Step 1
                ' Page 2 is shown and the picture repainted first, so something is on screen while
                ' the tick count and the possibly slow Word startup run.
                Me.TabControl1.SelectedIndex = 2
                Me.PictureBox1.Refresh()
                'Check if there is selected RTF type items in the Group.
                If GetTheNumberOfTicked(AnyRTFSelected) = 0 Then
                    Me.TabControl1.SelectedIndex = 0
                    MessageBox.Show("No item has been selected." + vbCrLf + "Please, select items first.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If AnyRTFSelected Then
                    ' Processes are killed and Word started only when RTF items are ticked, the
                    ' Office export is chosen, and Word has not already been started by this form.
                    If Not WordAppInitialized And Me.cbExcel.Checked Then
                        KillWordAndExcelProcess()
                        InitWordApp()
                    End If
                End If

                If PopulateExportItemListView() Then
                    Me.TabControl1.SelectedIndex = 1
                Else
                    Me.TabControl1.SelectedIndex = 0
                End If
                Exit Sub
            End If
            If Me.NextButton.Text = "Export" Then 'Step 2
                Export()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NextButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Ends every process named WINWORD and then every one named EXCEL with Process.Kill, so
    ''' unsaved work in them is lost; Timer3's prompt is the only warning given. A process that
    ''' cannot be killed throws, which NextButton_Click catches and shows.
    ''' </summary>
    Public Sub KillWordAndExcelProcess()
        Dim ps() As Process
        Dim Pr As Process
        Dim i As Integer
        ps = Process.GetProcessesByName("WINWORD")
        For i = 0 To ps.Length - 1
            Pr = ps(i)
            Pr.Kill()
        Next i
        ps = Process.GetProcessesByName("EXCEL")
        For i = 0 To ps.Length - 1
            Pr = ps(i)
            Pr.Kill()
        Next i
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ' Steps one page back but never below page 0; from page 1 this returns to the selection
        ' grid.
        If (Me.TabControl1.SelectedIndex - 1) > -1 Then Me.TabControl1.SelectedIndex -= 1
    End Sub

    ''' <summary>
    ''' Fills the grid as a flat list in NodeOrder: a shaded row holding the name in column 0 for
    ''' each visible top-level group except "Available Sheets", followed by one row per visible
    ''' child item holding its name in column 1. Which column is filled is how the other handlers
    ''' tell group rows from item rows.
    ''' </summary>
    Private Sub LoadTreeViewList()
        Try
            Dim ProfileQry As String = String.Empty
            Dim NewRowIndex As Integer
            ' SelProfileID of -1 reads every tree node; a positive ID joins the profile's
            ' TreeNodesInst rows, taking order and Hidden from the profile and the rest from
            ' TreeNodes. Any other value leaves ProfileQry empty.
            If Me.m_pMainForm.IMDFileInst.SelProfileID = -1 Then
                ProfileQry = "SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"
            ElseIf Me.m_pMainForm.IMDFileInst.SelProfileID > 0 Then
                ProfileQry = "SELECT TreeNodesInst.NodeID AS NodeID, TreeNodesInst.NodeOrder AS NodeOrder, " _
                & "TreeNodesInst.Hidden AS Hidden, TreeNodes.NodeName AS NodeName, TreeNodes.NodeType AS NodeType, " _
                & "TreeNodes.PNodeID AS PNodeID, TreeNodes.HideWS AS HideWS, TreeNodes.NodeNameInst AS NodeNameInst, " _
                & "TreeNodes.ReadOnlyTx AS ReadOnlyTx FROM TreeNodesInst INNER JOIN TreeNodes ON TreeNodesInst.NodeID = TreeNodes.NodeID " _
                & "WHERE TreeNodesInst.ProfileID = " & CLng(Me.m_pMainForm.IMDFileInst.SelProfileID) & " " _
                & "ORDER BY TreeNodesInst.NodeOrder ASC"
            End If
            Dim DataTable As DataTable = m_pMainForm.IMDFileInst.DatabaseInst.ExecuteReader(ProfileQry)
            Dim DataRows As DataRow()
            Dim DataRowsChildRows As DataRow()

            DataRows = DataTable.Select("NodeName <> 'Available Sheets' AND PNodeID = 0", "NodeOrder ASC")
            If DataRows.Length > 0 Then
                Dim DataRow As DataRow
                Dim GroupID As Integer
                Dim GroupName As String
                Dim Hidden As Integer
                Dim HideWS As Integer
                Dim x As Integer
                Dim NodeListString As String
                Dim nodeValues As clsTreeView.TNodeInfo2
                For i As Integer = 0 To DataRows.GetUpperBound(0)
                    DataRow = DataRows(i)
                    ' A DBNull or empty Hidden counts as 0 (shown); any other value is converted
                    ' to Integer by the late-bound assignment.
                    If IsDBNull(DataRow!Hidden) Then
                        Hidden = 0
                    Else
                        If String.IsNullOrEmpty(DataRow!Hidden) Then
                            Hidden = 0
                        Else
                            Hidden = DataRow!Hidden
                        End If
                    End If
                    If Hidden = 0 Then
                        GroupID = DataRow!NodeID
                        GroupName = DataRow!NodeName
                        With nodeValues
                            .NodeID = GroupID
                            .GroupName = GroupName
                            .NodeType = DataRow!NodeType
                        End With
                        NewRowIndex = DataGridView1.Rows.Add
                        DataGridView1.Rows(NewRowIndex).Cells(0).Value = GroupName
                        DataGridView1.Rows(NewRowIndex).Tag = nodeValues
                        DataGridView1.Rows(NewRowIndex).DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(191, 219, 255)
                        ' Children are found by PNodeID equal to the group's NodeID and sorted by
                        ' NodeOrder, so items always appear directly under their own group row.
                        DataRowsChildRows = DataTable.Select("PNodeID = " & GroupID.ToString, "NodeOrder ASC")
                        For x = 0 To DataRowsChildRows.GetUpperBound(0)
                            DataRow = DataRowsChildRows(x)
                            NodeListString = ""
                            If IsDBNull(DataRow!Hidden) Then
                                Hidden = 0
                            Else
                                If String.IsNullOrEmpty(DataRow!Hidden) Then
                                    Hidden = 0
                                Else
                                    Hidden = DataRow!Hidden
                                End If
                            End If
                            If IsDBNull(DataRow!HideWS) Then
                                HideWS = 0
                            Else
                                If String.IsNullOrEmpty(DataRow!HideWS) Then
                                    HideWS = 0
                                Else
                                    HideWS = DataRow!HideWS
                                End If
                            End If
                            ' An item is listed only when it is neither hidden nor has HideWS set
                            ' and is not ReadOnlyTx; a group whose children all fail this still
                            ' gets its own row.
                            If (Hidden = 0 And HideWS = 0) And Not DataRow!ReadOnlyTx Then
                                ' The instance name wins over the base name unless it is DBNull or
                                ' empty; for example NodeNameInst "Cash Flow 2" is shown instead
                                ' of NodeName "Cash Flow".
                                If IsDBNull(DataRow!NodeNameInst) Then
                                    NodeListString = DataRow!NodeName
                                Else
                                    If String.IsNullOrEmpty(DataRow!NodeNameInst) Then
                                        NodeListString = DataRow!NodeName
                                    Else
                                        NodeListString = DataRow!NodeNameInst
                                    End If
                                End If
                                With nodeValues
                                    .NodeID = DataRow!NodeID
                                    .GroupName = GroupName
                                    .NodeType = DataRow!NodeType
                                End With
                                NewRowIndex = DataGridView1.Rows.Add
                                DataGridView1.Rows(NewRowIndex).Cells(1).Value = NodeListString
                                DataGridView1.Rows(NewRowIndex).Tag = nodeValues
                            End If
                        Next x
                    End If
                Next i
            End If
            DataGridView1.ClearSelection()
            ' NewRowIndex holds the index of the last row added, so fewer than 20 rows widens both
            ' text columns from 170 to 178, making the three columns 406 of the grid's 409 pixels
            ' instead of 390.
            If NewRowIndex < 20 Then
                DataGridView1.Columns(0).Width += 8
                DataGridView1.Columns(1).Width += 8
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadTreeViewList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Counts ticked rows whose column 0 is empty, i.e. item rows only, since group rows hold their
    ''' name there. For rows 0 group, 1 and 2 ticked items, 3 unticked item, it returns 2.
    ''' AnyRTFSelected is set True when a counted row's NodeType is "RTF" in any case, and is never
    ''' cleared here.
    ''' </summary>
    Private Function GetTheNumberOfTicked(ByRef AnyRTFSelected As Boolean) As Integer
        Dim Row As Integer
        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            If String.IsNullOrEmpty(Me.DataGridView1.Rows(i).Cells(0).Value) Then
                If CBool(Me.DataGridView1.Rows(i).Cells(2).Value) Then
                    Dim nodeValues As clsTreeView.TNodeInfo2 = Me.DataGridView1.Rows(i).Tag
                    If nodeValues.NodeType.ToUpper = "RTF" Then
                        AnyRTFSelected = True
                    End If
                    Row += 1
                End If
            End If
        Next
        Return Row
    End Function

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Clicking any cell drops the highlight, so the grid never shows a selected row, only tick
        ' marks.
        DataGridView1.ClearSelection()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Me.SaveFileDialog1.Title = "Export to Excel"
        Me.SaveFileDialog1.Filter = m_MDIParent1Form.ProdTitle & " File (*.xls)|*.xls"
        ' Suggests "Exp_" plus the open file's name without extension, e.g. "Exp_Plan" for
        ' Plan.imd; the text box is read-only, so this dialog is the only way to set the target
        ' path.
        Me.SaveFileDialog1.FileName = "Exp_" & Path.GetFileNameWithoutExtension(Me.m_pMainForm.IMDFileInst.IMDFilePath)

        If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.SaveLocTextBox.Text = Me.SaveFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' One-shot: it is enabled after a successful export and turns itself off before opening the
    ''' file with OpenDocument, which uses the program registered for the file's extension.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        If File.Exists(Me.SaveLocTextBox.Text) Then
            OpenDocument(Me.SaveLocTextBox.Text)
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        ' EndEdit commits the check box change first, so the Value read below is the new tick
        ' state and not the one before the click.
        Me.DataGridView1.EndEdit()
        If e.ColumnIndex = 2 And e.RowIndex >= 0 Then
            ' A tick on a group row (column 0 filled) is copied to every following row until the
            ' next group row or the end of the grid. With a group at row 0, items at rows 1 to 3
            ' and a group at row 4, ticking row 0 sets rows 1 to 3 and stops at i = 4. Ticking an
            ' item row changes only that row.
            If Not String.IsNullOrEmpty(Me.DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then
                Dim i As Integer
                Do
                    i += 1
                    If (e.RowIndex + i) >= Me.DataGridView1.Rows.Count Then Exit Do
                    If Not String.IsNullOrEmpty(Me.DataGridView1.Rows(e.RowIndex + i).Cells(0).Value) Then Exit Do
                    If CBool(Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        Me.DataGridView1.Rows(e.RowIndex + i).Cells(2).Value = True
                    Else
                        Me.DataGridView1.Rows(e.RowIndex + i).Cells(2).Value = False
                    End If
                Loop
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts Word visible with a new blank document, places its window at 0,0 sized 400 by 150,
    ''' then quits it. excelVersion 1 goes through the Old.Word9 interop, values above 1 through the
    ''' current Word interop, and other values start nothing but still set WordAppInitialized.
    ''' </summary>
    Private Sub InitWordApp()
        Try
            If excelVersion = 1 Then
                Dim WordAppOld As New Old.Word9.Interop.Application
                WordAppOld.Visible = True
                Dim TempDoc As Old.Word9.Interop.Document
                TempDoc = WordAppOld.Documents.Add


                Try
                    WordAppOld.Left = WordAppLeft
                    WordAppOld.Top = WordAppTop
                    WordAppOld.Width = WordAppWidth
                    WordAppOld.Height = WordAppHeight
                Finally
                    WordAppOld.Quit()
                End Try
            ElseIf excelVersion > 1 Then
                Dim WordAppNew As New Word.Application
                ' On version 3 file validation is skipped on this Word instance before it is
                ' shown.
                If excelVersion = 3 Then    '3rd version Office 14.0
                    WordAppNew.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
                End If

                WordAppNew.Visible = True
                Dim TempDoc As Word.Document
                TempDoc = WordAppNew.Documents.Add

                WordAppNew.WindowState = Word.WdWindowState.wdWindowStateNormal
                WordAppNew.Left = WordAppLeft
                WordAppNew.Top = WordAppTop
                WordAppNew.Width = WordAppWidth
                WordAppNew.Height = WordAppHeight

                WordAppNew.Quit()
            End If
            WordAppInitialized = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in InitWordApp", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run before anything is disabled: a path must be chosen, the Office route needs
    ''' excelVersion other than 0, and an existing target must not be in use. The list is then
    ''' rebuilt so every entry reads "Queued" again, controls are locked, and one export routine is
    ''' chosen: ExportEx9 for version 1, Export for versions above 1, or ExportNoExcel when the box
    ''' is unchecked.
    ''' </summary>
    Private Sub Export()
        Try
            If String.IsNullOrEmpty(Me.SaveLocTextBox.Text) Then
                MessageBox.Show("Please, select the file directory by clicking Browse button in the above.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If cbExcel.Checked AndAlso excelVersion = 0 Then
                MessageBox.Show("There is no Microsoft Excel application installed on the computer." + vbCrLf + "Please, install Microsoft Excel 2000 or later first in order to use this feature.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If File.Exists(Me.SaveLocTextBox.Text) Then
                If CFileInfo.FileInUse(Me.SaveLocTextBox.Text) Then
                    MessageBox.Show(Path.GetFileName(Me.SaveLocTextBox.Text) & " is being used by another process.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' Its result is not checked here, so the export proceeds even if rebuilding the list
            ' failed.
            PopulateExportItemListView()
            Me.SaveLocTextBox.Enabled = False
            Me.btnBrowse.Enabled = False
            Me.BackButton.Enabled = False
            Me.NextButton.Enabled = False
            Me.btnCancel.Enabled = False
            Dim ExportData As New clsExportData
            ' The exporter receives this form itself, including the item list just rebuilt.
            ExportData.ExportSheetsForm = Me
            'Export using MS Word/Excel installed on the computer
            If cbExcel.Checked Then
                If excelVersion = 1 Then    'must install(Office Primary Interop Assemblies 2003(or 2007)) to 2000 machine
                    If ExportData.ExportEx9(Me.SaveLocTextBox.Text) Then
                        MessageBox.Show("Exported successfully!", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        ' The file is not opened here; Timer1 opens it on its first tick, after
                        ' this handler has returned.
                        Me.Timer1.Enabled = True
                    End If
                ElseIf excelVersion > 1 Then
                    If ExportData.Export(Me.SaveLocTextBox.Text) Then
                        MessageBox.Show("Exported successfully!", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Me.Timer1.Enabled = True
                    End If
                End If
            Else
                If ExportData.ExportNoExcel(Me.SaveLocTextBox.Text) Then
                    MessageBox.Show("Exported successfully!", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.Timer1.Enabled = True
                End If
            End If
            ' The wizard closes after any export that did not throw, whatever the routine
            ' returned; only an exception keeps it open, with just Close re-enabled by the Finally
            ' block.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Export", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            If ex.InnerException IsNot Nothing Then
                ' The inner exception's full text, stack trace included, is shown in a second box
                ' after the short message.
                MsgBox(ex.InnerException.ToString)
            End If
            Exit Sub
        Finally
            Me.btnCancel.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' One-shot start-up check: if any WINWORD or EXCEL process is running, the user must agree to
    ''' have them closed; No closes the wizard, while Yes only continues, and the processes are
    ''' ended later in NextButton_Click when RTF items are exported through Office.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False
        Dim ps() As Process
        Dim Isword As Boolean
        ps = Process.GetProcessesByName("WINWORD")
        If ps.Length > 0 Then Isword = True
        ps = Process.GetProcessesByName("EXCEL")
        ' Isword is True when either Word or Excel is running, not only Word.
        If ps.Length > 0 Then Isword = True
        If Isword Then
            Dim retAns As Integer
            retAns = MessageBox.Show("Word/Excel application is currently running on the computer." + vbCrLf + _
            "All Word/Excel documents must be closed before running export." + vbCrLf + vbCrLf + _
            "Would you like the program to force them to be closed when it starts exporting?" + vbCrLf + vbCrLf + _
            "(Alert!: Please, make sure to save all your current work before clicking 'Next' button.)", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            If retAns = Windows.Forms.DialogResult.No Then
                Me.Close()
            End If
        End If
    End Sub
End Class
