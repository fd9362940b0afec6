Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports SpreadsheetGear

''' <summary>
''' A dialog that edits the product's navigation tree in memory and writes it back only when OK is
''' pressed. LoadTreeConfig fills one DataSet from the Access tables. Every button and grid handler
''' then changes those DataRows and mirrors the change in the controls. btnOK_Click pushes all
''' tables through their adapters; Cancel throws the DataSet away. Root rows of TreeNodes (PNodeID =
''' 0) are the groups, except the one named 'Available Sheets', which holds unassigned worksheets.
''' The selected group's NodeID is kept in the hidden Label3, which the arrow and VeryHidden
''' handlers read as their key.
''' </summary>
Public Class frmCustTree
    Private listboxCol As New Collection
    Private gGroupCnt As Integer
    ''' <summary>
    ''' Stored by the WorkBook setter; nothing in this class reads it.
    ''' </summary>
    Private m_WorkBook As IWorkbook
    Private m_SpreadSheetFilePath As String
    ''' <summary>
    ''' Given to the constructor; it supplies the database connection, table checks, NodeID
    ''' generation and the worksheet helper used when sheets move between groups.
    ''' </summary>
    Private m_IMDFileInst As clsIMDFile
    ''' <summary>
    ''' Opened in LoadTreeConfig and left open while the dialog is up. It is closed after a save in
    ''' btnOK_Click, or in FormClosing on any other close.
    ''' </summary>
    Private m_AccessConnection As OleDbConnection    'the database connection
    ''' <summary>
    ''' Its OleDbCommandBuilder gives it the insert, update and delete commands that btnOK_Click
    ''' uses to write the TreeNodes table back.
    ''' </summary>
    Private WithEvents m_Adapter As OleDbDataAdapter 'this is the same adapter used to populate the table columns in the dataset
    Private m_UserTxAdapter As OleDbDataAdapter
    Private m_DefaultTxAdapter As OleDbDataAdapter
    Private m_TreeNodesInstAdapter As OleDbDataAdapter
    Private m_MPButtonListAdapter As OleDbDataAdapter
    Private m_dtSet As DataSet
    ''' <summary>
    ''' Rows use PNodeID 0 for top-level nodes, NodeType "Group", "WS" or "RTF", and a NodeOrder
    ''' that counts from 1 within each parent. Every handler keeps NodeOrder in step with the
    ''' on-screen order.
    ''' </summary>
    Private m_dtTable As DataTable    'this is the table created from the dataset, that is also linked to the database table.
    Private m_dtUserTxTable As DataTable
    Private m_dtDefaultTxTable As DataTable
    ''' <summary>
    ''' Only created when the database has a TreeNodesInst table; it holds one row per node and
    ''' profile.
    ''' </summary>
    Private m_dtTreeNodesInstTable As DataTable
    Private m_dtMPButtonListTable As DataTable
    ''' <summary>
    ''' Only loaded when a Profile table exists. The arrow handlers read it only after checking that
    ''' both Profile and TreeNodesInst exist.
    ''' </summary>
    Private m_ProfileDtTable As DataTable        'Table with the profiles that contain the selected workbook.
    ''' <summary>
    ''' Folder beside the executable, passed to the clsRTF constructor in the Load handler.
    ''' </summary>
    Private m_RTFTemplPath As String = System.Windows.Forms.Application.StartupPath & "\RTF Template"
    Private m_RTFInst As clsRTF
    Private m_ImageList As ImageList
    ''' <summary>
    ''' Used only for its ProdTitle in message box captions, so it must be set before any validation
    ''' message can be shown.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1
    ''' <summary>
    ''' Becomes True once Timer1 fires after a change. btnOK_Click needs it True, or Timer1 still
    ''' running, before it runs the profile update. The group and item reorder buttons never start
    ''' the timer, so they never set it.
    ''' </summary>
    Private m_TreeViewUpdated As Boolean
    ''' <summary>
    ''' Set for whichever listview item is selected, RTF or not; ReadOnlyTxCheckBox_Click writes to
    ''' it.
    ''' </summary>
    Private m_SelRTFDtRow As DataRow        'Datarow of the currently selected RTF node

    ''' <summary>
    ''' Lets other classes reach the file object this form edits, for example a clsProfile that is
    ''' handed this form.
    ''' </summary>
    Public ReadOnly Property IMDFileInst() As clsIMDFile
        Get
            Return m_IMDFileInst
        End Get
    End Property

    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal Value As MDIParent1)
            m_MDIParent1Form = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored only; this class never reads the path back.
    ''' </summary>
    Public WriteOnly Property SpreadSheetFilePath() As String
        Set(ByVal Value As String)
            m_SpreadSheetFilePath = Value
        End Set
    End Property

    Public WriteOnly Property WorkBook() As IWorkbook
        Set(ByVal Value As IWorkbook)
            m_WorkBook = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form loads, because the Load handler attaches it to SngleGrpListView.
    ''' Items use image index 1 for worksheets and 6 for RTF nodes.
    ''' </summary>
    Public WriteOnly Property ImageList() As ImageList
        Set(ByVal Value As ImageList)
            m_ImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' Empties the groups grid without touching any DataRow.
    ''' </summary>
    Private Sub ClearGroupsInDataGrid()
        Dim iRowIdx As Integer
        Dim iRow As DataGridViewRow
        Dim iGroupID As Integer

        ' The bound is fixed at the starting count. Each pass removes the row at index 0, because
        ' iGroupID keeps its default of 0, and the rest shift up. So N passes remove all N rows.
        For iRowIdx = 0 To DatGrdViewGroups.Rows.Count - 1
            iRow = DatGrdViewGroups.Rows(iGroupID)
            DatGrdViewGroups.Rows.Remove(iRow)
        Next
    End Sub

    ''' <summary>
    ''' Builds the in-memory model and fills the groups grid, the button grid and the available
    ''' sheets list. Any failure, such as a missing table or a missing 'Available Sheets' node, is
    ''' only reported in a message box, which leaves the form partly filled.
    ''' </summary>
    Private Sub LoadTreeConfig()
        Dim i As Integer
        Dim sNodeID As String
        Dim sNodeName As String
        Dim dtRow As DataRow
        Dim dtRows() As DataRow
        Dim iRow As Integer
        Dim iWSID As Integer
        Dim sSheetName As String

        Try
            m_dtSet = New DataSet

            ' The connection object belongs to DatabaseInst. This form opens it here and closes it
            ' itself later.
            m_AccessConnection = m_IMDFileInst.DatabaseInst.Connection
            m_AccessConnection.Open()

            'Fill Treenodes table
            m_Adapter = New OleDbDataAdapter("SELECT * FROM TreeNodes ORDER BY NodeID", m_AccessConnection)
            Dim cb As OleDbCommandBuilder
            cb = New OleDbCommandBuilder(m_Adapter)
            ' FillSchema on a DataSet creates a table named "Table" with the source schema (keys,
            ' column types). It is renamed at once so that the next adapter's FillSchema creates a
            ' new "Table" instead of merging into this one. Each block below repeats this create,
            ' rename and fill order.
            m_Adapter.FillSchema(m_dtSet, SchemaType.Source)
            m_dtTable = m_dtSet.Tables("Table")
            m_dtTable.TableName = "TreeNodes"

            ' Fill targets the renamed table by name, so rows land in the table that already
            ' carries the schema.
            m_Adapter.Fill(m_dtSet, "TreeNodes")

            'Fill Profile table
            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") Then
                ' A plain reader result, not an adapter-backed table, so profile rows are read but
                ' never saved by this form.
                m_ProfileDtTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder ASC")
            End If

            'If there is any profile defined, the profile nodes are loaded to define their visibility
            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("TreeNodesInst") Then
                'Fill TreenodesInst table (table with the visibility configuration for each profile)
                m_TreeNodesInstAdapter = New OleDbDataAdapter("SELECT * FROM TreeNodesInst ORDER BY NodeID", m_AccessConnection)
                Dim cb3 As OleDbCommandBuilder
                ' The command builder is what lets m_TreeNodesInstAdapter.Update in btnOK_Click
                ' write changed visibility rows.
                cb3 = New OleDbCommandBuilder(m_TreeNodesInstAdapter)
                m_TreeNodesInstAdapter.FillSchema(m_dtSet, SchemaType.Source)
                m_dtTreeNodesInstTable = m_dtSet.Tables("Table")
                m_dtTreeNodesInstTable.TableName = "TreeNodesInst"
                m_TreeNodesInstAdapter.Fill(m_dtSet, "TreeNodesInst")
            End If

            'Fill UserText table
            m_UserTxAdapter = New OleDbDataAdapter("SELECT * FROM UserText", m_AccessConnection)
            Dim cb5 As OleDbCommandBuilder
            cb5 = New OleDbCommandBuilder(m_UserTxAdapter)
            m_UserTxAdapter.FillSchema(m_dtSet, SchemaType.Source)
            m_dtUserTxTable = m_dtSet.Tables("Table")
            m_dtUserTxTable.TableName = "UserText"

            m_UserTxAdapter.Fill(m_dtSet, "UserText")

            ' A DataRelation with default settings also adds constraints: NodeID must be unique in
            ' TreeNodes, and each UserText NodeID must match a TreeNodes row. Deleting a TreeNodes
            ' row then also deletes its UserText rows, by the default cascade rule. An orphan
            ' UserText row makes this line throw.
            m_dtSet.Relations.Add(New DataRelation("ParentChild", m_dtSet.Tables("TreeNodes").Columns("NodeID"), m_dtSet.Tables("UserText").Columns("NodeID")))

            'Fill DefaultText table
            m_DefaultTxAdapter = New OleDbDataAdapter("SELECT * FROM DefaultText", m_AccessConnection)
            Dim cb6 As OleDbCommandBuilder
            cb6 = New OleDbCommandBuilder(m_DefaultTxAdapter)
            m_DefaultTxAdapter.FillSchema(m_dtSet, SchemaType.Source)
            m_dtDefaultTxTable = m_dtSet.Tables("Table")
            m_dtDefaultTxTable.TableName = "DefaultText"

            m_DefaultTxAdapter.Fill(m_dtSet, "DefaultText")

            ' Same constraints and cascade for DefaultText, so removing a group or node row also
            ' removes its default text rows.
            m_dtSet.Relations.Add(New DataRelation("ParentChild2", m_dtSet.Tables("TreeNodes").Columns("NodeID"), m_dtSet.Tables("DefaultText").Columns("NodeID")))

            ' gbProdType and ProductType are defined elsewhere. m_dtMPButtonListTable exists only
            ' for MP, and every button-grid handler depends on it.
            If gbProdType = ProductType.MP Then
                'Fill MPButtonList table
                m_MPButtonListAdapter = New OleDbDataAdapter("SELECT * FROM MPButtonList ORDER BY ButtonOrder", m_AccessConnection)
                Dim cb7 As OleDbCommandBuilder
                cb7 = New OleDbCommandBuilder(m_MPButtonListAdapter)
                m_MPButtonListAdapter.FillSchema(m_dtSet, SchemaType.Source)
                m_dtMPButtonListTable = m_dtSet.Tables("Table")
                m_dtMPButtonListTable.TableName = "MPButtonList"
                m_MPButtonListAdapter.Fill(m_dtSet, "MPButtonList")
            End If

            ClearGroupsInDataGrid()

            'Load Groups
            dtRows = m_dtTable.Select("NodeName <> 'Available Sheets' AND PNodeID = 0", "NodeOrder ASC")
            For iRow = 0 To dtRows.GetUpperBound(0)
                dtRow = dtRows(iRow)

                'Reading tables and inserting items in the groups grid.
                sNodeID = dtRow.Item("NodeID")
                sNodeName = dtRow.Item("NodeName")
                i = DatGrdViewGroups.Rows.Add()
                DatGrdViewGroups.Rows(i).Tag = sNodeID
                DatGrdViewGroups.Rows(i).Cells(0).Value = sNodeName
                ' GrpFilterID may be DBNull or empty; in both cases the filter cell stays empty.
                If Not IsDBNull(dtRow.Item("GrpFilterID")) AndAlso Not String.IsNullOrEmpty(dtRow.Item("GrpFilterID")) Then
                    DatGrdViewGroups.Rows(i).Cells(1).Value = dtRow.Item("GrpFilterID")
                End If
            Next iRow

            ' Clears the grid's default selection so that no group's contents load until the user
            ' picks one.
            For iRow = 0 To DatGrdViewGroups.SelectedCells.Count - 1
                DatGrdViewGroups.SelectedCells(iRow).Selected = False
            Next

            If gbProdType = ProductType.MP Then
                DataGridView1.Rows.Clear()
                ' ButtonOrder comes from the ORDER BY in the adapter query, so rows arrive already
                ' sorted. The Tag keeps ButtonID for later lookups.
                For iRow = 0 To m_dtMPButtonListTable.Rows.Count - 1
                    dtRow = m_dtMPButtonListTable.Rows(iRow)

                    'Reading tables and inserting items in the buttons grid.
                    i = DataGridView1.Rows.Add()

                    DataGridView1.Rows(i).Tag = dtRow.Item("ButtonID")
                    DataGridView1.Rows(i).Cells(0).Value = dtRow.Item("ButtonName")
                    DataGridView1.Rows(i).Cells(1).Value = dtRow.Item("GrpFilterID")
                Next iRow

                For iRow = 0 To DataGridView1.SelectedCells.Count - 1
                    DataGridView1.SelectedCells(iRow).Selected = False
                Next
            End If

            'Load all the spreadsheets
            lstAvailSheets.Items.Clear()
            ' Assumes exactly one root 'Available Sheets' node. If there is none, dtRows(0) throws
            ' and the sheet list stays empty.
            dtRows = m_dtTable.Select("NodeName = 'Available Sheets' AND PNodeID = 0")
            iWSID = dtRows(0).Item("NodeID")
            ' The worksheets listed as available are the children of that holder node, in
            ' NodeOrder.
            dtRows = m_dtTable.Select("PNodeID = " & iWSID, "NodeOrder ASC")
            For iRow = 0 To dtRows.GetUpperBound(0)
                dtRow = dtRows(iRow)

                'Reading tables and inserting items in the sheets listbox.
                sSheetName = dtRow.Item("NodeName")
                lstAvailSheets.Items.Add(sSheetName)
            Next iRow

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error in LoadTreeConfig", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a new empty group named "NoName" after every existing root node, then selects it so
    ''' the user can rename it in place.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim dtRow As DataRow
        Dim dtRows() As DataRow
        Dim iNodeOrder As Integer
        Dim dtNewRow As DataRow
        Dim iNodeID As Integer
        Dim iRow As Integer


        Try
            'We activate the timer in order to populate the Treeview after 5 seconds
            Timer1.Enabled = True

            ' Includes the 'Available Sheets' root, so the new group gets an order above every
            ' root. For example, roots with orders 1, 2 and 3 give the new group order 4.
            dtRows = m_dtTable.Select("PNodeID = 0", "NodeOrder ASC")
            dtRow = dtRows(dtRows.GetUpperBound(0))
            iNodeOrder = dtRow.Item("NodeOrder") + 1

            dtNewRow = m_dtTable.NewRow
            ' The NodeID is taken from GetNextNodeIDFromDtTable, looking at the in-memory table so
            ' rows not yet saved count too.
            dtNewRow("NodeID") = m_IMDFileInst.DatabaseInst.GetNextNodeIDFromDtTable(m_dtTable, "NodeID")
            dtNewRow("NodeName") = "NoName"
            dtNewRow("Depth") = 0
            dtNewRow("NodeOrder") = iNodeOrder
            dtNewRow("PNodeID") = 0
            dtNewRow("NodeType") = "Group"
            m_dtTable.Rows.Add(dtNewRow)

            iNodeID = dtNewRow("NodeID")

            iRow = DatGrdViewGroups.Rows.Add()
            ' Selecting the cell before the Tag is set can fire SelectionChanged while Tag is
            ' Nothing, which that handler ignores. The explicit call after the Tag is set is what
            ' loads the new (empty) group into the lower panel.
            DatGrdViewGroups.Rows(iRow).Cells(0).Selected = True
            DatGrdViewGroups.Rows(iRow).Cells(0).Value = "NoName"
            DatGrdViewGroups.Rows(iRow).Tag = iNodeID

            DatGrdViewGroups_SelectionChanged(sender, e)
            DatGrdViewGroups.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnAdd_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected group. Its worksheets return to the available sheets, its RTF nodes are
    ''' removed through clsRTF and their names go back to the RTF list. The remaining root nodes are
    ''' then numbered again.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim i As Integer
        Dim dtRows() As DataRow
        Dim dtRow As DataRow
        Dim iGroupID As Integer
        Dim iWSID As Integer
        Dim sNodeType As String
        Dim sNodeName As String
        Dim dtWSRow As DataRow
        Dim iRow As Integer
        Dim iNewNodeOrder As Integer
        Dim iRowIndex As Integer
        Dim dtGridRow As DataGridViewRow

        Try
            If DatGrdViewGroups.SelectedCells.Count > 0 Then
                'We activate the timer in order to populate the Treeview after 5 seconds
                Timer1.Enabled = True
                iRowIndex = DatGrdViewGroups.SelectedCells(0).RowIndex
                dtGridRow = DatGrdViewGroups.Rows(iRowIndex)

                ' The Tag holds the group's NodeID. Option Strict Off lets it be assigned to an
                ' Integer directly.
                iGroupID = dtGridRow.Tag

                'Getting the "available sheets node" identifier
                dtRows = m_dtTable.Select("NodeName = 'Available Sheets' AND PNodeID = 0")
                dtWSRow = dtRows(0)
                iWSID = dtWSRow.Item("NodeID")

                'Getting the highest node order in the available sheets group to insert items in this group.
                dtRows = m_dtTable.Select("PNodeID =" & iWSID, "NodeOrder ASC")
                ' When 'Available Sheets' is empty, the returned sheets are numbered from 1.
                If dtRows.GetLength(0) > 0 Then
                    dtWSRow = dtRows(dtRows.GetUpperBound(0))
                    iNewNodeOrder = dtWSRow.Item("NodeOrder")
                Else
                    iNewNodeOrder = 0
                End If

                'Items are removed from both, the treeview and the spreadsheets, and the tree definition tables
                dtRows = m_dtTable.Select("PNodeID =" & iGroupID, "NodeOrder ASC")
                For iRow = 0 To dtRows.GetUpperBound(0)
                    dtRow = dtRows(iRow)

                    'Getting table row information
                    sNodeType = dtRow.Item("NodeType")

                    'If item is a Worksheet, the definition is moved to the Available sheets group
                    If sNodeType.ToUpper = "WS" Then
                        dtRow.Item("PNodeID") = iWSID
                        iNewNodeOrder = iNewNodeOrder + 1
                        dtRow.Item("NodeOrder") = iNewNodeOrder

                    ElseIf sNodeType.ToUpper = "RTF" Then
                        'If item is an RTF, the node and its child nodes are deleted from the database
                        'and the node is inserted as available for future groups.
                        sNodeName = dtRow.Item("NodeName")
                        ' The RTF node's data rows are handled by clsRTF against TreeNodes and
                        ' DefaultText. Only its name is put back into the RTF list here.
                        m_RTFInst.RemoveRTFFromGroup(m_dtTable, m_dtDefaultTxTable, dtRow.Item("NodeID"), dtRow.Item("NodeName"))
                        RTFListBox.Items.Add(sNodeName)
                    End If
                Next iRow

                'We delete the deleted group from the datGridView
                dtRows = m_dtTable.Select("NodeID = " & iGroupID)
                dtRow = dtRows(0)
                ' Delete only marks the row. Select returns current rows by default, so the
                ' renumbering below skips it. The related UserText and DefaultText rows go with it
                ' through the relations built in LoadTreeConfig.
                dtRow.Delete()

                'We reorder the Nodeorder values for the datGridView
                dtRows = m_dtTable.Select("PNodeID = 0", "NodeOrder ASC")
                ' All root rows, 'Available Sheets' included, are numbered from 1 in their present
                ' order. This closes the gap left by the deleted group.
                For iRow = 0 To dtRows.GetUpperBound(0)
                    dtRow = dtRows(iRow)
                    dtRow.Item("NodeOrder") = iRow + 1
                Next iRow

                DatGrdViewGroups.Rows.Remove(dtGridRow)

                SngleGrpListView.Items.Clear()
                'Nodes from the deleted group are moved to the available sheets group
                lstAvailSheets.Items.Clear()
                dtRows = m_dtTable.Select("PNodeID = " & iWSID, "NodeOrder ASC")

                For iRow = 0 To dtRows.GetUpperBound(0)
                    dtRow = dtRows(iRow)

                    'Reading tables and inserting items in the sheets listbox.
                    sNodeName = dtRow.Item("NodeName")
                    lstAvailSheets.Items.Add(sNodeName)
                Next iRow

                ' If the grid moved its selection to another row, that group's contents are shown.
                ' Otherwise the lower panel is disabled and Label3 is cleared, so the arrows have
                ' no group to act on.
                If DatGrdViewGroups.SelectedCells.Count > 0 Then
                    iRowIndex = DatGrdViewGroups.SelectedCells(0).RowIndex
                    DatGrdViewGroups_SelectionChanged(sender, e)
                Else
                    btnLeftArrow.Enabled = False
                    btnRightArrow.Enabled = False
                    SngleGrpListView.Enabled = False
                    VeryHiddenCheckBox.Enabled = False
                    Label3.Text = ""
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnRemove_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' Moves the selected group one row up in the grid, then writes every grid row's position back
    ''' to NodeOrder.
    ''' </summary>
    Private Sub btnGrpUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrpUp.Click
        Dim iRowPos As Integer
        Dim dtRow As DataGridViewRow
        Dim iPreviousRowPos As Integer
        Dim dtDataRow As DataRow
        Dim dtRows() As DataRow
        Dim i, iGroupID, iRow As Integer

        Try
            If DatGrdViewGroups.SelectedCells.Count > 0 Then
                iRowPos = DatGrdViewGroups.SelectedCells(0).RowIndex

                ' GetPreviousRow over the visible rows returns the index of the row above, or -1 on
                ' the first row, which ends the handler.
                iPreviousRowPos = DatGrdViewGroups.Rows.GetPreviousRow(iRowPos, DataGridViewElementStates.Visible)

                If (iPreviousRowPos < 0) Then
                    Exit Sub
                End If

                dtRow = DatGrdViewGroups.Rows(iRowPos)


                ' The same DataGridViewRow object is removed and reinserted, so its Tag (the
                ' NodeID) moves with it.
                DatGrdViewGroups.Rows.RemoveAt(iRowPos)
                DatGrdViewGroups.Rows.Insert(iPreviousRowPos, dtRow)

                DatGrdViewGroups.CurrentCell = DatGrdViewGroups.Rows(iPreviousRowPos).Cells(0)

                'Loop to reorder the nodes orders following the datguidgridview
                For iRow = 0 To DatGrdViewGroups.Rows.Count - 1
                    iGroupID = DatGrdViewGroups.Rows(iRow).Tag
                    dtRows = m_dtTable.Select("NodeID = " & iGroupID)
                    dtDataRow = dtRows(0)
                    dtDataRow.Item("NodeOrder") = iRow + 2
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnGrpUp_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnGrpUp_Click. It moves the selected group one row down and writes the same
    ''' NodeOrder = position + 2 numbering back.
    ''' </summary>
    Private Sub btnGrpDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrpDown.Click
        Dim iRowPos As Integer
        Dim dtRow As DataGridViewRow
        Dim iNextRowPos As Integer
        Dim dtDataRow As DataRow
        Dim dtRows() As DataRow
        Dim i, iGroupID, iRow As Integer

        Try
            If DatGrdViewGroups.SelectedCells.Count > 0 Then
                iRowPos = DatGrdViewGroups.SelectedCells(0).RowIndex

                ' -1 means the selected group is already the last row.
                iNextRowPos = DatGrdViewGroups.Rows.GetNextRow(iRowPos, DataGridViewElementStates.Visible)

                If (iNextRowPos < 0) Then
                    Exit Sub
                End If

                dtRow = DatGrdViewGroups.Rows(iRowPos)

                DatGrdViewGroups.Rows.RemoveAt(iRowPos)
                DatGrdViewGroups.Rows.Insert(iNextRowPos, dtRow)

                DatGrdViewGroups.CurrentCell = DatGrdViewGroups.Rows(iNextRowPos).Cells(0)


                'Loop to reorder the nodes orders following the datguidgridview
                For iRow = 0 To DatGrdViewGroups.Rows.Count - 1
                    iGroupID = DatGrdViewGroups.Rows(iRow).Tag
                    dtRows = m_dtTable.Select("NodeID = " & iGroupID)
                    dtDataRow = dtRows(0)
                    dtDataRow.Item("NodeOrder") = iRow + 2
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnGrpDown_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the item selected on the right into the group whose NodeID is in Label3. On the sheets
    ''' tab it moves a worksheet. On the RTF tab it adds an RTF node, unless that RTF already
    ''' belongs to another group. Both arrows are disabled during the work and always re-enabled in
    ''' Finally.
    ''' </summary>
    Private Sub btnLeftArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftArrow.Click
        Dim i As Integer
        Dim dtRows() As DataRow
        Dim dtRow As DataRow
        Dim iWSID As Integer
        Dim iNewNodeOrder As Integer
        Dim iNewNodeID As Integer
        Dim iRTFID As Integer
        Dim bExists As Boolean
        Dim sNodeName As String
        Dim lvItem As ListViewItem
        Dim lvLinkItem As ListViewItem
        Dim sSheetNodeName As String = String.Empty
        Dim sRTFNodeName As String = String.Empty
        Dim iPropID As Integer
        Dim iSheetNodeID As Integer
        Dim iPolarID As Integer
        Dim iSpectrumID As Integer

        Try
            btnLeftArrow.Enabled = False
            btnRightArrow.Enabled = False
            lvItem = Nothing
            If TabControl2.SelectedIndex = 0 Then 'Work Sheets
                If lstAvailSheets.SelectedItem Is Nothing Then
                    Exit Sub
                End If

                'We activate the timer in order to populate the Treeview after 5 seconds
                Timer1.Enabled = True
                sSheetNodeName = lstAvailSheets.SelectedItem

                'Getting the "available sheets node" identifier
                dtRows = m_dtTable.Select("NodeName = 'Available Sheets' AND PNodeID = 0")
                dtRow = dtRows(0)
                iWSID = dtRow.Item("NodeID")

                'Getting the highest node order in the selected group to insert items in this group.
                dtRows = m_dtTable.Select("PNodeID = " & Label3.Text, "NodeOrder ASC")
                If dtRows.GetLength(0) > 0 Then
                    dtRow = dtRows(dtRows.GetUpperBound(0))
                    iNewNodeOrder = dtRow.Item("NodeOrder") + 1
                Else
                    iNewNodeOrder = 1
                End If

                ' AddWSToGroup moves the sheet's row from the 'Available Sheets' node into the
                ' group. The value iSheetNodeID holds afterwards is used as the listview Tag and
                ' as the TreeNodesInst key.
                m_IMDFileInst.WorkSheetInst.AddWSToGroup(m_dtTable, sSheetNodeName, iWSID, iNewNodeOrder, CInt(Label3.Text), iSheetNodeID)

                If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") And m_IMDFileInst.DatabaseInst.CheckIfTableExists("TreeNodesInst") Then
                    ' For every profile that has a TreeNodesInst row for this sheet, that row gets
                    ' the same NodeOrder and Hidden = 2, the value this form also uses for
                    ' VeryHidden.
                    For iProfileIdx As Integer = 0 To m_ProfileDtTable.Rows.Count - 1
                        dtRow = m_ProfileDtTable.Rows(iProfileIdx)
                        dtRows = m_dtTreeNodesInstTable.Select("NodeID = " & iSheetNodeID & " AND ProfileID = " & dtRow.Item("ProfileID"))
                        If dtRows.GetLength(0) > 0 Then
                            dtRow = dtRows(0)
                            'Nodeorder value in treenodesinst is equal than nodeorder value in Treenodes
                            dtRow.Item("NodeOrder") = iNewNodeOrder
                            dtRow.Item("Hidden") = 2
                        End If
                    Next iProfileIdx
                End If


                lvItem = SngleGrpListView.Items.Add(sSheetNodeName, 1)
                lvItem.Tag = iSheetNodeID
                lstAvailSheets.Items.Remove(sSheetNodeName)
                lvItem.Selected = True

            ElseIf TabControl2.SelectedIndex = 1 Then 'RTF
                If RTFListBox.SelectedItem Is Nothing Then
                    Exit Sub
                End If

                'We activate the timer in order to populate the Treeview after 5 seconds
                Timer1.Enabled = True
                sRTFNodeName = RTFListBox.SelectedItem

                'Getting the highest node order in the group where we want to insert the RTF node.
                dtRows = m_dtTable.Select("PNodeID = " & Label3.Text, "NodeOrder ASC")
                If dtRows.GetLength(0) > 0 Then
                    dtRow = dtRows(dtRows.GetUpperBound(0))
                    iNewNodeOrder = dtRow.Item("NodeOrder") + 1
                Else
                    iNewNodeOrder = 1
                End If

                ' Single quotes are doubled because the name is placed inside a quoted DataTable
                ' filter expression. Without this, a name with an apostrophe would break the
                ' filter.
                dtRows = m_dtTable.Select("NodeName = '" & sRTFNodeName.Replace("'", "''") & "' AND NodeType = 'RTF'")
                If dtRows.GetLength(0) > 0 Then
                    dtRow = dtRows(0)
                    ' PNodeID of the first RTF row with this name. It stays 0 when no such row
                    ' exists or when the RTF sits at the root.
                    iRTFID = dtRow.Item("PNodeID")
                End If

                ' Adding is allowed only when the RTF is unplaced or already in this same group;
                ' any other parent shows the information message below.
                If iRTFID = 0 Or iRTFID = CInt(Label3.Text) Then
                    'If the selected RTF node has not been added to any group or it has been added to the selected group
                    'We add the selected RTF node to the new group
                    dtRows = m_dtTable.Select("NodeName = '" & sRTFNodeName.Replace("'", "''") & "' AND PNodeID = " & CInt(Label3.Text) & " AND NodeType = 'RTF'")
                    ' dtRows holds any copy of this RTF already in the selected group.
                    ' AddRTFToGroup receives it together with the text tables, and iNewNodeID is
                    ' then used to find or tag the listview item.
                    m_RTFInst.AddRTFToGroup(m_IMDFileInst, m_dtTable, m_dtDefaultTxTable, m_dtUserTxTable, sRTFNodeName, iNewNodeOrder, CInt(Label3.Text), dtRows, iNewNodeID)

                    ' If the RTF was already in the group, the existing listview item is found by
                    ' its Tag and selected instead of adding a duplicate.
                    If dtRows.GetLength(0) > 0 Then
                        bExists = True
                    Else
                        bExists = False
                    End If

                    If bExists = False Then
                        lvItem = SngleGrpListView.Items.Add(sRTFNodeName, 6)
                        lvItem.Tag = iNewNodeID
                    Else
                        For i = 0 To SngleGrpListView.Items.Count - 1
                            lvItem = SngleGrpListView.Items.Item(i)
                            If lvItem.Tag = iNewNodeID Then
                                Exit For
                            End If
                        Next
                    End If

                    RTFListBox.Items.Remove(sRTFNodeName)
                    lvItem.Selected = True

                Else
                    MessageBox.Show("This RTF file cannot be inserted to the current group" & vbNewLine & "because it already belongs to other group.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

            End If

            SngleGrpListView.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnLeftArrow_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            btnLeftArrow.Enabled = True
            btnRightArrow.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Takes the selected item out of the current group. A worksheet returns to the available
    ''' sheets, and an RTF node is removed through clsRTF with its name put back in the RTF list.
    ''' The group's remaining children are numbered again from 1.
    ''' </summary>
    Private Sub btnRightArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightArrow.Click
        Dim i As Integer
        Dim dtRows() As DataRow
        Dim dtRow As DataRow
        Dim iNodeID As Integer
        Dim sNodeType As String
        Dim iNewNodeOrder As Integer
        Dim bExists As Boolean
        Dim iRow As Integer
        Dim sNodeName As String
        Dim sSheetNodeName As String = String.Empty
        Dim sRTFNodeName As String = String.Empty

        Try
            btnLeftArrow.Enabled = False
            btnRightArrow.Enabled = False
            If SngleGrpListView.SelectedItems.Count > 0 Then

                'We activate the timer in order to populate the Treeview after 5 seconds
                Timer1.Enabled = True
                sNodeName = SngleGrpListView.SelectedItems(0).Text
                iNodeID = CInt(SngleGrpListView.SelectedItems(0).Tag)

                'Getting table row information
                dtRows = m_dtTable.Select("NodeID = " & iNodeID)
                dtRow = dtRows(0)

                'Getting table row information
                sNodeType = dtRow.Item("NodeType")

                If sNodeType.ToUpper = "WS" Then
                    ' Switches to the tab the item returns to, so the user sees where it went.
                    TabControl2.TabPages(0).Selected = True
                    'If item is a Worksheet, the definition is moved to the Available sheets group
                    m_IMDFileInst.WorkSheetInst.RemoveWSFromGroup(m_dtTable, iNodeID, iNewNodeOrder)

                    If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") And m_IMDFileInst.DatabaseInst.CheckIfTableExists("TreeNodesInst") Then
                        For iProfileIdx As Integer = 0 To m_ProfileDtTable.Rows.Count - 1
                            dtRow = m_ProfileDtTable.Rows(iProfileIdx)
                            ' Profiles without a TreeNodesInst row for this sheet are skipped.
                            ' Hidden is cleared to DBNull, the opposite of the 2 set when the
                            ' sheet was added.
                            dtRows = m_dtTreeNodesInstTable.Select("NodeID = " & iNodeID & " AND ProfileID = " & dtRow.Item("ProfileID"))
                            If dtRows.GetLength(0) > 0 Then
                                dtRow = dtRows(0)
                                'Nodeorder value in treenodesinst is equal than nodeorder value in Treenodes
                                dtRow.Item("NodeOrder") = iNewNodeOrder
                                dtRow.Item("Hidden") = System.DBNull.Value
                            End If
                        Next iProfileIdx
                    End If

                ElseIf sNodeType.ToUpper = "RTF" Then
                    TabControl2.TabPages(1).Selected = True
                    m_RTFInst.RemoveRTFFromGroup(m_dtTable, m_dtDefaultTxTable, iNodeID, sNodeName)
                End If

                ' The moved item no longer has this PNodeID, so the remaining children are
                ' numbered without a gap. For example, removing the item at order 2 of 1 to 3
                ' leaves orders 1 and 2.
                dtRows = m_dtTable.Select("PNodeID = " & Label3.Text, "NodeOrder ASC")
                For iRow = 0 To dtRows.GetUpperBound(0)
                    dtRow = dtRows(iRow)
                    dtRow.Item("NodeOrder") = iRow + 1
                Next

                'Reading tables and inserting items in both listboxes.
                If sNodeType.ToUpper = "WS" Then
                    lstAvailSheets.Items.Add(sNodeName)
                ElseIf sNodeType.ToUpper = "RTF" Then
                    ' The name is compared without case, so an RTF name already in the list is not
                    ' added a second time.
                    For i = 0 To RTFListBox.Items.Count - 1
                        If RTFListBox.Items(i).ToString.ToUpper = sNodeName.ToUpper Then
                            bExists = True
                            Exit For
                        End If
                    Next
                    If bExists = False Then
                        RTFListBox.Items.Add(sNodeName)
                    End If
                End If

                ' Removed last, after the table work, so a failure above leaves the item visible.
                SngleGrpListView.SelectedItems(0).Remove()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnRightArrow_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            btnLeftArrow.Enabled = True
            btnRightArrow.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected item one place up within the group. Every item's position is then written
    ''' back as NodeOrder, counting from 1. It does not start Timer1.
    ''' </summary>
    Private Sub btnSgleUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSgleUp.Click
        Dim iItemPos As Integer
        Dim iNewItemPos As Integer
        Dim lvItem As ListViewItem
        Dim dtRows() As DataRow
        Dim dtRow As DataRow
        Dim iNodeID As Integer
        Dim lvLoopItem As ListViewItem
        Dim iLoopItem As Integer

        Try
            If SngleGrpListView.SelectedItems.Count > 0 Then
                lvItem = SngleGrpListView.SelectedItems(0)

                'Gets the selected item position and the index where it is going to be inserted
                iItemPos = SngleGrpListView.SelectedIndices(0)
                iNewItemPos = iItemPos - 1
                If (iNewItemPos < 0) Then
                    Exit Sub
                End If

                'Item is removed from its current position and reinserted in the previous one
                SngleGrpListView.Items.RemoveAt(iItemPos)
                ' ListView.Items.Insert returns the inserted item, which is then reselected so
                ' repeated clicks keep moving the same item.
                lvItem = SngleGrpListView.Items.Insert(iNewItemPos, lvItem)

                lvItem.Selected = True


                'Loop to save the changing positions to the nodes table
                For iLoopItem = 0 To SngleGrpListView.Items.Count() - 1


                    lvLoopItem = SngleGrpListView.Items.Item(iLoopItem)

                    iNodeID = CInt(lvLoopItem.Tag)
                    dtRows = m_dtTable.Select("NodeID = " & iNodeID)
                    dtRow = dtRows(0)
                    dtRow.Item("NodeOrder") = iLoopItem + 1
                Next

                'Resets focus to the listview in order to make the change visible to the user
                SngleGrpListView.Focus()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnSgleUp_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnSgleUp_Click. It moves the selected item one place down and writes the same
    ''' 1-based numbering back to NodeOrder.
    ''' </summary>
    Private Sub btnSgleDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSgleDown.Click
        Dim iItemPos As Integer
        Dim iNewItemPos As Integer
        Dim lvItem As ListViewItem
        Dim dtRow As DataRow
        Dim dtRows() As DataRow
        Dim iNodeID As Integer
        Dim lvLoopItem As ListViewItem
        Dim iLoopItem As Integer

        Try
            If SngleGrpListView.SelectedItems.Count > 0 Then
                lvItem = SngleGrpListView.SelectedItems(0)
                iItemPos = SngleGrpListView.SelectedIndices(0)
                iNewItemPos = iItemPos + 1
                ' Already the last item, so there is nowhere to move.
                If (iNewItemPos > SngleGrpListView.Items.Count - 1) Then
                    Exit Sub
                End If
                SngleGrpListView.Items.RemoveAt(iItemPos)

                lvItem = SngleGrpListView.Items.Insert(iNewItemPos, lvItem)
                lvItem.Selected = True

                For iLoopItem = 0 To SngleGrpListView.Items.Count() - 1


                    lvLoopItem = SngleGrpListView.Items.Item(iLoopItem)

                    iNodeID = CInt(lvLoopItem.Tag)
                    dtRows = m_dtTable.Select("NodeID = " & iNodeID)
                    dtRow = dtRows(0)
                    dtRow.Item("NodeOrder") = iLoopItem + 1
                Next
                SngleGrpListView.Focus()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnSgleDown_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Saves every edited table through its adapter, closes the connection, then runs the profile
    ''' update if needed. The controls are disabled during the save so no edit can change the
    ''' DataSet in the middle of it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            CustomizationTabPage.Enabled = False
            btnOK.Enabled = False
            btnCancel.Enabled = False

            ' TreeNodes is written first, then the text tables. The writes are not in one
            ' transaction: if a later Update throws, the earlier tables are already saved. Each
            ' adapter accepts the rows it wrote, so pressing OK again sends only the rest.
            m_Adapter.Update(m_dtSet, "TreeNodes")
            m_UserTxAdapter.Update(m_dtSet, "UserText")
            m_DefaultTxAdapter.Update(m_dtSet, "DefaultText")

            ' Same existence checks as the arrow handlers, matching the condition under which
            ' m_TreeNodesInstAdapter was created.
            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") And m_IMDFileInst.DatabaseInst.CheckIfTableExists("TreeNodesInst") Then
                m_TreeNodesInstAdapter.Update(m_dtSet, "TreeNodesInst")
            End If

            If gbProdType = ProductType.MP Then
                m_MPButtonListAdapter.Update(m_dtSet, "MPButtonList")
            End If

            ' Closed before the profile update, so clsProfile does not find this form's connection
            ' still open.
            If Not m_AccessConnection.State = ConnectionState.Closed Then m_AccessConnection.Close()

            ' Profiles are updated only when a profile is selected and a tree change has started
            ' Timer1, whether or not it has fired yet. Group and item reordering alone never
            ' triggers it.
            If m_IMDFileInst.SelProfileID > 0 And (m_TreeViewUpdated Or Timer1.Enabled) Then
                'If the treeview has changed we check if those changes affect to profiles.
                Dim Profileinst As New clsProfile
                'Exports the selected profile
                Profileinst.CustTreeForm = Me
                Profileinst.UpdateProfilesWithChangeInTreeNodes()
            End If

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            CustomizationTabPage.Enabled = True
            btnOK.Enabled = True
            btnCancel.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Nothing has been written to the database before OK, so closing here discards every change
    ''' kept in the DataSet. The designer also makes this the form's CancelButton, so Escape has the
    ''' same effect.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, including the one after OK, where the connection is already closed and
    ''' the check skips it.
    ''' </summary>
    Private Sub frmCustTree_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not m_AccessConnection.State = ConnectionState.Closed Then m_AccessConnection.Close()
    End Sub

    ''' <summary>
    ''' Sets up the grids and lists, then loads the data. LoadTreeConfig runs before the RTF list is
    ''' filled and before the lower panel is disabled. The lower panel stays disabled until a group
    ''' is selected in the grid.
    ''' </summary>
    Private Sub frmCustTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Customise TreeView"

        ProgressBar1.Visible = False
        Label1.Visible = False

        'Setting the datagridview properties
        DatGrdViewGroups.RowHeadersVisible = False
        ' Unbound two-column grid: column 0 is the group name and column 1 is GrpFilterID, the
        ' indexes the CellEndEdit handler switches on.
        DatGrdViewGroups.ColumnCount = 2
        DatGrdViewGroups.Columns(0).Width = 385
        DatGrdViewGroups.Columns(1).Width = 35

        DatGrdViewGroups.AllowUserToResizeColumns = False
        DatGrdViewGroups.AllowUserToResizeRows = False

        DataGridView1.RowHeadersVisible = False
        DataGridView1.ColumnCount = 2
        DataGridView1.Columns(0).Width = 315
        DataGridView1.Columns(1).Width = 35

        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.AllowUserToResizeRows = False

        btnGrpUp.BackColor = Color.FromArgb(191, 219, 255)
        btnGrpDown.BackColor = Color.FromArgb(191, 219, 255)
        btnAdd.BackColor = Color.FromArgb(191, 219, 255)
        btnRemove.BackColor = Color.FromArgb(191, 219, 255)
        GroupIDButton.BackColor = Color.FromArgb(191, 219, 255)
        BackToMainButton.BackColor = Color.FromArgb(191, 219, 255)

        btnLeftArrow.BackColor = Color.FromArgb(191, 219, 255)
        btnRightArrow.BackColor = Color.FromArgb(191, 219, 255)
        btnSgleUp.BackColor = Color.FromArgb(191, 219, 255)
        btnSgleDown.BackColor = Color.FromArgb(191, 219, 255)

        AddBtnNameButton.BackColor = Color.FromArgb(191, 219, 255)
        RemoveBtnNameButton.BackColor = Color.FromArgb(191, 219, 255)

        VeryHiddenCheckBox.Enabled = False

        ' Loads the tables and fills the grids. It needs m_IMDFileInst from the constructor, and
        ' MDIParent1Form only if a message is later shown.
        LoadTreeConfig()

        'Creates object instance of class clsRTF
        m_RTFInst = New clsRTF(m_RTFTemplPath)
        ' Fills the RTF list through clsRTF from the template folder. Group removal and the right
        ' arrow later add names back to it.
        m_RTFInst.Populate_RTFListBox(RTFListBox, True)

        SngleGrpListView.View = View.Details


        SngleGrpListView.SmallImageList = m_ImageList
        SngleGrpListView.MultiSelect = False
        SngleGrpListView.Columns.Add("", 230, HorizontalAlignment.Left)
        SngleGrpListView.HeaderStyle = ColumnHeaderStyle.None

        Label3.Text = ""
        ' Label3 is used as hidden storage for the selected group's NodeID, not as a visible
        ' caption. An empty value means no group is selected.
        Label3.Visible = False
        SngleGrpListView.Enabled = False
        btnLeftArrow.Enabled = False
        btnRightArrow.Enabled = False

        'Initialize ReadOnlyTx checkbox
        ReadOnlyTxCheckBox.Enabled = False
        ReadOnlyTxCheckBox.Checked = False

        'Default Tabpage
        TabControl2.TabPages(0).Selected = True

    End Sub

    ''' <summary>
    ''' The file instance must be passed here because LoadTreeConfig takes its connection from it
    ''' during Load.
    ''' </summary>
    Public Sub New(ByVal IMDFileInst As clsIMDFile)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_IMDFileInst = IMDFileInst

        ' The tab strip is always hidden, so the page can only be changed by GroupIDButton and
        ' BackToMainButton. Index 0 replaces the designer's starting value of 1.
        TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
        TabControl1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Checks a finished edit and copies it to the group's DataRow. A blank name or a non-numeric
    ''' filter ID puts the stored value back in the cell and shows a message.
    ''' </summary>
    Private Sub DatGrdViewGroups_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DatGrdViewGroups.CellEndEdit

        Dim sSheetName As String
        Dim iGrpNodeID As Integer
        Dim dtRows() As DataRow
        Dim dtRow As DataRow

        Try
            If e.ColumnIndex = 0 Then
                sSheetName = CType(DatGrdViewGroups.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, String)
                iGrpNodeID = CInt(DatGrdViewGroups.Rows(e.RowIndex).Tag)
                dtRows = m_dtTable.Select("NodeID = " & iGrpNodeID)
                dtRow = dtRows(0)

                ' A blank group name is not accepted; the cell gets back the NodeName still in the
                ' table.
                If String.IsNullOrEmpty(sSheetName) Then
                    DatGrdViewGroups.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dtRow("NodeName")
                    MessageBox.Show("Group name cannot be blank.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    'If the name has been changed, the name is changed in the nodes table and in the group title
                    dtRow("NodeName") = sSheetName
                    ' Keeps the lower panel's title in step with the renamed group.
                    lblGrpTitle.Text = sSheetName

                End If

            ElseIf e.ColumnIndex = 1 Then
                iGrpNodeID = CInt(DatGrdViewGroups.Rows(e.RowIndex).Tag)
                dtRows = m_dtTable.Select("NodeID = " & iGrpNodeID)
                dtRow = dtRows(0)

                'Check if Group Filter ID is numeric
                If Not DatGrdViewGroups.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then
                    ' IsNumeric decides here. For example, "12" is stored while "12a" is replaced
                    ' by the previous GrpFilterID and a message is shown.
                    If Not IsNumeric(DatGrdViewGroups.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        DatGrdViewGroups.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dtRow("GrpFilterID")
                        MessageBox.Show("Group Filter ID must be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If

                ' An empty cell (Nothing) clears the filter ID to DBNull instead of storing an
                ' empty value.
                If DatGrdViewGroups.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then
                    'If there is no filter ID defined, the filter ID value in the table is set to Null
                    dtRow("GrpFilterID") = System.DBNull.Value
                Else
                    dtRow("GrpFilterID") = DatGrdViewGroups.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DatGrdViewGroups_CellEndEdit", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the selected group's settings and its children in the lower panel, and puts the group
    ''' NodeID into Label3 for the other handlers.
    ''' </summary>
    Private Sub DatGrdViewGroups_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatGrdViewGroups.SelectionChanged
        Dim sNodesOrder As String
        Dim dtRows() As DataRow
        Dim dtRow As DataRow
        Dim iGrpNodeID As Integer
        Dim iOrder As Integer
        Dim iHidden As Integer
        Dim lvItem As ListViewItem
        Dim sNodeType As String
        Dim sGrpNode As String
        Dim iPosition As Integer

        Try
            If DatGrdViewGroups.SelectedCells.Count > 0 Then
                iPosition = DatGrdViewGroups.SelectedCells.Item(0).RowIndex

                ' A row without a Tag is one btnAdd_Click has not finished creating. It is
                ' skipped, and btnAdd_Click calls this handler again once the Tag is set.
                If DatGrdViewGroups.Rows(iPosition).Tag Is Nothing Then
                    Exit Sub
                End If
                sGrpNode = CType(DatGrdViewGroups.Rows(iPosition).Tag, String)

                Label3.Text = sGrpNode


                dtRows = m_dtTable.Select("NodeID = " & sGrpNode)
                dtRow = dtRows(0)


                ' A DBNull Hidden leaves iHidden at 0; only the value 2 ticks VeryHidden.
                If IsDBNull(dtRow("Hidden")) = False Then
                    iHidden = CInt(dtRow("Hidden"))
                End If

                If iHidden = 2 Then
                    VeryHiddenCheckBox.Checked = True
                Else
                    VeryHiddenCheckBox.Checked = False
                End If

                VeryHiddenCheckBox.Enabled = True

                If String.IsNullOrEmpty(DatGrdViewGroups.Rows(iPosition).Cells(0).Value) Then
                    lblGrpTitle.Text = "No Group Title"
                Else
                    lblGrpTitle.Text = CType(DatGrdViewGroups.Rows(iPosition).Cells(0).Value, String)
                End If

                SngleGrpListView.Enabled = True
                btnLeftArrow.Enabled = True
                btnRightArrow.Enabled = True

                ' The ReadOnly box stays off until an RTF item is selected in the list below.
                ReadOnlyTxCheckBox.Enabled = False
                ReadOnlyTxCheckBox.Checked = False

                SngleGrpListView.Items.Clear()
                ' Children are listed in NodeOrder, each tagged with its NodeID, which the reorder
                ' and arrow handlers use to find its row.
                dtRows = m_dtTable.Select("PNodeID = " & sGrpNode, "NodeOrder ASC")
                For iOrder = 0 To dtRows.GetUpperBound(0)
                    dtRow = dtRows(iOrder)
                    sNodeType = CType(dtRow.Item("NodeType"), String)
                    ' iGrpNodeID holds the image index here: 1 for worksheets, 6 for RTF nodes.
                    ' Any other NodeType keeps the index of the item before it.
                    If sNodeType.ToUpper = "WS" Then
                        iGrpNodeID = 1
                    ElseIf sNodeType.ToUpper = "RTF" Then
                        iGrpNodeID = 6
                    End If
                    lvItem = SngleGrpListView.Items.Add(CType(dtRow.Item("NodeName"), String), iGrpNodeID)
                    lvItem.Tag = dtRow.Item("NodeID")
                Next iOrder
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DatGrdViewGroups_CellClick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub m_Adapter_RowUpdated(ByVal sender As Object, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs) Handles m_Adapter.RowUpdated

    End Sub

    ''' <summary>
    ''' Writes the group's Hidden flag as 2 when ticked and DBNull when not. The group is taken from
    ''' Label3, so it applies to the group last shown by SelectionChanged.
    ''' </summary>
    Private Sub VeryHiddenCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VeryHiddenCheckBox.Click
        Dim dtRow As DataRow
        Dim dtRows() As DataRow

        dtRows = m_dtTable.Select("NodeID = " & Label3.Text)
        dtRow = dtRows(0)
        If VeryHiddenCheckBox.Checked = True Then
            dtRow("Hidden") = 2
        Else
            dtRow("Hidden") = System.DBNull.Value
        End If
    End Sub

    ''' <summary>
    ''' One-shot: the first tick after any edit turns the timer off and records that the tree
    ''' changed, which btnOK_Click checks, along with a still-running timer, before it updates
    ''' profiles.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'This timer is activated by any change done in the tree defined here. When the timer is activated, the treeview
        'structure is updated automatically at the moment the user doesn't change any item.
        Timer1.Enabled = False
        m_TreeViewUpdated = True
    End Sub

    Private Sub GroupIDButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupIDButton.Click
        ' Shows the button-name page, index 1 in TabControl1.
        TabControl1.SelectedIndex = 1
    End Sub

    Private Sub BackToMainButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackToMainButton.Click
        TabControl1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same checks as the groups grid, applied to MPButtonList rows found by the ButtonID in the
    ''' row Tag. The table exists only for the MP product type.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim sButtonName As String
        Dim iButtonID As Integer
        Dim dtRows() As DataRow
        Dim dtRow As DataRow


        Try
            If e.ColumnIndex = 0 Then
                sButtonName = CType(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, String)
                iButtonID = CInt(DataGridView1.Rows(e.RowIndex).Tag)
                dtRows = m_dtMPButtonListTable.Select("ButtonID = " & iButtonID)
                dtRow = dtRows(0)

                If String.IsNullOrEmpty(sButtonName) Then
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dtRow("ButtonName")
                    MessageBox.Show("Button name cannot be blank.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    'If the name has been changed, the button name is updated in the table
                    dtRow("ButtonName") = sButtonName
                End If

            ElseIf e.ColumnIndex = 1 Then
                iButtonID = CInt(DataGridView1.Rows(e.RowIndex).Tag)
                dtRows = m_dtMPButtonListTable.Select("ButtonID = " & iButtonID)
                dtRow = dtRows(0)

                'Check if Group Filter ID is numeric
                If Not DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then
                    If Not IsNumeric(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = dtRow("GrpFilterID")
                        MessageBox.Show("Group Filter ID must be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If

                If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then
                    'If there is no filter ID defined, the filter ID value in the table is set to Null
                    dtRow("GrpFilterID") = System.DBNull.Value
                Else
                    dtRow("GrpFilterID") = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DataGridView1_CellEndEdit", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Appends a button named "ButtonName" after the highest ButtonOrder. For example, orders 1 to
    ''' 3 give order 4, or order 1 when the list is empty.
    ''' </summary>
    Private Sub AddBtnNameButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddBtnNameButton.Click
        Dim dtRows() As DataRow
        Dim dtRow As DataRow
        Dim iNewButtonOrder As Integer
        Dim iNewButtonID As Integer
        Dim iRow As Integer

        Try
            dtRows = m_dtMPButtonListTable.Select("", "ButtonOrder ASC")
            If dtRows.Length > 0 Then
                dtRow = dtRows(dtRows.GetUpperBound(0))
                iNewButtonOrder = dtRow.Item("ButtonOrder") + 1
            Else
                iNewButtonOrder = 1
            End If


            dtRow = m_dtMPButtonListTable.NewRow
            dtRow("ButtonName") = "ButtonName"
            dtRow("ButtonOrder") = iNewButtonOrder
            m_dtMPButtonListTable.Rows.Add(dtRow)

            ' ButtonID is not set here. The value read back comes from the new row, which sorts
            ' last because it has the highest ButtonOrder. It holds whatever the schema loaded by
            ' FillSchema supplies.
            dtRows = m_dtMPButtonListTable.Select("", "ButtonOrder ASC")
            iNewButtonID = dtRows(dtRows.GetUpperBound(0))("ButtonID")

            iRow = DataGridView1.Rows.Add()
            DataGridView1.Rows(iRow).Cells(0).Selected = True
            DataGridView1.Rows(iRow).Cells(0).Value = "ButtonName"
            DataGridView1.Rows(iRow).Tag = iNewButtonID

            DataGridView1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddBtnNameButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected button's row and numbers the remaining ButtonOrder values from 1 with
    ''' no gap. For example, removing order 2 of 1 to 3 leaves orders 1 and 2.
    ''' </summary>
    Private Sub RemoveBtnNameButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBtnNameButton.Click
        Dim iButtonID As Integer
        Dim dtRows() As DataRow
        Dim dtRow As DataRow
        Dim iRowPos As Integer
        Dim iBtnOrder As Integer
        Dim dtGridRow As DataGridViewRow

        Try
            If DataGridView1.SelectedCells.Count > 0 Then
                iRowPos = DataGridView1.SelectedCells(0).RowIndex
                dtGridRow = DataGridView1.Rows(iRowPos)

                iButtonID = dtGridRow.Tag

                dtRows = m_dtMPButtonListTable.Select("ButtonID = " & iButtonID)
                dtRow = dtRows(0)
                ' Delete only marks the row, so the Select below skips it, and the deletion is
                ' sent to the database when OK is pressed.
                dtRow.Delete()

                dtRows = m_dtMPButtonListTable.Select("", "ButtonOrder ASC")
                For iBtnOrder = 0 To dtRows.GetUpperBound(0)
                    dtRow = dtRows(iBtnOrder)
                    dtRow.Item("ButtonOrder") = iBtnOrder + 1
                Next iBtnOrder


                DataGridView1.Rows.Remove(dtGridRow)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RemoveBtnNameButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps m_SelRTFDtRow pointing at the selected item's row. It enables ReadOnlyTxCheckBox only
    ''' for RTF rows.
    ''' </summary>
    Private Sub SngleGrpListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SngleGrpListView.SelectedIndexChanged
        'Handles the selection of an RTF node in the listview, in order to update the ReadOnlyTx checkbox
        Dim iNodeID As Integer
        Dim dtRows As DataRow()

        Try
            If SngleGrpListView.SelectedItems.Count > 0 Then
                iNodeID = CInt(SngleGrpListView.SelectedItems(0).Tag)
                'Finding the selected node in the nodes table
                dtRows = m_dtTable.Select("NodeID = " & iNodeID)
                m_SelRTFDtRow = dtRows(0)
                'If the node is a RTF node
                If m_SelRTFDtRow.Item("NodeType").ToString.ToUpper = "RTF" Then
                    'We enable the checkbox and the value is updated from the datarow
                    ReadOnlyTxCheckBox.Enabled = True
                    ' CBool needs a value in ReadOnlyTx; a DBNull there throws and ends in the
                    ' message box below.
                    ReadOnlyTxCheckBox.Checked = CBool(m_SelRTFDtRow.Item("ReadOnlyTx"))
                Else
                    ReadOnlyTxCheckBox.Enabled = False
                    ReadOnlyTxCheckBox.Checked = False
                End If
            Else
                ReadOnlyTxCheckBox.Enabled = False
                ReadOnlyTxCheckBox.Checked = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SngleGrpListView_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try


    End Sub

    ''' <summary>
    ''' The checkbox is enabled only while an RTF row is selected, so m_SelRTFDtRow is that row
    ''' whenever this runs.
    ''' </summary>
    Private Sub ReadOnlyTxCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadOnlyTxCheckBox.Click
        'Update the datarow value (read only text property) based on the checkbox value
        m_SelRTFDtRow.Item("ReadOnlyTx") = ReadOnlyTxCheckBox.Checked

    End Sub
End Class
