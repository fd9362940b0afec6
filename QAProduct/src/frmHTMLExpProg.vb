Public Class frmHTMLExpProg


    ''' <summary>
    ''' Raised exactly once, from the first timer tick after the form loads, so the caller's export
    ''' runs while this dialog is already on screen.
    ''' </summary>
    Public Event RunHTMLExport()
    Public WriteOnly Property ProgLabel() As String
        Set(ByVal Value As String)
            Label1.Text = Value
            ' Repaints at once, because an export running on the UI thread would otherwise hold
            ' back the normal paint.
            Label1.Refresh()
        End Set
    End Property

    Public Property ProgMaximum() As Integer
        Get
            Return ProgressBar1.Maximum
        End Get
        Set(ByVal Value As Integer)
            Dim p As ProgressBar = ProgressBar1
            p.Maximum = Value
            p.Style = ProgressBarStyle.Continuous
            p.Step = 1
            ' Each new maximum restarts the bar empty, moving one unit per step.
            p.Value = 0
            p = Nothing
        End Set
    End Property

    Private Sub frmHTMLExpProg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Exporting to HTML..."
        Label1.Text = ""
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so later ticks cannot start the export again.
        Timer1.Enabled = False

        RaiseEvent RunHTMLExport()
    End Sub
End Class
