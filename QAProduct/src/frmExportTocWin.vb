''' <summary>
''' Asks for the format of an export of the generated report. The caller sets pForm, shows the
''' dialog and, after OK, reads ExpFileType, an ExportFileSelection value.
''' </summary>
Public Class frmExportTocWin

    Private m_pForm As frmMain
    Private m_ExpFileType As Integer = ExportFileSelection.RTF

    Public WriteOnly Property pForm() As frmMain
        Set(ByVal value As frmMain)
            m_pForm = value
        End Set
    End Property

    Public ReadOnly Property ExpFileType() As Integer
        Get
            Return m_ExpFileType
        End Get
    End Property

    Private Sub frmExportTocWin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Export " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If RTFRadioButton.Checked Then
            m_ExpFileType = ExportFileSelection.RTF
        ElseIf HTMLRadioButton.Checked Then
            m_ExpFileType = ExportFileSelection.HTML
        Else
            m_ExpFileType = ExportFileSelection.PDF
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
