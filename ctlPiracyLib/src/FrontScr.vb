''' <summary>
''' Partial class whose designer part builds the controls below; it keeps no trial state and only
''' displays what the host sets.
''' </summary>
Public Class FrontScr

    ''' <summary>
    ''' The events carry no arguments, so the host learns only which button was clicked.
    ''' </summary>
    Public Event FrontScr_Unlock_Clicked()
    Public Event FrontScr_OK_Clicked()
    Public Event FrontScr_Cancel_Clicked()
    Public Event FrontScr_BuyNow_Clicked()

    ''' <summary>
    ''' Each property is write-only and assigns a control's Text directly, so the host must keep its
    ''' own copy of what it set.
    ''' </summary>
    Public WriteOnly Property TopMsg() As String
        Set(ByVal value As String)
            lblTopMsg.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Until this is set, the bottom label shows the designer's default text saying the trial has
    ''' expired.
    ''' </summary>
    Public WriteOnly Property BottomMsg() As String
        Set(ByVal value As String)
            lblBottomMsg.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Counts arrive as strings and are shown exactly as given, with no parsing and no check that
    ''' used plus remaining equals the maximum, e.g. "30", "12", "18".
    ''' </summary>
    Public WriteOnly Property MaxDays() As String
        Set(ByVal value As String)
            txtMaxDays.Text = value
        End Set
    End Property

    Public WriteOnly Property DaysUsed() As String
        Set(ByVal value As String)
            txtDaysUsed.Text = value
        End Set
    End Property

    Public WriteOnly Property DaysLeft() As String
        Set(ByVal value As String)
            txtDaysRemaining.Text = value
        End Set
    End Property

    Public WriteOnly Property MaxRuns() As String
        Set(ByVal value As String)
            txtMaxRuns.Text = value
        End Set
    End Property

    Public WriteOnly Property RunsUsed() As String
        Set(ByVal value As String)
            txtRunsUsed.Text = value
        End Set
    End Property

    Public WriteOnly Property RunsRemaining() As String
        Set(ByVal value As String)
            txtRunsRemaining.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Disabling Unlock leaves the OK, Cancel and Buy Now buttons active.
    ''' </summary>
    Public WriteOnly Property UnlockButtonEnabled() As Boolean
        Set(ByVal value As Boolean)
            btnUnlock.Enabled = value
        End Set
    End Property

    Public WriteOnly Property BtnUnlockText() As String
        Set(ByVal value As String)
            btnUnlock.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Each handler only re-raises its event, so closing the screen or unlocking is left to the
    ''' host.
    ''' </summary>
    Private Sub btnUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        RaiseEvent FrontScr_Unlock_Clicked()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent FrontScr_Cancel_Clicked()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        RaiseEvent FrontScr_OK_Clicked()
    End Sub

    Private Sub btnBuyNow_Click(sender As Object, e As EventArgs) Handles btnBuyNow.Click
        RaiseEvent FrontScr_BuyNow_Clicked()
    End Sub
End Class
