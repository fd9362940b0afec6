''' <summary>
''' Chooses the questions that offer sample text: AllowSampTx in TreeNodes, read and written by the
''' tree view object of the open plan. Worksheet nodes are not listed. The caller rebuilds the tree
''' after OK.
''' </summary>
Public Class frmAllowSamplTxInTreeNodes

    Private m_MainForm As frmMain

    Public WriteOnly Property MainForm() As frmMain
        Set(ByVal value As frmMain)
            m_MainForm = value
        End Set
    End Property

    Private Sub frmAllowSamplTxInTreeNodes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With m_MainForm.IMDFileInst
            .TreeViewInst.PopulateDataGridView2(.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"), DataGridView1)
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DataGridView1.EndEdit()
        m_MainForm.IMDFileInst.TreeViewInst.UpdateTreeViewTableWithAllowSamplTx(DataGridView1)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        frmShowHideTreeNodes.CheckGroupRows(DataGridView1, e)
    End Sub

End Class
