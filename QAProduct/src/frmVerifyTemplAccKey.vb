#Region "Imports statements"
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Forms
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic

#End Region

''' <summary>
''' Verification runs in steps: VerifyButton_Click checks the input and starts Timer1, Timer1_Tick
''' calls VerifyTAKey on the clsOnlineTemplate instance, and its TAKeyVerificationFinished event
''' updates the dialog. That handler reads values set from outside through the write-only
''' properties, so they must be assigned before the event is raised.
''' </summary>
Public Class frmVerifyTemplAccKey
    Inherits DotNetMagicForm

#Region "Class Data"

    ''' <summary>
    ''' Chooses the failure message when verification does not succeed. An unset field holds 0,
    ''' which matches no Case, so the label keeps its earlier text.
    ''' </summary>
    Public Enum FailType
        Connection = 1
        Others = 2
    End Enum

    Private m_DnTemplFailType As FailType

    Private WithEvents m_OnlineTemplateInst As clsOnlineTemplate
    ''' <summary>
    ''' Only a value whose upper-cased form is "VALID" counts as a valid key, so "valid" and "Valid"
    ''' pass too.
    ''' </summary>
    Private m_ResultVerification As String
    ''' <summary>
    ''' Stays Nothing until a check reports a valid key, then holds the trimmed text that was
    ''' checked.
    ''' </summary>
    Private m_TAKey As String

    Private m_MDIParent1Form As MDIParent1

#End Region

#Region "Properties"

    ''' <summary>
    ''' Its ProdTitle is the caption of the empty-key message, so it must be set before the user can
    ''' click Verify.
    ''' </summary>
    Public WriteOnly Property MDIParent1Form() As Object
        Set(ByVal value As Object)
            m_MDIParent1Form = value
        End Set
    End Property

    Public ReadOnly Property TAKey() As String
        Get
            Return m_TAKey
        End Get
    End Property

    Public WriteOnly Property ResultVerification() As String
        Set(ByVal value As String)
            m_ResultVerification = value
        End Set
    End Property

    Public WriteOnly Property DnTemplFailType() As FailType
        Set(ByVal value As FailType)
            m_DnTemplFailType = value
        End Set
    End Property

#End Region

#Region "Methods "

    Private Sub frmVerifyTemplAccKey_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        KeyTextBox.Focus()
    End Sub

    Private Sub frmVerifyTemplAccKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Verify Template Access Key"
    End Sub

    Public Sub New()
        InitializeComponent()

        Me.GoButton.BackColor = System.Drawing.Color.FromArgb(191, 219, 255)
        Me.GoButton.Enabled = False

        Me.ProgressBar1.Visible = False
        Me.VResultLabel.Visible = False

        m_OnlineTemplateInst = New clsOnlineTemplate
        ' Hands the instance a reference to this form.
        m_OnlineTemplateInst.VerifyTemplAccKeyForm = Me

    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub VerifyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerifyButton.Click

        ' Whitespace-only input such as "   " trims to "" and is rejected, and the box is cleared.
        If String.IsNullOrEmpty(VB.Trim$(Me.KeyTextBox.Text)) Then
            Me.KeyTextBox.Text = String.Empty
            MessageBox.Show("Pleaes, type Template Access Key.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return
        End If

        ' Locking the inputs keeps a second check from starting while one is pending.
        Me.VerifyButton.Enabled = False
        Me.KeyTextBox.Enabled = False
        Me.GoButton.Enabled = False

        Me.ProgressBar1.Visible = True
        Me.VResultLabel.Visible = False

        Me.ProgressBar1.Value = 0
        ' With the 1000 ms interval, the server call starts about a second later, after the
        ' progress bar has been shown.
        Me.Timer1.Enabled = True

    End Sub

    Private Sub m_OnlineTemplateInst_TAKeyVerificationFinished(ByVal Success As Boolean) Handles m_OnlineTemplateInst.TAKeyVerificationFinished

        If Success = True Then
            ' X 171 sits beside the progress bar; the failure branch hides the bar and moves the
            ' label to x 9.
            VResultLabel.Location = New Point(171, VResultLabel.Location.Y)
            VResultLabel.Visible = True

            If m_ResultVerification.ToUpper = "VALID" Then
                VResultLabel.Text = "Your key is VALID."
                GoButton.Enabled = True
                ' Verify and the key box stay disabled after a valid result, so TAKey keeps
                ' matching the key that was checked.
                m_TAKey = Trim(KeyTextBox.Text)
            Else
                Me.VerifyButton.Enabled = True
                Me.KeyTextBox.Enabled = True
                VResultLabel.Text = "Your key is Invalid."
            End If
        Else

            Me.VerifyButton.Enabled = True
            Me.KeyTextBox.Enabled = True

            Me.ProgressBar1.Visible = False

            VResultLabel.Location = New Point(9, VResultLabel.Location.Y)
            VResultLabel.Visible = True

            Select Case m_DnTemplFailType
                Case FailType.Connection
                    VResultLabel.Text = "Failed to connect to the server."

                Case FailType.Others
                    VResultLabel.Text = "Failed to verify the key."


            End Select
        End If

    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping the timer first makes one click start exactly one VerifyTAKey call, even if
        ' that call runs past the interval.
        Timer1.Enabled = False
        m_OnlineTemplateInst.VerifyTAKey(Trim(KeyTextBox.Text))
    End Sub


    Private Sub GoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoButton.Click
        ' Go is enabled only after a valid result, so an OK result means TAKey has been filled.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
