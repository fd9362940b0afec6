''' <summary>
''' Asks which drawing object to insert; after OK the caller passes TypeOfObject to the editor's
''' TerInsertDrawObject: 1 = text box, 2 = rectangle, 3 = line.
''' </summary>
Public Class frmDrawingObject

    Public ReadOnly Property TypeOfObject() As Integer
        Get
            Return ObjectListBox.SelectedIndex + 1
        End Get
    End Property

    Private Sub frmDrawingObject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ObjectListBox.SelectedIndex = 0
    End Sub

    Private Sub ObjectListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjectListBox.DoubleClick
        btnOK.PerformClick()
    End Sub

End Class
