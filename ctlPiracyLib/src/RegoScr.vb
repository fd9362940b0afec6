Imports System.Windows.Forms
Public Class RegoScr

    Public Event RegoScr_Reset_Clicked(ByVal ResetCode As String) 'user has entered a reset code - handle will need to check it is a valid reset code

    ''' <summary>
    ''' Carries the trimmed unlock code. The control does no checking of its own, so whatever
    ''' handles this event decides whether the code is valid.
    ''' </summary>
    Public Event RegoScr_Unlock_Clicked(ByVal UnlockCode As String)
    ''' <summary>
    ''' Raised on every Cancel click, with no argument and no change to the screen.
    ''' </summary>
    Public Event RegoScr_Cancel_Clicked()

    ''' <summary>
    ''' Write-only: it fills the read-only quote box, and the value cannot be read back through this
    ''' control.
    ''' </summary>
    Public WriteOnly Property QuoteNumber() As String
        Set(ByVal Value As String)
            Me.txtQuoteNumber.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' True restores the reset box border. False removes it and disables the group, the same as
    ''' DiableGrpReset.
    ''' </summary>
    Public WriteOnly Property GrpResetEnabled() As Boolean
        Set(ByVal Value As Boolean)
            Me.grpReset.Enabled = Value
            If Value Then
                Me.txtReset.BorderStyle = BorderStyle.FixedSingle
            Else
                Me.txtReset.BorderStyle = BorderStyle.None
            End If
        End Set
    End Property
    Public WriteOnly Property TopMsg() As String
        Set(ByVal Value As String)
            Me.lblMsg.Text = Value
        End Set
    End Property
    Public WriteOnly Property GrpUnlockProgramText() As String
        Set(ByVal Value As String)
            Me.grpUnlockProgram.Text = Value
        End Set
    End Property
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent RegoScr_Cancel_Clicked()

    End Sub

    Private Sub btnUnlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnlock.Click
        'Custom UnlockCode will be scrutinized by main window
        If String.IsNullOrEmpty(Trim(Me.txtUnlockCode.Text)) = False Then
            Dim UnlockCode As String
            UnlockCode = Trim(Me.txtUnlockCode.Text)
            RaiseEvent RegoScr_Unlock_Clicked(UnlockCode)
        End If
        Me.txtUnlockCode.Text = ""
    End Sub

    Private Sub RegoScr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub txtReset_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReset.GotFocus

    End Sub

    Private Sub txtReset_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReset.LostFocus

    End Sub

    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ' Works like unlock: "  AB12 " is passed as "AB12", while "   " raises no event but still
        ' empties the box.
        If String.IsNullOrEmpty(Trim(Me.txtReset.Text)) = False Then
            Dim ResetCode As String
            ResetCode = Trim(Me.txtReset.Text)
            RaiseEvent RegoScr_Reset_Clicked(ResetCode)
        End If
        Me.txtReset.Text = ""
    End Sub
    Public Sub DiableGrpReset()
        'resets may be disabled at the discretion of ther registration authority
        Me.grpReset.Enabled = False
        Me.txtReset.BorderStyle = BorderStyle.None

    End Sub
    ''' <summary>
    ''' Disables the group and each child one by one, and removes the borders of both text boxes.
    ''' Unlike DisableGrpUnlockProgram, the quote number is greyed out too.
    ''' </summary>
    Public Sub DisableGrpUnlockProgramAlreadyReset()
        'Allow programs with resets and expired dates to stop the next reset
        ' being used before they expire

        Me.grpUnlockProgram.Enabled = False
        Me.lblQuoteNO.Enabled = False
        Me.txtQuoteNumber.Enabled = False
        Me.txtQuoteNumber.BorderStyle = BorderStyle.None
        Me.lblUnlockCode.Enabled = False
        Me.txtUnlockCode.Enabled = False
        Me.txtUnlockCode.BorderStyle = BorderStyle.None

    End Sub
    ''' <summary>
    ''' Only the unlock entry is turned off; the group and quote number stay enabled. The Unlock
    ''' button also stays enabled unless DisableUnlockButton is called as well.
    ''' </summary>
    Public Sub DisableGrpUnlockProgram()
        'Disables the Unlock code enter from the user
        'Used when the quote is expired
        Me.lblUnlockCode.Enabled = False
        Me.txtUnlockCode.Enabled = False
        Me.txtUnlockCode.BorderStyle = BorderStyle.None
    End Sub
    ''' <summary>
    ''' The code box can still be typed into, but no unlock event can be raised.
    ''' </summary>
    Public Sub DisableUnlockButton()
        'The button may be disabled if the client is invalid?
        Me.btnUnlock.Enabled = False
    End Sub
    Private txtResetBackColor As Drawing.Color

End Class
