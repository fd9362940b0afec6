Imports BRADANOR_Product_Activation

Partial Public Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    Private Sub Timer5_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        Try
            ' Disabled first so each tick runs once; every exit, including errors and unmatched
            ' statuses, leaves Timer5 off.
            Timer5.Enabled = False
            ' Any status other than the two cases below falls through with no action.
            Select Case m_ActivationInst.CheckActivationStatus(True)

                Case clsActivation.ActivationResultStatus.ActivationSuccess
                    MessageBox.Show("The product has already been activated.", _
                                    m_ActivationInst.MyProdInfo.ProductTitle, MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return

                Case clsActivation.ActivationResultStatus.NeedsActivation
                    ' Calls the update menu handler directly, passing Nothing for sender and e.
                    CheckForUpdatesToolStripMenuItem_Click(Nothing, Nothing) 'added this line on 7/23/2011
                    ' Timer4 starts only after the update check returns without throwing.
                    Timer4.Enabled = True

            End Select
        Catch ex As Exception
            ' Exceptions from the status check or the update handler end up here.
            MessageBox.Show(ex.Message, "Error in ProductActivationToolStripMenuItem_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
