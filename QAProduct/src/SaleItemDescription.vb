Imports Crownwood.DotNetMagic.Controls

Public Class SaleItemDescription

    ''' <summary>
    ''' Runs once when the control first loads, so the tree is styled before any nodes are selected.
    ''' </summary>
    Private Sub SaleItemDescription_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call InitTreeControl1()
    End Sub


    Private Sub InitTreeControl1()

        ' Sets the tree's look and behaviour by casting integer codes to the DotNetMagic enum
        ' types; the codes only mean something as values of those enums.
        TreeControl1.SetTreeControlStyle(CType(7, TreeControlStyles))
        TreeControl1.BorderStyle = CType(0, TreeBorderStyle)
        TreeControl1.AutoEdit = False
        TreeControl1.LineVisibility = CType(0, LineBoxVisibility)
        TreeControl1.IgnoreEnsureDisplayedH = True
        TreeControl1.SelectMode = CType(1, SelectMode)
    End Sub

    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect

        Dim info As New SubModInfo

        ' Every node added to the tree must carry a boxed SubModInfo in Tag, or this cast throws
        ' InvalidCastException when the node is selected.
        info = CType(e.Node.Tag, SubModInfo)
        RichTextBox1.Text = info.description

    End Sub

    ''' <summary>
    ''' Value type held in each tree node's Tag; reading it from Tag yields a copy.
    ''' </summary>
    Public Structure SubModInfo

        Public uniqueId As String
        Public description As String

    End Structure

End Class
