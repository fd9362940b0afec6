''' <summary>
''' Progress window of on-the-fly generation. clsManual shows it modally and does the whole run in
''' its RunManual handler, which this form raises once it is on screen; the run moves ProgressBar1
''' and closes the form at the end.
''' </summary>
Public Class frmProgBar

    Public Event RunManual()

    Private Sub frmProgBar_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
        RaiseEvent RunManual()
    End Sub

End Class
