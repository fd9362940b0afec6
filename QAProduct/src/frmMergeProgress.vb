''' <summary>
''' Progress window of master-template generation. clsReport shows it modally and does the whole
''' merge in its RunMerge handler, which this form raises once it is on screen. The merge writes
''' its step to Label2, adds each section to ListBox1, moves ProgressBar1, makes the form taller to
''' show the list, and closes the form at the end.
''' </summary>
Public Class frmMergeProgress

    Public Event RunMerge()

    Private Sub frmMergeProgress_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
        RaiseEvent RunMerge()
    End Sub

End Class
