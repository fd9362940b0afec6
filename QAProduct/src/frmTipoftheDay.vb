Option Strict Off
Option Explicit On

Public Class frmTipoftheDay
    ''' <summary>
    ''' The parent is read once, when pMainForm is set, so a later change to the main form's
    ''' MdiParent is not seen here.
    ''' </summary>
    Private m_pMainForm As frmMain
    Private m_MDIParent1Form As MDIParent1
    ''' <summary>
    ''' Holds one entry per line of the tip file, blank lines included, indexed from 1.
    ''' </summary>
    Private m_TipCol As Collection

    Public Property pMainForm() As frmMain
        Get
            pMainForm = m_pMainForm
        End Get
        Set(ByVal Value As frmMain)
            m_pMainForm = Value
            ' Value must not be Nothing. With Option Strict Off the Form returned by MdiParent is
            ' converted to MDIParent1 at run time.
            m_MDIParent1Form = m_pMainForm.MdiParent
        End Set
    End Property

    Private Sub frmTipoftheDay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Text = "Tip of the Day"
            Label2.Text = String.Empty
            TabPage1.BackColor = System.Drawing.Color.FromArgb(191, 219, 255)

            ShowTipsCheckBox.Checked = GlobalINIInst.TipofTheDay

            ' A missing file makes LoadTips return False. The thrown exception has only the
            ' default message, and DisplayNextTip is skipped.
            If LoadTips(Application.StartupPath & "\" & "Tipofday.txt") = False Then
                Throw New Exception
            End If

            DisplayNextTip()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in frmTipoftheDay_Load", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Finally

        End Try

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False without touching m_TipCol when the file is absent. After a read error it shows
    ''' a message and returns the default False.
    ''' </summary>
    Public Function LoadTips(ByVal sFile As String) As Boolean

        Dim sRetVal As String

        Try
            If System.IO.File.Exists(sFile) = False Then
                LoadTips = False
                Exit Function
            End If

            m_TipCol = New Collection

            Using f As New System.IO.StreamReader(sFile)
                Do
                    sRetVal = f.ReadLine
                    ' ReadLine gives Nothing only at end of file, so an empty line is still added
                    ' as "".
                    If sRetVal Is Nothing = False Then
                        m_TipCol.Add(sRetVal)
                    End If
                Loop Until sRetVal Is Nothing

                f.Close()
            End Using

            LoadTips = True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in LoadTips", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Finally

        End Try

    End Function

    Private Sub DisplayNextTip()

        Try
            Randomize()

            ' Rnd is in [0,1), so the index is 1 to Count. With 5 tips and Rnd 0.99, Int(4.95)+1
            ' is 5. The same tip can come up twice in a row. An empty file makes Item(1) throw,
            ' which is caught below.
            Label2.Text = m_TipCol.Item(Int(((m_TipCol.Count - 1 + 1) * Rnd()) + 1)).ToString
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in DisplayNextTip", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Finally

        End Try

    End Sub

    Private Sub NextTipButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextTipButton.Click
        DisplayNextTip()
    End Sub

    Private Sub ShowTipsCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTipsCheckBox.Click
        ' Click is raised after the box toggles, so the new state is saved.
        GlobalINIInst.TipofTheDay = ShowTipsCheckBox.Checked
    End Sub



End Class
