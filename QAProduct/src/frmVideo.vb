''' <summary>
''' The small player window that frmModule places in the bottom-right corner of the screen for a
''' training video. There is no video renderer in the program: StartPlay hands the file to the
''' player the system associates with it and shows which file is playing; StopPlay ends that player
''' and hides the window. Closing the window only hides it, so MDIParent1.VideoForm stays usable.
''' </summary>
Public Class frmVideo

    Private m_PlayerProcess As Process

    Public Sub StartPlay(ByVal VideoFilePath As String)
        StopPlay()
        VideoLabel.Text = System.IO.Path.GetFileNameWithoutExtension(VideoFilePath)
        Me.Show()
        m_PlayerProcess = OpenDocument(VideoFilePath)
    End Sub

    Public Sub StopPlay()
        If m_PlayerProcess IsNot Nothing Then
            If Not m_PlayerProcess.HasExited Then m_PlayerProcess.Kill()
            m_PlayerProcess = Nothing
        End If
        Me.Hide()
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        StopPlay()
    End Sub

    Private Sub frmVideo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            StopPlay()
        End If
    End Sub

End Class
