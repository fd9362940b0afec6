Option Explicit On

Imports System.Data
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Loads a table of tree nodes, linked parent to child through PNodeID, into a tree control with a
''' matching navigation combo box, or into checklist grids. It writes grid checkbox states, renames,
''' new nodes, deletions and sibling order back to TreeNodes, or to the per-profile TreeNodesInst
''' copy chosen by the parent form's SelProfileID. The public Populate and Refresh methods store the
''' table in m_DataGridView1/m_dtTable and then call recursive helpers that read those fields, so
''' those helpers only work after such a call. _treeViewCol is rebuilt alongside the combo box and
''' later read by SelectTheTreeNode and SyncNavigationComboBox. ParentForm must be assigned before
''' any method that reaches the database or the tree control, and the tree window width is kept in a
''' WindowsSettings table.
''' </summary>
Public Class clsTreeView
    ''' <summary>
    ''' Set only by the constructor; AddChildNodes takes image 1 for "WS" nodes and image 6 for
    ''' "RTF" nodes from this list.
    ''' </summary>
    Private m_ImageList As ImageList
    ''' <summary>
    ''' Table walked by the recursive helpers, which rescan every row on each call to find the
    ''' children of one PNodeID, so the work grows with the square of the row count.
    ''' </summary>
    Private m_dtTable As DataTable
    Private m_ParentForm As frmMain
    ''' <summary>
    ''' Grid filled by the PopulateDataGridView methods and then read back by
    ''' AdjustCheckBoxInDataGridView; it stays pointed at the last grid populated.
    ''' </summary>
    Private m_DataGridView1 As DataGridView
    ''' <summary>
    ''' Read only by AddChildNodes for top-level rows when gbProdType is ProductType.MP; a change
    ''' takes effect at the next RefreshTreeView.
    ''' </summary>
    Private m_GrpFilterID As Integer
    ''' <summary>
    ''' Keys are the string form of a combo box item index and values are TNodeInfo, so key "i" and
    ''' combo item i always describe the same node.
    ''' </summary>
    Private _treeViewCol As Collection 'This collection stores the info retrieved from the table TreeNodes
    ''' <summary>
    ''' A new Collection is assigned on every RefreshTreeView, so a reference kept from an earlier
    ''' call no longer matches the combo box.
    ''' </summary>
    Public ReadOnly Property TreeViewCol() As Collection
        Get
            Return _treeViewCol
        End Get
    End Property
    ''' <summary>
    ''' Above zero, only top-level groups whose GrpFilterID equals this value are shown; zero or
    ''' less shows only top-level groups with no GrpFilterID.
    ''' </summary>
    Public Property GrpFilterID() As Integer
        Get
            Return m_GrpFilterID
        End Get
        Set(ByVal value As Integer)
            m_GrpFilterID = value
        End Set
    End Property
    ''' <summary>
    ''' Write-only; every database and control access in this class goes through this form, so it
    ''' must be set before those methods run.
    ''' </summary>
    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal value As frmMain)
            m_ParentForm = value
        End Set
    End Property

#Region "Public Structures"
    ''' <summary>
    ''' Stored in each tree Node's Tag and in _treeViewCol; MoveUpTrNode, MoveDownTrNode and
    ''' FindAndSelectTreeNode read it back from Tag.
    ''' </summary>
    Public Structure TNodeInfo
        ''' <summary>
        ''' Matches the NodeID column of TreeNodes and TreeNodesInst and is used in every WHERE
        ''' clause that targets a single node.
        ''' </summary>
        Public NodeID As Integer
        ''' <summary>
        ''' Compared without case against "WS" and "RTF" to choose a node image; any other value
        ''' gets no image.
        ''' </summary>
        Public NodeType As String
        ''' <summary>
        ''' Set True by AddChildNodes only when the AllowSampTx column equals 1; NULL or any other
        ''' number gives False.
        ''' </summary>
        Public AllowSampTx As Boolean
        ''' <summary>
        ''' Copied straight from the ReadOnlyTx column, with no DBNull test.
        ''' </summary>
        Public ReadOnlyTx As Boolean
    End Structure
    Public Structure TNodeInfo2
        Public NodeID As Integer
        Public GroupName As String
        Public NodeType As String
    End Structure
#End Region

#Region "DataGridView Rpts"

    ''' <summary>
    ''' Saves the grid built by PopulateDataGridView. A checked question row writes Hidden NULL
    ''' (shown) and an unchecked one writes 1; rows with Hidden 2 were never put in the grid, so
    ''' this method never writes 2. The first failing statement stops the loop and shows a message,
    ''' and updates already run stay saved.
    ''' </summary>
    Public Sub UpdateTreeViewTableWithShowHide(ByVal DataGridView1 As DataGridView)
        'Update the table TreeNodes of all mdf files with "Show/Hide" from report 3.12

        Dim objRow As DataGridViewRow
        Dim sHidden As String
        Dim index As Integer
        Dim stSQL As String = String.Empty

        Try
            For index = 0 To DataGridView1.Rows.Count - 1 '0: Row1, 1: Row2...
                objRow = DataGridView1.Rows(index)
                ' Group rows carry their name in column 0 and child rows in column 1, so this test
                ' selects child rows only; an unset cell counts as empty.
                If String.IsNullOrEmpty(objRow.Cells(0).Value) And Not String.IsNullOrEmpty(objRow.Cells(1).Value) Then
                    'Only questions can be hidden or displayed
                    If CBool(objRow.Cells(2).Value) Then
                        ' NULL rather than 0 is written for "shown"; the readers treat DBNull and
                        ' 0 alike, e.g. NULL and 0 both give iShowFlag 0.
                        sHidden = "NULL"
                    Else
                        sHidden = "1"
                    End If
                    ' SelProfileID -1 means the base tree in TreeNodes; a positive value targets
                    ' that profile's row in TreeNodesInst, which is matched on both NodeID and
                    ' ProfileID.
                    If m_ParentForm.IMDFileInst.SelProfileID = -1 Then
                        stSQL = "UPDATE TreeNodes SET Hidden = " & sHidden & " WHERE NodeID = " & CInt(objRow.Tag)
                    ElseIf m_ParentForm.IMDFileInst.SelProfileID > 0 Then
                        stSQL = "UPDATE TreeNodesInst SET Hidden = " & sHidden & " " &
                                                                "WHERE NodeID = " & CInt(objRow.Tag) & " " &
                                                                "AND ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID
                    End If
                    ' One statement runs per child row, with no grouping into a transaction here,
                    ' so a partial save is possible if a later row fails.
                    m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateTreeViewTableWithShowHide", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        'Release memory
        objRow = Nothing
    End Sub

    ''' <summary>
    ''' Saves the grid built by PopulateDataGridView2: checked child rows write AllowSampTx 1 and
    ''' unchecked rows write NULL. It always targets TreeNodes, whatever profile is selected.
    ''' </summary>
    Public Sub UpdateTreeViewTableWithAllowSamplTx(ByVal DataGridView1 As DataGridView)
        'Update the table TreeNodes of all mdf files with "Allow sampling Tx" from report 3.13

        Dim objRow As DataGridViewRow
        Dim sAllowSampTx As String
        Dim index As Integer
        Dim stSQL As String = String.Empty

        Try
            For index = 0 To DataGridView1.Rows.Count - 1 '0: Row1, 1: Row2...
                objRow = DataGridView1.Rows(index)
                ' Same child-row test as the show/hide save; group rows (column 0 filled) are left
                ' unchanged.
                If String.IsNullOrEmpty(objRow.Cells(0).Value) And Not String.IsNullOrEmpty(objRow.Cells(1).Value) Then
                    'Only questions can allow sampling Tx
                    If CBool(objRow.Cells(2).Value) Then
                        ' AddChildNodesToDataGridView2 checks the box when AllowSampTx is above 0,
                        ' so a saved 1 reloads as checked and NULL reloads as unchecked.
                        sAllowSampTx = "1"
                    Else
                        sAllowSampTx = "NULL"
                    End If
                    ' The row Tag holds the NodeID set while filling the grid, so the update does
                    ' not depend on the row's position.
                    stSQL = "UPDATE TreeNodes SET AllowSampTx = " & sAllowSampTx & " " &
                            "WHERE NodeID = " & CInt(objRow.Tag)
                    m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateTreeViewTableWithShowHide", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        'Release memory
        objRow = Nothing
    End Sub

    ''' <summary>
    ''' Saves the grid built by PopulateDataGridView3: checked child rows write HideWS 1 and
    ''' unchecked rows write NULL, always in TreeNodes.
    ''' </summary>
    Public Sub UpdateTreeViewTableWithHideWS(ByVal DataGridView1 As DataGridView)
        'Update the table TreeNodes of all mdf files with "Hide Ws's in Ems Web" from report 3.14

        Dim objRow As DataGridViewRow
        Dim sHide As String
        Dim index As Integer
        Dim stSQL As String = String.Empty

        Try
            For index = 0 To DataGridView1.Rows.Count - 1 '0: Row1, 1: Row2...
                objRow = DataGridView1.Rows(index)
                ' That grid leaves out RTF-type nodes, so the child rows reached here are the
                ' remaining non-group nodes.
                If String.IsNullOrEmpty(objRow.Cells(0).Value) And Not String.IsNullOrEmpty(objRow.Cells(1).Value) Then
                    'Only worksheets can be hided on report 3.14
                    If CBool(objRow.Cells(2).Value) Then
                        ' AddChildNodesToDataGridView3 treats HideWS above 0 as checked, so 1
                        ' reloads checked and NULL or empty reloads unchecked.
                        sHide = "1"
                    Else
                        sHide = "NULL"
                    End If
                    ' Keyed by the NodeID in the row Tag, as in the other two save methods.
                    stSQL = "UPDATE TreeNodes SET HideWS = " & sHide & " " &
                            "WHERE NodeID = " & CInt(objRow.Tag)
                    m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateTreeViewTableWithHideWS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        'Release memory
        objRow = Nothing
    End Sub
#End Region

#Region "User's Tree View Rpt"
    ''' <summary>
    ''' Builds the show/hide checklist. Top-level rows become blue group rows with the name in
    ''' column 0, every deeper row becomes a child row with the name in column 1 and a checkbox in
    ''' column 2, and each row's Tag holds its NodeID.
    ''' </summary>
    Public Sub PopulateDataGridView(ByVal dtTable As DataTable, ByVal DataGridView1 As DataGridView)
        'Add the tree nodes to a DataGridView, but only those that have the Hidden field different from "2".
        Dim iPNodeID As Integer = 0

        Try
            ' Must be stored before the recursion, because AddChildNodesToDataGridView reads the
            ' table only through this field.
            m_dtTable = dtTable 'Used in AddChildNodesToDataGridView

            'Add child nodes
            m_DataGridView1 = DataGridView1
            ' Clearing first matters because AdjustCheckBoxInDataGridView only ever sets group
            ' boxes to True and never resets them.
            m_DataGridView1.Rows.Clear()
            ' Only this first call passes AddAsGroup True; the recursive calls leave it False, so
            ' nodes at any depth below a group are listed as child rows.
            AddChildNodesToDataGridView(iPNodeID, True) 'The selected profile node has children (PNodeID > 0)
            ' Runs after the whole grid exists, since group state depends on every child row below
            ' it.
            AdjustCheckBoxInDataGridView()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as PopulateDataGridView, but WS-type nodes and their subtrees are left out and
    ''' the checkbox reflects AllowSampTx, for saving with UpdateTreeViewTableWithAllowSamplTx.
    ''' </summary>
    Public Sub PopulateDataGridView2(ByVal dtTable As DataTable, ByVal DataGridView1 As DataGridView)
        'Add the tree nodes (isWs = False)  to a DataGridView, but only those that have the Hidden field different from "2".
        Dim iPNodeID As Integer = 0

        Try
            m_dtTable = dtTable 'Used in AddChildNodesToDataGridView

            'Add child nodes
            m_DataGridView1 = DataGridView1
            m_DataGridView1.Rows.Clear()
            ' Top-level rows again become the groups; deeper rows come from the recursion with
            ' AddAsGroup False.
            AddChildNodesToDataGridView2(iPNodeID, True) 'The selected root node has children (PNodeID > 0)
            AdjustCheckBoxInDataGridView()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridView2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout again, but RTF-type nodes and their subtrees are left out and the checkbox
    ''' reflects HideWS, for saving with UpdateTreeViewTableWithHideWS.
    ''' </summary>
    Public Sub PopulateDataGridView3(ByVal dtTable As DataTable, ByVal DataGridView1 As DataGridView)
        'Add the tree nodes (isWs = False)  to a DataGridView, but only those that have the Hidden field different from "2".
        Dim iPNodeID As Integer = 0

        Try
            m_dtTable = dtTable 'Used in AddChildNodesToDataGridView

            'Add child nodes
            m_DataGridView1 = DataGridView1
            m_DataGridView1.Rows.Clear()
            ' The same table field and grid field are overwritten, so only one of the three grids
            ' can be the current one at a time.
            AddChildNodesToDataGridView3(iPNodeID, True) 'The selected root node has children (PNodeID > 0)
            AdjustCheckBoxInDataGridView()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridView3", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Single pass over the grid. A row with a filled column 0 starts a new group, and the previous
    ''' group is settled at that point: it is checked if it has children that are all checked, or
    ''' made read-only if it has none. Example with rows G(0), Q(1) checked, Q(2) checked, G(3),
    ''' G(4): at index 3, 3-0&gt;1 and all checked, so row 0 is checked; at index 4, 4-3=1, so row 3
    ''' becomes read-only; after the loop, index is 5, and 5-4=1 makes row 4 read-only.
    ''' </summary>
    Private Sub AdjustCheckBoxInDataGridView()
        'If all the questions of a group are checked, then the check box of the group is checked too.
        'A group without questions is made read-only.

        Dim iBeginGroup As Integer
        Dim iEndGroup As Integer
        Dim bFirstQCkdFound As Boolean
        Dim bAllQCkd As Boolean
        Dim index As Integer
        Dim objRow As DataGridViewRow

        ' -1 means no group has been seen yet; the later guards use it so no row -1 is ever
        ' touched.
        iBeginGroup = -1
        bFirstQCkdFound = False
        bAllQCkd = False

        ' After this loop ends, VB leaves index at Rows.Count, which the check after the loop
        ' relies on to measure the last group; an empty grid leaves index at 0.
        For index = 0 To m_DataGridView1.Rows.Count - 1 '0: Row1, 1: Row2...
            objRow = m_DataGridView1.Rows(index)
            ' Group rows are the only rows with column 0 filled, as set by the
            ' AddChildNodesToDataGridView methods.
            If Not String.IsNullOrEmpty(objRow.Cells(0).Value) Then
                'This is a group
                If index - iBeginGroup > 1 Then
                    'The previous group has questions
                    If bAllQCkd Then
                        'All the questions of the previous group are checked
                        m_DataGridView1.Rows(iBeginGroup).Cells(2).Value = True
                    End If
                Else
                    'The previous group has no questions. There is no previous group when iBeginGroup = -1
                    If iBeginGroup > -1 Then m_DataGridView1.Rows(iBeginGroup).ReadOnly = True
                End If
                'Initialize the variables to begin a new group
                iBeginGroup = index
                ' Starts True for each group, and any child whose box is not set True clears it,
                ' so one unchecked child keeps the group unchecked.
                bAllQCkd = True
            Else
                'This is a question
                If Not objRow.Cells(2).Value Then
                    ' Child rows are filled only with True or left unset, so an unset box counts
                    ' as unchecked here.
                    bAllQCkd = False
                End If
            End If
        Next

        ' Settles the final group, which no later group row would otherwise close; e.g. a last
        ' group at index 7 in an 8-row grid gives 8-7=1 and becomes read-only.
        If index - iBeginGroup > 1 Then
            'The last group has questions
            If bAllQCkd Then
                'All the questions of the last group are checked
                m_DataGridView1.Rows(iBeginGroup).Cells(2).Value = True
            End If
        Else
            'The last group has no questions. It is also possible that the table has no groups, so check iBeginGroup > -1
            If iBeginGroup > -1 Then m_DataGridView1.Rows(iBeginGroup).ReadOnly = True
        End If
        'Release memory
        objRow = Nothing
    End Sub

    ''' <summary>
    ''' Depth-first fill: each call scans the whole table for rows whose PNodeID matches, adds each
    ''' visible one, then recurses into it at once, so children appear directly under their parent.
    ''' Rows with Hidden 2 or more are skipped together with their whole subtree, because the
    ''' recursion sits inside the visibility check.
    ''' </summary>
    Private Sub AddChildNodesToDataGridView(ByVal PNodeID As Integer, Optional ByVal AddAsGroup As Boolean = False)
        'Add the tree nodes to a DataGridView, but only those that have the Hidden field different from "2" or worksheets

        Dim objRow As DataRow
        Dim index As Integer
        Dim iShowFlag As Integer
        Dim sText As String
        Dim iNewItemIndex As Integer

        ' The order of rows in the table decides the order of siblings in the grid; no sorting is
        ' done here.
        For index = 0 To m_dtTable.Rows.Count - 1
            objRow = m_dtTable.Rows(index)

            'Process only nodes with specified PNodeID
            If (Not PNodeID = 0 Or Not objRow.Item("NodeName").ToString.ToUpper = "AVAILABLE SHEETS") AndAlso _
                                                                        CInt(objRow.Item("PNodeID")) = PNodeID Then
                ' Hidden may be DBNull or an empty string, and both count as 0; any other value is
                ' converted with CInt.
                If Not IsDBNull(objRow.Item("Hidden")) Then
                    If String.IsNullOrEmpty(objRow.Item("Hidden")) Then
                        iShowFlag = 0
                    Else
                        iShowFlag = CInt(objRow.Item("Hidden"))
                    End If
                Else
                    iShowFlag = 0
                End If

                ' Hidden 0 gives a checked row, 1 gives an unchecked row, and 2 leaves the node
                ' and all its descendants out of the grid.
                If iShowFlag < 2 Then
                    iNewItemIndex = m_DataGridView1.Rows.Add()
                    ' Tag carries the NodeID so a later save can find the database row without
                    ' depending on grid order.
                    m_DataGridView1.Rows(iNewItemIndex).Tag = objRow.Item("NodeID") 'Used in UpdateTreeViewTableWithShowHide
                    If AddAsGroup Then
                        'The node is a profile's group
                        m_DataGridView1.Rows(iNewItemIndex).Cells(0).Value = objRow.Item("NodeName") 'Use the default node name,
                        'discarding NodeNameInst field for this kind of node
                        m_DataGridView1.Rows(iNewItemIndex).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(191, 219, 255)
                    Else
                        'The node is a profile's question or worksheet
                        'Use the instance node name if available for this kind of node
                        If IsDBNull(objRow.Item("NodeNameInst")) Then
                            ' For child rows the per-instance name NodeNameInst wins, and NodeName
                            ' is used only when NodeNameInst is DBNull or empty; group rows always
                            ' show NodeName.
                            sText = objRow.Item("NodeName")
                        ElseIf String.IsNullOrEmpty(objRow.Item("NodeNameInst")) Then
                            sText = objRow.Item("NodeName")
                        Else
                            sText = objRow.Item("NodeNameInst")
                        End If
                        m_DataGridView1.Rows(iNewItemIndex).Cells(1).Value = sText
                        ' Rows with Hidden 1 leave column 2 unset rather than False, and the save
                        ' and AdjustCheckBoxInDataGridView both read that as unchecked.
                        If iShowFlag = 0 Then m_DataGridView1.Rows(iNewItemIndex).Cells(2).Value = True
                    End If

                    ' At the top level the test for a row named "Available Sheets" applies only
                    ' when PNodeID is 0, so a deeper node with that name is still listed.
                    AddChildNodesToDataGridView(CInt(objRow.Item("NodeID")))
                End If
            End If
        Next 'index
    End Sub

    ''' <summary>
    ''' Same depth-first walk as AddChildNodesToDataGridView, but rows whose NodeType is "WS" (any
    ''' case) are dropped along with their subtrees, child rows always show NodeName, and the
    ''' checkbox reflects AllowSampTx.
    ''' </summary>
    Private Sub AddChildNodesToDataGridView2(ByVal PNodeID As Integer, Optional ByVal AddAsGroup As Boolean = False)
        'Add the tree nodes to a DataGridView, but only those that have the Hidden field different from "2" and with NodeType different from Sheet

        Dim objRow As DataRow
        Dim index As Integer
        Dim iShowFlag As Integer
        Dim iAllowSampTx As Integer
        Dim iNewItemIndex As Integer

        For index = 0 To m_dtTable.Rows.Count - 1
            objRow = m_dtTable.Rows(index)

            'Process only nodes with specified PNodeID
            If (Not PNodeID = 0 Or Not objRow.Item("NodeName").ToString.ToUpper = "AVAILABLE SHEETS") AndAlso _
                                        CInt(objRow.Item("PNodeID")) = PNodeID AndAlso Not objRow.Item("NodeType").ToString.ToUpper = "WS" Then
                ' Visibility is worked out exactly as in the show/hide grid: DBNull or empty
                ' Hidden means 0.
                If Not IsDBNull(objRow.Item("Hidden")) Then
                    If String.IsNullOrEmpty(objRow.Item("Hidden")) Then
                        iShowFlag = 0
                    Else
                        iShowFlag = CInt(objRow.Item("Hidden"))
                    End If
                Else
                    iShowFlag = 0
                End If

                ' Only DBNull is mapped to 0 here; any other value goes through CInt.
                If Not IsDBNull(objRow.Item("AllowSampTx")) Then
                    iAllowSampTx = CInt(objRow.Item("AllowSampTx"))
                Else
                    iAllowSampTx = 0
                End If

                ' Nodes hidden with Hidden 2 are still left out of this grid, even though this
                ' grid edits a different flag.
                If iShowFlag < 2 Then
                    iNewItemIndex = m_DataGridView1.Rows.Add()
                    m_DataGridView1.Rows(iNewItemIndex).Tag = objRow.Item("NodeID") 'Used in UpdateTreeViewTableWithAllowSamplTx
                    If AddAsGroup Then
                        'The selected root node has neither children nor NodeType different from Sheet
                        m_DataGridView1.Rows(iNewItemIndex).Cells(0).Value = objRow.Item("NodeName") 'Use the default node name,
                        'discarding NodeNameInst field for this kind of node
                        m_DataGridView1.Rows(iNewItemIndex).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(191, 219, 255)
                    Else
                        'The node is a profile's question or worksheet
                        'Use the default node name discarding NodeNameInst field for this kind of node
                        m_DataGridView1.Rows(iNewItemIndex).Cells(1).Value = objRow.Item("NodeName")
                        ' AllowSampTx above 0 checks the box, e.g. 1 is checked and NULL (mapped
                        ' to 0) is unchecked.
                        If iAllowSampTx > 0 Then m_DataGridView1.Rows(iNewItemIndex).Cells(2).Value = True
                    End If
                    ' The recursion uses the same WS filter, so children of a WS node are never
                    ' reached.
                    AddChildNodesToDataGridView2(CInt(objRow.Item("NodeID")))
                End If
            End If
        Next 'index
    End Sub

    ''' <summary>
    ''' Same depth-first walk, but rows whose NodeType is "RTF" (any case) are dropped with their
    ''' subtrees, and the checkbox reflects HideWS.
    ''' </summary>
    Private Sub AddChildNodesToDataGridView3(ByVal PNodeID As Integer, Optional ByVal AddAsGroup As Boolean = False)
        'Add the tree nodes to a DataGridView, but only those that have the Hidden field different from "2" and with NodeType different from RTF

        Dim objRow As DataRow
        Dim index As Integer
        Dim iShowFlag As Integer
        Dim iHideWS As Integer
        Dim iNewItemIndex As Integer

        For index = 0 To m_dtTable.Rows.Count - 1
            objRow = m_dtTable.Rows(index)

            'Process only nodes with specified PNodeID
            If (Not PNodeID = 0 Or Not objRow.Item("NodeName").ToString.ToUpper = "AVAILABLE SHEETS") AndAlso _
                                        CInt(objRow.Item("PNodeID")) = PNodeID AndAlso Not objRow.Item("NodeType").ToString.ToUpper = "RTF" Then
                ' DBNull or empty Hidden counts as 0, as in the other grids.
                If Not IsDBNull(objRow.Item("Hidden")) Then
                    If String.IsNullOrEmpty(objRow.Item("Hidden")) Then
                        iShowFlag = 0
                    Else
                        iShowFlag = CInt(objRow.Item("Hidden"))
                    End If
                Else
                    iShowFlag = 0
                End If

                ' HideWS gets the same handling as Hidden: DBNull or empty becomes 0, and anything
                ' else goes through CInt.
                If Not IsDBNull(objRow.Item("HideWS")) Then
                    If String.IsNullOrEmpty(objRow.Item("HideWS")) Then
                        iHideWS = 0
                    Else
                        iHideWS = CInt(objRow.Item("HideWS"))
                    End If
                Else
                    iHideWS = 0
                End If

                If iShowFlag < 2 Then
                    iNewItemIndex = m_DataGridView1.Rows.Add()
                    m_DataGridView1.Rows(iNewItemIndex).Tag = objRow.Item("NodeID") 'Used in UpdateTreeViewTableWithHideWS

                    If AddAsGroup Then
                        'The selected root node has neither children nor NodeType different from Sheet
                        m_DataGridView1.Rows(iNewItemIndex).Cells(0).Value = objRow.Item("NodeName") 'Use the default node name,
                        'discarding NodeNameInst field for this kind of node
                        m_DataGridView1.Rows(iNewItemIndex).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(191, 219, 255)
                    Else
                        'The node is a profile's question or worksheet
                        'Use the default node name discarding NodeNameInst field for this kind of node
                        m_DataGridView1.Rows(iNewItemIndex).Cells(1).Value = objRow.Item("NodeName")
                        ' HideWS above 0 checks the box; the save writes 1 for checked, so the
                        ' value reloads consistently.
                        If iHideWS > 0 Then m_DataGridView1.Rows(iNewItemIndex).Cells(2).Value = True
                    End If
                    ' The recursion applies the RTF filter again at every level.
                    AddChildNodesToDataGridView3(CInt(objRow.Item("NodeID")))
                End If
            End If
        Next 'index
    End Sub
#End Region

#Region "Tree View Control"
    ''' <summary>
    ''' Rebuilds the tree control and the navigation combo box from the table, then collapses or
    ''' expands every node to follow the menu's check state.
    ''' </summary>
    Public Sub RefreshTreeView(ByVal dtTable As DataTable)
        'Refresh the tree view control
        Dim iPNodeID As Integer = 0

        Try
            m_dtTable = dtTable 'Used in AddChildNodes

            'Add child nodes
            m_ParentForm.TreeControl1.Nodes.Clear()
            ' The combo box and the collection are reset together because collection keys are
            ' combo item indices; clearing only one would make later lookups land on the wrong
            ' node.
            m_ParentForm.navigationToolStripComboBox.Items.Clear()
            ' Replacing the collection drops every key from the previous build, so indices start
            ' again at "0".
            _treeViewCol = New Collection 'Initialize the collection
            ' Starting at PNodeID 0 adds the top-level groups directly to the control root.
            AddChildNodes(iPNodeID)

            ' Expand or collapse all nodes
            If m_ParentForm.TreeAutoCollapseToolStripMenuItem.CheckState = CheckState.Checked Then
                ' GroupAutoCollapse is set from the same menu state, so the control keeps the
                ' chosen behaviour after the refresh.
                m_ParentForm.TreeControl1.GroupAutoCollapse = True
                m_ParentForm.TreeControl1.CollapseAll()
            Else
                m_ParentForm.TreeControl1.GroupAutoCollapse = False
                m_ParentForm.TreeControl1.ExpandAll()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshTreeView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first build of the tree control. For each row whose PNodeID matches, it applies the
    ''' group filter at the top level, skips rows with a non-zero Hidden and their subtrees, creates
    ''' a Node tagged with a TNodeInfo, appends it to the control and the combo box, and recurses
    ''' with the new node as parent.
    ''' </summary>
    Private Sub AddChildNodes(ByVal PNodeID As Integer, Optional ByVal ParentNode As Node = Nothing)
        'A child node is added outside the control root (ParentNode = Nothing) or inside the control only if ParentNode is different from Nothing.
        'It is called for the first time like this: AddChildNodes(iPNodeID). Note: iPNodeID = 0. Then recursion is continued.

        Dim oRow As DataRow
        Dim index As Integer
        Dim iGrpFltrID As Integer   'Value stored in the GrpFilterID field in some records of the table TreeNodes.mdb
        Dim bToAdd As Boolean       'Whether a group node should be added to the tree view control based on the filter applied to it
        Dim iShowFlag As Integer
        Dim NewNode As Node = Nothing
        Dim NewNodeInfo As TNodeInfo
        Dim sText As String

        ' Siblings are added in table order, so the caller's table order sets the order on screen.
        For index = 0 To m_dtTable.Rows.Count - 1
            oRow = m_dtTable.Rows(index)

            'Process only nodes with specified PNodeID
            If (Not PNodeID = 0 Or Not oRow.Item("NodeName").ToString.ToUpper = "AVAILABLE SHEETS") AndAlso CInt(oRow.Item("PNodeID")) = PNodeID Then
                ' The group filter applies only to top-level rows and only for the ProductType.MP
                ' value of gbProdType; every other row passes straight to the visibility check.
                If PNodeID = 0 And gbProdType = ProductType.MP Then
                    ' Example with m_GrpFilterID = 3: a group with GrpFilterID 3 is added, while
                    ' one with 5 or NULL is skipped.
                    If m_GrpFilterID > 0 Then
                        'A group filter has been selected by the user
                        If IsDBNull(oRow.Item("GrpFilterID")) Then
                            'This table value may be Dbnull
                            bToAdd = False
                        ElseIf String.IsNullOrEmpty(oRow.Item("GrpFilterID")) Then
                            'This table value may be empty
                            bToAdd = False
                        Else
                            ' The implicit conversion to Integer makes "3" stored as text compare
                            ' equal to the filter value 3.
                            iGrpFltrID = oRow.Item("GrpFilterID")
                            If iGrpFltrID = m_GrpFilterID Then
                                bToAdd = True
                            Else
                                bToAdd = False
                            End If
                        End If
                    Else
                        'A group filter has not been selected by the user
                        If IsDBNull(oRow.Item("GrpFilterID")) Then
                            'This table value may be Dbnull
                            bToAdd = True
                        ElseIf String.IsNullOrEmpty(oRow.Item("GrpFilterID")) Then
                            'This table value may be empty
                            bToAdd = True
                        Else
                            ' With no filter selected, a group that has any GrpFilterID is hidden,
                            ' e.g. GrpFilterID 5 is not shown when m_GrpFilterID is 0.
                            bToAdd = False
                        End If
                    End If
                Else
                    'The nodes are a profile's questions or worksheets or the selected node isn't the root one
                    bToAdd = True
                End If

                ' A filtered-out group is not added and is not recursed into, so its whole subtree
                ' is missing from both the tree and the combo box.
                If bToAdd Then
                    ' Only DBNull is mapped to 0 here; unlike the grid helpers, an empty string is
                    ' not tested for.
                    If Not IsDBNull(oRow.Item("Hidden")) Then
                        iShowFlag = oRow.Item("Hidden")
                    Else
                        iShowFlag = 0
                    End If

                    ' Only Hidden 0 (or NULL) enters the tree; 1 and 2 both leave the node out,
                    ' whereas the show/hide grid still lists Hidden 1.
                    If iShowFlag = 0 Then
                        ' The instance name is preferred over NodeName whenever it is not DBNull
                        ' or empty, for groups as well as their children.
                        If IsDBNull(oRow.Item("NodeNameInst")) Then
                            sText = oRow.Item("NodeName")
                        ElseIf String.IsNullOrEmpty(oRow.Item("NodeNameInst")) Then
                            sText = oRow.Item("NodeName")
                        Else
                            sText = oRow.Item("NodeNameInst")
                        End If

                        NewNode = New Node(sText)
                        With NewNodeInfo
                            ' NewNodeInfo is reused across iterations, but every field is
                            ' reassigned before it is stored, so no value leaks from the previous
                            ' row.
                            .NodeID = oRow.Item("NodeID")
                            .NodeType = oRow.Item("NodeType")
                            ' Only the exact value 1 turns AllowSampTx on, e.g. 2 gives False.
                            If Not IsDBNull(oRow.Item("AllowSampTx")) Then
                                If oRow.Item("AllowSampTx") = 1 Then
                                    .AllowSampTx = True
                                Else
                                    .AllowSampTx = False
                                End If
                            Else
                                .AllowSampTx = False
                            End If
                            .ReadOnlyTx = oRow.Item("ReadOnlyTx")
                        End With

                        ' Tag holds the TNodeInfo, which moving, finding and selecting nodes all
                        ' read back later.
                        NewNode.Tag = NewNodeInfo

                        'Set the node image
                        If PNodeID > 0 Then
                            ' Images are set only below the top level, so group nodes have none;
                            ' MoveUpTrNode and MoveDownTrNode use the same indices so a moved node
                            ' keeps its image.
                            If NewNodeInfo.NodeType.ToUpper = "WS" Then
                                NewNode.Image = m_ImageList.Images(1)
                            ElseIf NewNodeInfo.NodeType.ToUpper = "RTF" Then
                                NewNode.Image = m_ImageList.Images(6)
                            End If
                        End If

                        'Add the node
                        If ParentNode Is Nothing Then
                            ' Items.Add returns the new combo index, which becomes the collection
                            ' key; both lists grow in the same depth-first order, so they stay
                            ' aligned.
                            m_ParentForm.TreeControl1.Nodes.Add(NewNode) 'Add the node to the control root (1st level)
                            '   Here the key starts at 0
                            '   Insert the tree node info in a collection using the corresponding combobox item index as key
                            _treeViewCol.Add(NewNodeInfo, m_ParentForm.navigationToolStripComboBox.Items.Add(NewNode.Text))
                        Else
                            ' Every non-root node is prefixed with five spaces in the combo box,
                            ' whatever its depth, so the combo box shows only two indent levels;
                            ' the recursion then receives NewNode as the parent.
                            ParentNode.Nodes.Add(NewNode) '2nd o higher level
                            '   here the key starts at 0
                            '   Insert the tree node info in a collection using the corresponding combobox item index as key
                            _treeViewCol.Add(NewNodeInfo, m_ParentForm.navigationToolStripComboBox.Items.Add("     " & NewNode.Text))
                        End If

                        'Recursion
                        AddChildNodes(CInt(oRow.Item("NodeID")), NewNode)
                    End If
                End If
            End If
        Next 'index
    End Sub
#End Region

#Region "New Code For TreeNodes Table"

    ''' <summary>
    ''' Only the image list is taken here; ParentForm must still be set before the database or
    ''' control methods are used.
    ''' </summary>
    Public Sub New(ByVal ImageList As ImageList)
        m_ImageList = ImageList
    End Sub

#Region "New Tree View Window"

    ' Define a table in the mdf file to saved the kind of user interface used by the user,
    '   stored in the Width field of the table, which returns a numeric value as a result of:
    '       m_ParentForm.TreeView1.DisplaySize.Width  --> equal to 0, indicates that
    '                                                   the user closed the TreeView window ("close" button pushed OR File>Close
    '                                                   with TreeView window active) with the TreeView window in full size
    '       m_ParentForm.TreeView1.DisplaySize.Width  --> different from 0, indicates
    '                                                   that the user closed the TreeView window with the TreeView window in auto hide style
    '
    '                       --> The user gets full screen editing in the Contents Tab with this
    '                           interface.
    '                       --> This interface is automatically opened when the VBIMD application is started and on the
    '                           subsequent mdf files opened. It is preserved according to the value of the Width field of
    '                           the records of the table.
    '                       --> The interface is hided when an mdf file creation takes place and the user proceeds to add
    '                           a profile. It was observed that the full size TreeView window remains open behind the full screen
    '                           profile form hiding it and collapsed the groups of some profiles.
    '                       --> Use this code to get all records
    '                           SELECT WinName, Width FROM TreeViewWin WHERE WinName = 'TreeViewWin'
    '                           which allows to know if there is some record written in this table. It's Ok.

    Public Sub SaveTreeViewWindowWidth(ByVal DatabaseInst As clsDatabase)
        'Used in frmMain.mnuMDIClose_Click(...) to save the user's kind of view used (Full screen editing, available when the
        'TreeView window has 0 width OR auto hide TreeView window, available when the TreeView window has any width > 0)
        'Note: This table is yet automatically created when the vbimd application is started (does not exist initially)

        Dim dtWinSettings As DataTable

        'Create the WindowsSettings table when no mdf file has been created yet
        If Not DatabaseInst.CheckIfTableExists("WindowsSettings") Then
            'Create table and save necessary information
            DatabaseInst.ExecuteNonQuery("CREATE TABLE [WindowsSettings] ([WinName] TEXT(100), [Width] INT)")
            ' The first save creates the table with a single 'TreeViewWin' row holding the current
            ' width of the parent form's c1 display; nothing else is needed, hence the early exit.
            DatabaseInst.ExecuteNonQuery("INSERT INTO WindowsSettings(WinName, Width) VALUES ('TreeViewWin', " & m_ParentForm.c1.DisplaySize.Width & ")")
            Exit Sub 'It is not necessary to perform the following intructions (the WindowsSettings table doesn't exist)
        End If

        ' On later saves the row is looked up by name to choose between updating and inserting.
        dtWinSettings = DatabaseInst.ExecuteReader("SELECT * FROM WindowsSettings WHERE WinName = 'TreeViewWin'")
        ' If the row exists its width is overwritten, otherwise one is inserted, so after any save
        ' exactly one path has stored the current width.
        If dtWinSettings.Rows.Count > 0 Then
            ' The UPDATE matches by WinName, so every row with that name receives the same width.
            DatabaseInst.ExecuteNonQuery("UPDATE WindowsSettings SET Width = " & m_ParentForm.c1.DisplaySize.Width & " WHERE WinName = 'TreeViewWin'")
        Else
            DatabaseInst.ExecuteNonQuery("INSERT INTO WindowsSettings(WinName, Width) VALUES ('TreeViewWin', " & m_ParentForm.c1.DisplaySize.Width & ")")
        End If
        'Release memory
        dtWinSettings = Nothing
    End Sub

    ''' <summary>
    ''' Returns the saved width, or 0 when the table or the 'TreeViewWin' row is missing; 0 is also
    ''' what gets stored for the full-size case, so callers treat "never saved" and a saved 0 alike.
    ''' </summary>
    Public Function GetTreeViewWindowWidth(ByVal DatabaseInst As clsDatabase) As Integer
        'Used in frmMain.mnuMDINew_Click(...) to know the kind of view used by the user (Full screen editing OR auto hide TreeView window) in the
        '   last mdf file managed by the user and displayed if an mdf file has been opened.
        Dim dtWinSettings As DataTable
        ' The default of 0 is what the caller receives when nothing has been saved.
        Dim iWidth As Integer = 0

        ' Checking the table first avoids querying a table that does not exist yet, as in a
        ' database created before any save.
        If DatabaseInst.CheckIfTableExists("WindowsSettings") Then
            dtWinSettings = DatabaseInst.ExecuteReader("SELECT * FROM WindowsSettings WHERE WinName = 'TreeViewWin'")
            If dtWinSettings.Rows.Count > 0 Then
                ' Only the first matching row is read; CInt converts the stored Width to Integer.
                iWidth = CInt(dtWinSettings.Rows(0).Item("Width"))
            End If
        End If
        'Release memory
        dtWinSettings = Nothing
        ' Any positive number is the saved width; 0 covers every other case.
        Return iWidth
    End Function
#End Region

    ''' <summary>
    ''' Stores an edited label. If the label was the default "New Question" the base NodeName is
    ''' changed; otherwise NodeNameInst is changed, which the tree and the show/hide grid prefer
    ''' when it is not empty.
    ''' </summary>
    Public Sub UpdateTreeNodeText(ByVal DatabaseInst As clsDatabase, ByVal NodeID As Integer, ByVal NewText As String, ByVal beforeLabelEdit As String)
        'Used in frmMain.TreeControl1_AfterLabelEdit to save the label for the new RTF node created with the default text New Question
        'or to rename a node that doesn't have this default text
        Dim stSQL As String

        ' Exact, case-sensitive match with the literal that CreateRTFNewNode assigns as the new
        ' node's label.
        If beforeLabelEdit = "New Question" Then
            ' Single quotes are doubled so the text stays inside the SQL literal, e.g. It's
            ' becomes 'It''s'.
            stSQL = "UPDATE TreeNodes SET NodeName = '" & Replace(NewText, "'", "''") & "' WHERE NodeID = " & NodeID
        Else
            ' The base NodeName stays untouched, so the original name is still used wherever
            ' NodeNameInst is empty.
            stSQL = "UPDATE TreeNodes SET NodeNameInst = '" & Replace(NewText, "'", "''") & "' WHERE NodeID = " & NodeID
        End If

        ' No name checking is done here; CheckNodeName and AdjustNodeName are separate shared
        ' functions.
        DatabaseInst.ExecuteNonQuery(stSQL)
    End Sub

    ''' <summary>
    ''' Works out the position for a new node at the end of the PNodeID group and passes the insert
    ''' to the clsRTF instance, which returns the new NodeID through the ByRef argument. It writes
    ''' only the TreeNodes side; GetProfilesSynchronizedWithRTFNewNode adds the TreeNodesInst rows
    ''' for a given NodeID.
    ''' </summary>
    Public Sub CreateRTFNewNode(ByVal RTFInst As clsRTF, ByVal PNodeID As Integer, ByRef NewNodeName As String, ByRef NewNodeID As Integer)
        'When a new RTF node is created:
        '   It a) adds "New question" as the default node label "New question" to the Group node passed as parameter (PNodeID)
        '          at the same time that automatically b) adds "New question" also as the default node label to all profiles

        Dim dtTreeNodes As DataTable
        Dim foundRows() As DataRow
        Dim drPrevNode As DataRow
        Dim iNewNodeOrder As Integer

        ' The whole table is read once and then filtered in memory; the ORDER BY NodeID here is
        ' replaced by the sort given to Select below.
        dtTreeNodes = RTFInst.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeID")

        ' Adds the New Node to the TreeNodes table.
        NewNodeName = "New Question"
        ' DataTable.Select with the sort "NodeOrder ASC" puts the highest existing order last.
        foundRows = dtTreeNodes.Select("PNodeID = " & PNodeID, "NodeOrder ASC")
        ' Example: siblings with orders 1, 2 and 5 give the new node order 6; an empty group gives
        ' 1.
        If foundRows.GetLength(0) > 0 Then
            ' Place node as last node in the selected group
            drPrevNode = foundRows(foundRows.GetUpperBound(0))
            ' The new order is one past the last sibling's order, which places the node at the end
            ' of the group.
            iNewNodeOrder = drPrevNode("NodeOrder") + 1
        Else
            iNewNodeOrder = 1 ' this is the first node in the group
        End If

        ' NewNodeName has already been set to "New Question" for the caller, and NewNodeID is
        ' filled in by this call.
        RTFInst.AddRTFNewNodeToGroup(RTFInst.IMDFileInst, NewNodeName, iNewNodeOrder, PNodeID, NewNodeID)
        'Release memory
        dtTreeNodes = Nothing
    End Sub

    ''' <summary>
    ''' Adds a TreeNodesInst row for the new node to every profile, placing it after that profile's
    ''' current children of PNodeID. Only the profile currently selected gets Hidden NULL; every
    ''' other profile gets 2, which removes the node from that profile's tree and grids. With
    ''' SelProfileID -1, every profile gets 2.
    ''' </summary>
    Public Sub GetProfilesSynchronizedWithRTFNewNode(ByVal NewNodeID As Integer, ByVal PNodeID As Integer)
        'When new "New question" is added to a Group node, it is also automatically added to all profiles

        Dim dtProfiles As DataTable
        Dim dtTNInst As DataTable
        Dim drProfile As DataRow
        Dim stSQL As String
        Dim sHidden As String
        Dim iProfileID As Integer
        Dim index As Integer
        Dim iInstNodeOrder As Integer

        ' Profiles are handled in ProfileOrder, but each gets its own independent order
        ' calculation.
        dtProfiles = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder ASC")
        For index = 0 To dtProfiles.Rows.Count - 1
            drProfile = dtProfiles.Rows(index)
            iProfileID = drProfile.Item("ProfileID")

            ' Joining to TreeNodes finds the PNodeID children through the base table, while the
            ' order read is the profile's own NodeOrder, which can differ from the base order.
            stSQL = "SELECT TreeNodesInst.NodeOrder AS NodeOrder " &
                    "FROM TreeNodesInst INNER JOIN TreeNodes " &
                    "ON TreeNodesInst.NodeID = TreeNodes.NodeID " &
                    "WHERE TreeNodes.PNodeID = " & PNodeID & " AND TreeNodesInst.ProfileID = " & iProfileID & " " &
                    "ORDER BY TreeNodesInst.NodeOrder"
            dtTNInst = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(stSQL)
            ' Rows come sorted ascending, so the last row has the highest order, e.g. 1, 2, 3
            ' gives 4; a group with no profile children gives 1.
            If dtTNInst.Rows.Count > 0 Then
                'The PNodeID group have at least one child node
                iInstNodeOrder = dtTNInst.Rows(dtTNInst.Rows.Count - 1).Item("NodeOrder") + 1
            Else
                'The PNodeID group have no child node
                iInstNodeOrder = 1
            End If

            'If the profile is selected, then show the new node. Otherwise hide it.
            If m_ParentForm.IMDFileInst.SelProfileID = iProfileID Then
                ' NULL makes the node visible in the active profile; the readers treat it as
                ' Hidden 0.
                sHidden = "NULL"
            Else
                sHidden = "2"
            End If

            ' Hidden is placed in the SQL unquoted, so it becomes either a NULL or the number 2.
            stSQL = "INSERT INTO TreeNodesInst (NodeID, NodeOrder, Hidden, ProfileID) " &
                    "VALUES (" & NewNodeID & ", " & iInstNodeOrder & ", " & sHidden & ", " & iProfileID & ")"
            m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
        Next
        'Release memory
        dtProfiles = Nothing
        dtTNInst = Nothing
    End Sub

    ''' <summary>
    ''' Hands the deletion of the node to the clsRTF instance; the profile copies in TreeNodesInst
    ''' are removed separately by GetProfilesSynchronizedWithDelRTFNode.
    ''' </summary>
    Public Sub DeleteRTFNode(ByVal RTFInst As clsRTF, ByVal NodeID As Integer)
        RTFInst.DeleteRTFNodeFromTreeView(RTFInst.IMDFileInst, NodeID)
    End Sub

    ''' <summary>
    ''' Removes the node's rows from every profile at once; TreeNodes and any child nodes' rows are
    ''' not touched here.
    ''' </summary>
    Public Sub GetProfilesSynchronizedWithDelRTFNode(ByVal NodeID As Integer)
        'When the selected RTF node to be deleted is deleted, all profiles nodes inclding the selected one are also deleted
        Dim stSQL As String

        ' Matches on NodeID alone, with no ProfileID condition, so all profiles lose their copy.
        stSQL = "DELETE FROM TreeNodesInst WHERE NodeID = " & NodeID
        m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
    End Sub

    ''' <summary>
    ''' Moves the selected node one place up among its siblings. The control is changed first by
    ''' inserting a copy before the previous sibling and removing the original, and then NodeOrder
    ''' is rewritten in TreeNodes (SelProfileID -1) or in the selected profile's TreeNodesInst rows
    ''' (SelProfileID above 0). If a database statement fails, the control already shows the new
    ''' order, the Catch shows the error, and the updates already run are kept.
    ''' </summary>
    Public Sub MoveUpTrNode(ByVal SelNode As Node, ByVal ImgList As ImageList)
        'Change the selected node order moving it up in the TreeView and in the database

        Dim stSQL As String = String.Empty
        Dim stTable As String = String.Empty
        Dim dtTable As DataTable
        Dim drTrNode As DataRow
        Dim index As Integer
        Dim iRow As Integer
        Dim alModifiedRecords As ArrayList
        Dim NewNode As Node
        Dim ParentNode As Node
        Dim NodeInfo As TNodeInfo

        Try
            ' The node's TNodeInfo is kept so the copy can receive the same Tag and image.
            NodeInfo = SelNode.Tag
            ParentNode = SelNode.Parent
            ' The first child has no previous sibling, so the method returns without any change.
            If SelNode Is ParentNode.Nodes(0) Then 'The first node in the group cannot be moved up.
                Exit Sub
            End If

            'Add a copy of the selected node immediately before its previous one after deselecting all nodes
            NewNode = New Node(SelNode.Text)
            ' The same image indices as AddChildNodes are used, so the copy looks identical to the
            ' original.
            If NodeInfo.NodeType.ToUpper = "WS" Then
                NewNode.Image = ImgList.Images(1)
            ElseIf NodeInfo.NodeType.ToUpper = "RTF" Then
                NewNode.Image = ImgList.Images(6)
            End If
            NewNode.Tag = NodeInfo
            ' Example with siblings A, B, C and C selected: B has index 1, so the copy goes in at
            ' 1, giving A, C', B, C, and removing C leaves A, C', B.
            ParentNode.Nodes.Insert(SelNode.PreviousNode.Index, NewNode)
            ' Removing the original after inserting the copy keeps the previous sibling's index
            ' valid during the insert.
            SelNode.Remove()
            ' Deselecting first leaves the copy as the only selected node.
            m_ParentForm.TreeControl1.DeselectAll()
            NewNode.Select()

            'Update NodeOrder field for the parent and child nodes
            If m_ParentForm.IMDFileInst.SelProfileID = -1 Then
                ' The table name is chosen once here and reused by every UPDATE below.
                stTable = "TreeNodes"
            ElseIf m_ParentForm.IMDFileInst.SelProfileID > 0 Then
                stTable = "TreeNodesInst"
            End If
            ' Holds the NodeIDs renumbered from the control so the second pass can skip them.
            alModifiedRecords = New ArrayList
            For index = 0 To ParentNode.Nodes.Count - 1
                NodeInfo = ParentNode.Nodes(index).Tag
                ' Each child shown in the control gets its position plus one, e.g. A, C', B become
                ' 1, 2, 3.
                stSQL = "UPDATE " & stTable & " SET NodeOrder = " & index + 1 & " WHERE NodeID = " & NodeInfo.NodeID
                ' For a profile, the ProfileID condition keeps other profiles' orders unchanged.
                If m_ParentForm.IMDFileInst.SelProfileID > 0 Then stSQL = stSQL & " AND ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID
                m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
                'Insert the modified record NodeID in the ArrayList
                alModifiedRecords.Add(NodeInfo.NodeID)
            Next
            ' The parent's NodeID picks the sibling set in the database, which can include nodes
            ' the control does not show, such as hidden ones.
            NodeInfo = ParentNode.Tag
            If m_ParentForm.IMDFileInst.SelProfileID = -1 Then
                ' In the base tree the children are read straight from TreeNodes in their stored
                ' order.
                stSQL = "SELECT * FROM " & stTable & " WHERE PNodeID = " & NodeInfo.NodeID & " ORDER BY NodeOrder ASC"
            ElseIf m_ParentForm.IMDFileInst.SelProfileID > 0 Then
                ' For a profile, children are found through TreeNodes.PNodeID but sorted by the
                ' profile's own NodeOrder.
                stSQL = "SELECT TreeNodesInst.NodeID AS NodeID " &
                            "FROM TreeNodesInst INNER JOIN TreeNodes " &
                            "ON TreeNodesInst.NodeID = TreeNodes.NodeID " &
                            "WHERE TreeNodes.PNodeID = " & NodeInfo.NodeID & " " &
                            "AND TreeNodesInst.ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID & " " &
                            "ORDER BY TreeNodesInst.NodeOrder ASC"
            End If

            ' The query result holds every stored sibling, shown or not.
            dtTable = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(stSQL)
            For iRow = 0 To dtTable.Rows.Count - 1
                drTrNode = dtTable.Rows(iRow)
                'The NodeID of the NodeOrder-modified child records can be in any position of the recordset generated
                'by the above query. Then it is necessary to filter out the NodeOrder-modified ones before setting
                'the NodeOrder of the remaining records
                If Not alModifiedRecords.Contains(drTrNode.Item("NodeID")) Then
                    ' Siblings not shown in the control are numbered one after another, in their
                    ' stored relative order, starting one past the value index holds when the loop
                    ' above ends.
                    stSQL = "UPDATE " & stTable & " SET NodeOrder = " & index + 1 & " WHERE NodeID = " & drTrNode.Item("NodeID")
                    If m_ParentForm.IMDFileInst.SelProfileID > 0 Then stSQL = stSQL & " AND ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID
                    m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
                    index += 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveUpTrNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        'Release memory
        dtTable = Nothing
        drTrNode = Nothing
        NodeInfo = Nothing
        ParentNode = Nothing
        NewNode = Nothing
        alModifiedRecords = Nothing
    End Sub

    ''' <summary>
    ''' Mirror of MoveUpTrNode: the copy is inserted after the next sibling and the original is
    ''' removed, then NodeOrder is rewritten for the shown siblings first and the unshown ones
    ''' after, in the same table chosen by SelProfileID.
    ''' </summary>
    Public Sub MoveDownTrNode(ByVal SelNode As Node, ByVal ImgList As ImageList)
        'Change the selected node order moving it down in the TreeView and in the database

        Dim stSQL As String = String.Empty
        Dim stTable As String = String.Empty
        Dim dtTable As DataTable
        Dim drTrNode As DataRow
        Dim index As Integer
        Dim iRow As Integer
        Dim alModifiedRecords As ArrayList
        Dim NewNode As Node
        Dim ParentNode As Node
        Dim NodeInfo As TNodeInfo

        Try
            NodeInfo = SelNode.Tag
            ParentNode = SelNode.Parent
            ' The last child has no next sibling, so the method returns without any change.
            If SelNode Is ParentNode.Nodes(ParentNode.Nodes.Count - 1) Then 'The last node in the group cannot be moved down.
                Exit Sub
            End If

            'Add a copy of the selected node immediately after its next one after deselecting all nodes
            NewNode = New Node(SelNode.Text)
            If NodeInfo.NodeType.ToUpper = "WS" Then
                NewNode.Image = ImgList.Images(1)
            ElseIf NodeInfo.NodeType.ToUpper = "RTF" Then
                NewNode.Image = ImgList.Images(6)
            End If
            NewNode.Tag = NodeInfo
            ' The +1 is needed because the original still holds its slot. Example with A, B, C and
            ' A selected: B has index 1, the copy goes in at 2, giving A, B, A', C, and removing A
            ' leaves B, A', C.
            ParentNode.Nodes.Insert(SelNode.NextNode.Index + 1, NewNode)
            ' The original is removed only after the insert, so NextNode is still valid when its
            ' index is read.
            SelNode.Remove()
            m_ParentForm.TreeControl1.DeselectAll()
            NewNode.Select()

            'Update NodeOrder field for the parent and child nodes 
            If m_ParentForm.IMDFileInst.SelProfileID = -1 Then
                stTable = "TreeNodes"
            ElseIf m_ParentForm.IMDFileInst.SelProfileID > 0 Then
                stTable = "TreeNodesInst"
            End If
            alModifiedRecords = New ArrayList
            ' Each shown child gets its position plus one, e.g. B, A', C become 1, 2, 3.
            For index = 0 To ParentNode.Nodes.Count - 1
                NodeInfo = ParentNode.Nodes(index).Tag
                stSQL = "UPDATE " & stTable & " SET NodeOrder = " & index + 1 & " WHERE NodeID = " & NodeInfo.NodeID
                If m_ParentForm.IMDFileInst.SelProfileID > 0 Then stSQL = stSQL & " AND ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID
                m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
                'Insert the modified record NodeID in the ArrayList
                alModifiedRecords.Add(NodeInfo.NodeID)
            Next
            ' The parent's Tag supplies the NodeID for finding every stored sibling.
            NodeInfo = ParentNode.Tag
            If m_ParentForm.IMDFileInst.SelProfileID = -1 Then
                stSQL = "SELECT * FROM " & stTable & " WHERE PNodeID = " & NodeInfo.NodeID & " ORDER BY NodeOrder ASC"
            ElseIf m_ParentForm.IMDFileInst.SelProfileID > 0 Then
                stSQL = "SELECT TreeNodesInst.NodeID AS NodeID " &
                            "FROM TreeNodesInst INNER JOIN TreeNodes " &
                            "ON TreeNodesInst.NodeID = TreeNodes.NodeID " &
                            "WHERE TreeNodes.PNodeID = " & NodeInfo.NodeID & " " &
                            "AND TreeNodesInst.ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID & " " &
                            "ORDER BY TreeNodesInst.NodeOrder ASC"
            End If
            ' The result includes siblings the control leaves out, which the second pass
            ' renumbers.
            dtTable = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(stSQL)
            For iRow = 0 To dtTable.Rows.Count - 1
                drTrNode = dtTable.Rows(iRow)
                'The NodeID of the NodeOrder-modified child records can be in any position of the recordset generated
                'by the above query. Then it is necessary to filter out the NodeOrder-modified ones before setting
                'the NodeOrder of the remaining records
                If Not alModifiedRecords.Contains(drTrNode.Item("NodeID")) Then
                    ' Unshown siblings are numbered from index + 1 onward, skipping the NodeIDs
                    ' already set from the control.
                    stSQL = "UPDATE " & stTable & " SET NodeOrder = " & index + 1 & " WHERE NodeID = " & drTrNode.Item("NodeID")
                    If m_ParentForm.IMDFileInst.SelProfileID > 0 Then stSQL = stSQL & " AND ProfileID = " & m_ParentForm.IMDFileInst.SelProfileID
                    m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
                    index += 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveDownTrNode", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        'Release memory
        dtTable = Nothing
        drTrNode = Nothing
        NodeInfo = Nothing
        ParentNode = Nothing
        NewNode = Nothing
        alModifiedRecords = Nothing
    End Sub

    ''' <summary>
    ''' Returns False for Nothing or an empty string, for more than 30 characters, or for any of : \
    ''' / ? * [ ]; exactly 30 valid characters passes.
    ''' </summary>
    Public Shared Function CheckNodeName(ByVal NodeName As String) As Boolean
        Dim carr() As Char
        Dim tmpChar As Char
        Dim bValidName As Boolean = True

        ' String.IsNullOrEmpty covers both Nothing and an empty string before ToCharArray is
        ' reached.
        If String.IsNullOrEmpty(NodeName) Then
            bValidName = False
        Else
            carr = NodeName.ToCharArray()

            ' Make sure characters are valid and name is less than 30 characters long.
            If carr.Length > 30 Then
                ' The limit is on the number of characters, e.g. 31 characters fails.
                bValidName = False
            Else
                ' The loop stops at the first invalid character, since one is enough to reject the
                ' name.
                For Each tmpChar In carr
                    '   Check for invalid characters
                    If tmpChar = ":" Or tmpChar = "\" Or tmpChar = "/" Or tmpChar = "?" Or tmpChar = "*" Or tmpChar = "[" Or tmpChar = "]" Then
                        ' Example: "Q1/Q2" fails at the slash.
                        bValidName = False
                        Exit For 'From the For...Next construct
                    End If
                Next
            End If
        End If
        Return bValidName
    End Function

    ''' <summary>
    ''' Removes the same seven characters CheckNodeName rejects and cuts the result to 30
    ''' characters, so the result passes CheckNodeName unless it ends up empty.
    ''' </summary>
    Public Shared Function AdjustNodeName(ByVal NodeName As String) As String
        ' Each Replace removes every occurrence, e.g. "a/b?c" becomes "abc" after the steps below.
        NodeName = NodeName.Replace(":", String.Empty)
        NodeName = NodeName.Replace("\", String.Empty)
        NodeName = NodeName.Replace("/", String.Empty)
        NodeName = NodeName.Replace("?", String.Empty)
        NodeName = NodeName.Replace("*", String.Empty)
        NodeName = NodeName.Replace("[", String.Empty)
        NodeName = NodeName.Replace("]", String.Empty)
        ' The cut happens after the removals, so a 33-character name with 3 removed characters
        ' keeps all 30 that remain.
        If NodeName.Length > 30 Then
            NodeName = NodeName.Substring(0, 30)
        End If
        Return NodeName
    End Function

    ''' <summary>
    ''' Copies a node list into TreeNodesInst for one profile, one INSERT per row, carrying over
    ''' NodeID and NodeOrder and leaving Hidden unset; the progress bar advances by one per row.
    ''' </summary>
    Public Sub PopulateTreeNodesInstTable(ByVal dtTable As DataTable, ByVal ProfileID As Integer, ByVal ProgressBar1 As ProgressBar)
        Dim index As Integer
        Dim objRow As DataRow
        Dim stSQL As String

        ' The caller's ProgressBar Maximum must allow Value plus the row count, or setting Value
        ' raises an ArgumentOutOfRangeException.
        For index = 0 To dtTable.Rows.Count - 1
            objRow = dtTable.Rows(index)
            'ProfileID is a foreign key that relates this table with the Profile table
            stSQL = "INSERT INTO TreeNodesInst (NodeID, NodeOrder, ProfileID) " &
                    "VALUES (" & objRow.Item("NodeID") & ", " & objRow.Item("NodeOrder") & ", " & ProfileID & ")"
            ' Each row is inserted on its own, so a failure partway leaves the rows already
            ' inserted in place.
            m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)

            'Update Progress Bar
            ProgressBar1.Value += 1
        Next
        'Release memory
        objRow = Nothing
    End Sub

    ''' <summary>
    ''' Removes every TreeNodesInst row for one profile; TreeNodes and the Profile table are not
    ''' touched.
    ''' </summary>
    Public Sub DeleteAllTreeNodesBoundToProfile(ByVal ProfileID As Integer)
        ' Deleted all profile (instances ) tree nodes for the given profiles.
        Dim stSQL As String

        ' Matching on ProfileID alone removes that profile's copy of every node.
        stSQL = "DELETE FROM TreeNodesInst WHERE ProfileID = " & ProfileID
        m_ParentForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(stSQL)
    End Sub

    ''' <summary>
    ''' Sets up a single-select, headerless two-column list that keeps its selection visible after
    ''' losing focus, with name and marker columns for RefreshGroupListView.
    ''' </summary>
    Public Sub InitGroupListView(ByVal GroupListView As ListView)
        GroupListView.View = View.Details
        GroupListView.MultiSelect = False
        GroupListView.FullRowSelect = True
        GroupListView.HideSelection = False
        ' The second column holds the marker text that RefreshGroupListView adds for Hidden 2 and
        ' is centred here.
        GroupListView.Columns.Add(String.Empty, 190, HorizontalAlignment.Left)
        GroupListView.Columns.Add(String.Empty, 40, HorizontalAlignment.Center)
        ' Headers are hidden, which is why the columns are added with empty titles.
        GroupListView.HeaderStyle = ColumnHeaderStyle.None
    End Sub

    ''' <summary>
    ''' Same settings as InitGroupListView, except the marker column is left-aligned.
    ''' </summary>
    Public Sub InitNodesListView(ByVal NodesListView As ListView)
        NodesListView.View = View.Details
        NodesListView.MultiSelect = False
        NodesListView.FullRowSelect = True
        NodesListView.HideSelection = False
        NodesListView.Columns.Add(String.Empty, 190, HorizontalAlignment.Left)
        ' The marker column is filled by RefreshNodesListView.
        NodesListView.Columns.Add(String.Empty, 40, HorizontalAlignment.Left)
        NodesListView.HeaderStyle = ColumnHeaderStyle.None
    End Sub

    ''' <summary>
    ''' Lists one profile's top-level groups in that profile's order, excluding the group named
    ''' 'Available Sheets', with NodeID in each item's Tag and a marker for Hidden 2. The Finally
    ''' block then resets the node list and its controls whether or not the query succeeds.
    ''' </summary>
    Public Sub RefreshGroupListView(ByVal GroupListView As ListView, ByVal NodesListView As ListView, _
                ByVal NdVeryHiddenCheckBox As CheckBox, ByVal NdUpButton As Button, ByVal NdDownButton As Button, ByVal ProfileID As Integer)
        ' Updates the contents of the GroupListView control.

        Dim stSQL As String
        Dim dtGroups As DataTable
        Dim drGroup As DataRow
        Dim index As Integer
        Dim NewItem As ListViewItem
        Dim iShowFlag As Integer

        Try
            ' The label is the base NodeName, not NodeNameInst, so renamed instance labels are not
            ' shown in this list.
            stSQL = "SELECT TreeNodesInst.NodeID AS NodeID, TreeNodesInst.Hidden AS Hidden, TreeNodes.NodeName AS NodeName " & _
                    "FROM TreeNodesInst INNER JOIN TreeNodes " & _
                    "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                    "WHERE TreeNodesInst.ProfileID = " & ProfileID & " AND TreeNodes.PNodeID = 0 " & _
                        "AND TreeNodes.NodeName <> 'Available Sheets' " & _
                    "ORDER BY TreeNodesInst.NodeOrder"
            dtGroups = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(stSQL)

            ' Cleared only after the query returns, so a failed query leaves the old items in
            ' place.
            GroupListView.Items.Clear()
            For index = 0 To dtGroups.Rows.Count - 1
                drGroup = dtGroups.Rows(index)
                NewItem = GroupListView.Items.Add(drGroup.Item("NodeName"))
                NewItem.Tag = drGroup.Item("NodeID")
                ' DBNull or empty Hidden counts as 0, the same rule as the grids.
                If IsDBNull(drGroup.Item("Hidden")) Then
                    iShowFlag = 0
                ElseIf String.IsNullOrEmpty(drGroup.Item("Hidden")) Then
                    iShowFlag = 0
                Else
                    iShowFlag = drGroup.Item("Hidden")
                End If
                ' Only Hidden 2 gets the "vhdn" text; Hidden 0 and 1 both leave the column empty.
                If iShowFlag = 2 Then
                    NewItem.SubItems.Add("vhdn")
                Else
                    NewItem.SubItems.Add(String.Empty)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshGroupListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Clear the NodesListView control.
            NodesListView.Items.Clear()
            ' After every group refresh no group is selected, so the node list is emptied and the
            ' node checkbox is left unchecked and disabled until a group is chosen.
            NodesListView.Enabled = True
            NdVeryHiddenCheckBox.Checked = False
            NdVeryHiddenCheckBox.Enabled = False
            NdUpButton.Enabled = True
            NdDownButton.Enabled = True
        End Try

        'Release memory
        dtGroups = Nothing
        drGroup = Nothing
        NewItem = Nothing
    End Sub

    ''' <summary>
    ''' Lists one profile's children of PNodeID in that profile's order, with NodeID in each Tag and
    ''' the "vhdn" text for Hidden 2; it does not recurse below those children.
    ''' </summary>
    Public Sub RefreshNodesListView(ByVal NodesListView As ListView, ByVal ProfileID As Integer, ByVal PNodeID As Integer)
        ' Updates the contents of the NodesListView control.

        Dim stSQL As String
        Dim dtNodes As DataTable
        Dim drNode As DataRow
        Dim index As Integer
        Dim NewItem As ListViewItem
        Dim iShowFlag As Integer

        Try
            ' The base NodeName is shown, as in the group list, and sorting uses the profile's
            ' NodeOrder.
            stSQL = "SELECT TreeNodesInst.NodeID AS NodeID, TreeNodesInst.Hidden AS Hidden, TreeNodes.NodeName AS NodeName " & _
                    "FROM TreeNodesInst INNER JOIN TreeNodes " & _
                    "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                    "WHERE TreeNodesInst.ProfileID = " & ProfileID & " AND TreeNodes.PNodeID = " & PNodeID & " " & _
                    "ORDER BY TreeNodesInst.NodeOrder"
            dtNodes = m_ParentForm.IMDFileInst.DatabaseInst.ExecuteReader(stSQL)

            NodesListView.Items.Clear()
            For index = 0 To dtNodes.Rows.Count - 1
                drNode = dtNodes.Rows(index)
                NewItem = NodesListView.Items.Add(drNode.Item("NodeName"))
                NewItem.Tag = drNode.Item("NodeID")
                If IsDBNull(drNode.Item("Hidden")) Then
                    iShowFlag = 0
                ElseIf String.IsNullOrEmpty(drNode.Item("Hidden")) Then
                    iShowFlag = 0
                Else
                    iShowFlag = drNode.Item("Hidden")
                End If
                ' The same rule as the group list: only 2 is marked, and DBNull or empty counts as
                ' 0.
                If iShowFlag = 2 Then
                    NewItem.SubItems.Add("vhdn")
                Else
                    NewItem.SubItems.Add(String.Empty)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshNodesListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        'Release memory
        dtNodes = Nothing
        drNode = Nothing
        NewItem = Nothing
    End Sub

    ''' <summary>
    ''' Maps a navigation combo index to a node and selects it in the tree; the index must come from
    ''' the combo box as filled by the latest RefreshTreeView.
    ''' </summary>
    Public Sub SelectTheTreeNode(ByVal index As Integer)
        ' Look for a node inside the control with the info stored in the TreeViewCol collection,
        '   which has been added to the frmMainTree.navigationToolStripComboBox items using the same index
        '   in this frmMainTree.navigationToolStripComboBox collection

        Dim TreeNodeInfo As TNodeInfo
        ' Recursive function call
        TreeNodeInfo = _treeViewCol.Item(index.ToString)
        ' The key is passed as a string because Collection.Item treats an Integer argument as a
        ' 1-based position, not as a key.
        FindAndSelectTreeNode(TreeNodeInfo.NodeID)
    End Sub

    ''' <summary>
    ''' Searches depth-first in pre-order and selects the first node whose Tag NodeID matches; it
    ''' returns True once found, which makes every caller up the recursion stop its loop.
    ''' </summary>
    Private Function FindAndSelectTreeNode(ByVal treeNodeId As Integer, Optional ByVal treeNode As Node = Nothing) As Boolean
        ' Searchs through all tree nodes using recursive function call to find the node with the supplied id.
        ' Once the node is found it gets selected.  
        Dim TreeCtrl As TreeControl
        Dim TreeNodeInfo As TNodeInfo
        Dim index As Integer
        Dim fFound As Boolean = False

        ' The root level and the nested levels use the same test, applied either to the control's
        ' root nodes or to the given node's children.
        TreeCtrl = m_ParentForm.TreeControl1

        ' Nothing means the search starts at the control root; the recursive calls always pass a
        ' node.
        If treeNode Is Nothing Then
            ' Start with the first tree node.
            For index = 0 To TreeCtrl.Nodes.Count - 1
                TreeNodeInfo = TreeCtrl.Nodes(index).Tag
                If treeNodeId = TreeNodeInfo.NodeID Then
                    ' This node is selected then exit.
                    fFound = True
                    ' Clearing the selection first leaves only the found node selected.
                    TreeCtrl.ClearSelection()
                    TreeCtrl.Nodes(index).Select()
                    Exit For
                Else
                    ' Check for a match on child nodes.
                    If FindAndSelectTreeNode(treeNodeId, TreeCtrl.Nodes(index)) Then
                        ' A match found deeper stops the search at this level too, so later
                        ' siblings are not searched.
                        fFound = True
                        Exit For
                    End If
                End If
            Next
        Else
            ' Process parent node child nodes.
            For index = 0 To treeNode.Nodes.Count - 1
                ' Each child's Tag is read as TNodeInfo, as set by AddChildNodes or the move
                ' methods.
                TreeNodeInfo = treeNode.Nodes(index).Tag
                If treeNodeId = TreeNodeInfo.NodeID Then
                    ' This node is selected then exit.
                    fFound = True
                    TreeCtrl.ClearSelection()
                    treeNode.Nodes(index).Select()
                    Exit For
                Else
                    ' Check for a match on child nodes.
                    If FindAndSelectTreeNode(treeNodeId, treeNode.Nodes(index)) Then
                        fFound = True
                        Exit For
                    End If
                End If
            Next
        End If
        ' Release memory
        TreeCtrl = Nothing
        TreeNodeInfo = Nothing

        Return fFound
    End Function

    ' Used by the NavigateMDITreeNodeTo routine in frmMain to synchronize the value of the combobox
    ' with the current tree node.
    Public Sub SyncNavigationComboBox(ByVal treeNodeId As Integer)
        ' Scans the combo items and selects the first one whose stored NodeID matches; if none
        ' matches, the current selection stays.
        Dim index As Integer
        Dim TreeNodeInfo As TNodeInfo

        ' Loop through the combobox items to try to sync it with the treeNodeId.
        For index = 0 To m_ParentForm.navigationToolStripComboBox.Items.Count - 1
            ' Check to make sure that the combobox item is in the collection before it is syncronized.
            If _treeViewCol.Contains(index.ToString) Then
                ' Set the combobox selected index if it is a match.
                TreeNodeInfo = _treeViewCol.Item(index.ToString)
                ' The Contains test above skips indices that have no key in the collection.
                If treeNodeId = TreeNodeInfo.NodeID Then
                    ' Only the first match is used, so a NodeID stored more than once selects its
                    ' first occurrence.
                    m_ParentForm.navigationToolStripComboBox.SelectedIndex = index
                    Exit For
                End If
            End If
        Next
    End Sub
#End Region

End Class
