''' <summary>
''' Lets the user choose which questions the tree shows. The grid is built and saved by the tree
''' view object of the open plan: Hidden in TreeNodes for the whole plan, or in TreeNodesInst when a
''' profile is selected. Nodes an administrator made very hidden (Hidden 2) are not offered. The
''' caller rebuilds the tree after OK.
''' </summary>
Public Class frmShowHideTreeNodes

    Private m_MainForm As frmMain

    Public WriteOnly Property MainForm() As frmMain
        Set(ByVal value As frmMain)
            m_MainForm = value
        End Set
    End Property

    ''' <summary>
    ''' With a profile selected, its TreeNodesInst rows give the order and Hidden flag, joined to
    ''' TreeNodes for the names, the same rows the caller rebuilds the tree from.
    ''' </summary>
    Private Sub frmShowHideTreeNodes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtNodes As DataTable
        With m_MainForm.IMDFileInst
            If .SelProfileID > 0 Then
                dtNodes = .DatabaseInst.ExecuteReader("SELECT TreeNodesInst.NodeID AS NodeID, TreeNodesInst.Hidden AS Hidden, " & _
                                                      "TreeNodesInst.ProfileID AS ProfileID, TreeNodes.NodeName AS NodeName, " & _
                                                      "TreeNodes.PNodeID AS PNodeID, TreeNodes.NodeNameInst AS NodeNameInst " & _
                                                      "FROM TreeNodesInst INNER JOIN TreeNodes ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                                                      "ORDER BY TreeNodesInst.NodeOrder")
                dtNodes = New DataView(dtNodes, "ProfileID = " & .SelProfileID, String.Empty, DataViewRowState.CurrentRows).ToTable
            Else
                dtNodes = .DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeOrder ASC")
            End If
            .TreeViewInst.PopulateDataGridView(dtNodes, DataGridView1)
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DataGridView1.EndEdit()
        m_MainForm.IMDFileInst.TreeViewInst.UpdateTreeViewTableWithShowHide(DataGridView1)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        CheckGroupRows(DataGridView1, e)
    End Sub

    ''' <summary>
    ''' Ticking a group row (the only rows with column 0 filled) ticks or clears every row below it
    ''' up to the next group. Shared by the three tree-node grids.
    ''' </summary>
    Friend Shared Sub CheckGroupRows(ByVal Grid As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.ColumnIndex <> 2 OrElse e.RowIndex < 0 OrElse String.IsNullOrEmpty(Grid.Rows(e.RowIndex).Cells(0).Value) Then Exit Sub
        Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Dim IsChecked As Boolean = CBool(Grid.Rows(e.RowIndex).Cells(2).Value)
        For Index As Integer = e.RowIndex + 1 To Grid.Rows.Count - 1
            If Not String.IsNullOrEmpty(Grid.Rows(Index).Cells(0).Value) Then Exit For
            Grid.Rows(Index).Cells(2).Value = IsChecked
        Next
    End Sub

End Class
