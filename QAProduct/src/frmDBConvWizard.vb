''' <summary>
''' Converts a plan saved by a version before 10.1. The caller sets DBConvInst, shows the wizard
''' modally and reads ConvSuccess afterwards. Once shown, the wizard hands itself to the conversion
''' object, which fills the list and drives the progress controls; Start runs the conversion.
''' </summary>
Public Class frmDBConvWizard

    Private m_DBConvInst As clsDBConversion
    Private m_ConvSuccess As Boolean

    Public WriteOnly Property DBConvInst() As clsDBConversion
        Set(ByVal value As clsDBConversion)
            m_DBConvInst = value
        End Set
    End Property

    ''' <summary>
    ''' False until ConvertDB has run through; the caller opens the plan only when it is True.
    ''' </summary>
    Public Property ConvSuccess() As Boolean
        Get
            Return m_ConvSuccess
        End Get
        Set(ByVal value As Boolean)
            m_ConvSuccess = value
        End Set
    End Property

    Private Sub frmDBConvWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_DBConvInst.DBConvWizardForm = Me
        TabControl1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The list is filled after the wizard is on screen, so its progress bar can be seen moving.
    ''' </summary>
    Private Sub frmDBConvWizard_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
        m_DBConvInst.PopulateDBConvListView()
    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        Dim FailedCount As Integer = 0

        m_DBConvInst.ConvertDB()
        For Each LVI As ListViewItem In DBConvListView.Items
            If LVI.SubItems(1).Text = "Failed" Then FailedCount += 1
        Next
        If FailedCount = 0 Then
            ResultLabel.Text = "The plan has been converted." & vbNewLine & vbNewLine & "Click Close to open it."
        Else
            ResultLabel.Text = "The plan has been converted, but " & FailedCount & " item(s) failed." & vbNewLine & vbNewLine & "Click Close to open it."
        End If
        ProgressLabel.Text = "Completed"
        TabControl1.SelectedIndex = 2
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

End Class
