''' <summary>
''' Hosts two stacked ctlPiracyLib screens, FrontScr1 and RegoScr1, and shows one at a time. The
''' host sets it up through the write-only properties, listens to the two code events and reads
''' DialogResult.
''' </summary>
Public Class frmRegoForm

    ''' <summary>
    ''' Raised with the text entered on the registration screen. The form does no checking of its
    ''' own, so the host decides whether the code is valid.
    ''' </summary>
    Public Event UnlockCode_Submitted(ByVal UnlockCodeSubmitted As String)
    Public Event ResetCode_Submitted(ByVal ResetCodeSubmitted As String)

    ''' <summary>
    ''' Each write-only property hands its value straight to a child screen and is never read back,
    ''' so it can be set before the form is shown or while it is open.
    ''' </summary>
    Public WriteOnly Property MaxDays() As String
        Set(ByVal value As String)
            FrontScr1.MaxDays = value
        End Set
    End Property

    Public WriteOnly Property DaysUsed() As String
        Set(ByVal value As String)
            FrontScr1.DaysUsed = value
        End Set
    End Property

    Public WriteOnly Property DaysLeft() As String
        Set(ByVal value As String)
            FrontScr1.DaysLeft = value
        End Set
    End Property

    Public WriteOnly Property MaxRuns() As String
        Set(ByVal value As String)
            FrontScr1.MaxRuns = value
        End Set
    End Property

    Public WriteOnly Property RunsUsed() As String
        Set(ByVal value As String)
            FrontScr1.RunsUsed = value
        End Set
    End Property

    Public WriteOnly Property RunsRemaining() As String
        Set(ByVal value As String)
            FrontScr1.RunsRemaining = value
        End Set
    End Property

    Public WriteOnly Property QuoteNumber() As String
        Set(ByVal value As String)
            RegoScr1.QuoteNumber = value
        End Set
    End Property

    Public WriteOnly Property BottomMsg() As String
        Set(ByVal value As String)
            FrontScr1.BottomMsg = value
        End Set
    End Property

    Public WriteOnly Property UnlockButtonEnabled() As Boolean
        Set(ByVal value As Boolean)
            FrontScr1.UnlockButtonEnabled = value
        End Set
    End Property

    Public WriteOnly Property GrpResetEnabled() As Boolean
        Set(ByVal value As Boolean)
            RegoScr1.GrpResetEnabled = value
        End Set
    End Property

    Public WriteOnly Property TopMsgInRegoScr() As String
        Set(ByVal value As String)
            RegoScr1.TopMsg = value
        End Set
    End Property

    Public WriteOnly Property FrontScrBtnUnlockText() As String
        Set(ByVal value As String)
            FrontScr1.BtnUnlockText = value
        End Set
    End Property

    Public WriteOnly Property RegoScrGrpUnlockProgramText() As String
        Set(ByVal value As String)
            RegoScr1.GrpUnlockProgramText = value
        End Set
    End Property

    ''' <summary>
    ''' Puts the message at the top of the front screen and blocks until OK or Cancel on that screen
    ''' sets DialogResult.
    ''' </summary>
    Public Function ShowMsgBox(ByVal Message As String) As DialogResult
        FrontScr1.TopMsg = Message
        Return ShowDialog()
    End Function

    Private Sub frmRegoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Overwrites any caption the host set before showing.
        Me.Text = "Unlock Program"
        ' Both screens are stretched to the form's size and placed at the origin, replacing their
        ' designer layout, so toggling Visible swaps one for the other. The front screen shows
        ' first.
        Me.RegoScr1.Visible = False
        Me.FrontScr1.Size = New Size(Me.Size.Width, Me.Size.Height)
        Me.RegoScr1.Size = New Size(Me.Size.Width, Me.Size.Height)
        Me.FrontScr1.Location = New Point(0, 0)
        Me.RegoScr1.Location = New Point(0, 0)
    End Sub

    Private Sub FrontScr1_FrontScr_BuyNow_Clicked() Handles FrontScr1.FrontScr_BuyNow_Clicked
        ' Opens the purchase page with the system's default handler; the dialog stays open.
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub

    Private Sub FrontScr1_FrontScr_Cancel_Clicked() Handles FrontScr1.FrontScr_Cancel_Clicked
        ' The result is set before disposing so the modal ShowDialog call reports it. A disposed
        ' form can't be shown again, so each showing needs a new instance.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Dispose()
    End Sub

    Private Sub FrontScr1_FrontScr_OK_Clicked() Handles FrontScr1.FrontScr_OK_Clicked
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Dispose()
    End Sub

    Private Sub FrontScr1_FrontScr_Unlock_Clicked() Handles FrontScr1.FrontScr_Unlock_Clicked
        Me.FrontScr1.Visible = False
        Me.RegoScr1.Visible = True
    End Sub

    ''' <summary>
    ''' Goes back without raising either event.
    ''' </summary>
    Private Sub RegoScr1_RegoScr_Cancel_Clicked() Handles RegoScr1.RegoScr_Cancel_Clicked
        Me.FrontScr1.Visible = True
        Me.RegoScr1.Visible = False
    End Sub

    Private Sub RegoScr1_RegoScr_Reset_Clicked(ByVal ResetCode As String) Handles RegoScr1.RegoScr_Reset_Clicked
        ' The event runs its handlers synchronously before the front screen returns, so the host
        ' can update counts, messages or buttons first.
        RaiseEvent ResetCode_Submitted(ResetCode)
        Me.FrontScr1.Visible = True
        Me.RegoScr1.Visible = False
    End Sub

    Private Sub RegoScr1_RegoScr_Unlock_Clicked(ByVal UnlockCode As String) Handles RegoScr1.RegoScr_Unlock_Clicked
        RaiseEvent UnlockCode_Submitted(UnlockCode)
        Me.FrontScr1.Visible = True
        Me.RegoScr1.Visible = False
    End Sub

    ''' <summary>
    ''' These four methods act on the registration screen only.
    ''' </summary>
    Public Sub DiableRegoScrGrpReset()
        RegoScr1.DiableGrpReset()
    End Sub

    Public Sub DiableGrpUnlockProgramAlreadyReset()
        RegoScr1.DisableGrpUnlockProgramAlreadyReset()
    End Sub

    Public Sub DisableGrpUnlockProgram()
        RegoScr1.DisableGrpUnlockProgram()
    End Sub

    Public Sub DisableUnlockButtonInRegoScr()
        RegoScr1.DisableUnlockButton()
    End Sub
End Class
