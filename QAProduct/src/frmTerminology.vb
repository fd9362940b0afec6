Imports System.Data.OleDb

''' <summary>
''' Edits the words the program uses for its terms, the Terminology table of the open plan (Term,
''' Singular), for example "Manual" for "Report". Only Singular can be changed. OK writes the rows
''' back and reloads TerminologyDtTable, from which the windows take their captions when they open.
''' </summary>
Public Class frmTerminology

    Private m_MainForm As frmMain
    Private m_Adapter As OleDbDataAdapter
    Private m_TermTable As DataTable

    Public WriteOnly Property MainForm() As frmMain
        Set(ByVal value As frmMain)
            m_MainForm = value
        End Set
    End Property

    Private Sub frmTerminology_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Adapter = New OleDbDataAdapter("SELECT * FROM Terminology", m_MainForm.IMDFileInst.DatabaseInst.Connection)
        m_TermTable = New DataTable
        m_Adapter.Fill(m_TermTable)
        TermDataGridView.DataSource = m_TermTable
        TermDataGridView.Columns("Term").ReadOnly = True
    End Sub

    ''' <summary>
    ''' The table has no key, so each changed row is updated by its original Term.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            TermDataGridView.EndEdit()
            Me.BindingContext(m_TermTable).EndCurrentEdit()
            For Each TermRow As DataRow In m_TermTable.Rows
                If String.IsNullOrEmpty(Trim(TermRow("Singular").ToString)) Then
                    MessageBox.Show("Please type a word for " & TermRow("Term").ToString & ".", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            Next
            Dim UpdateCmd As New OleDbCommand("UPDATE Terminology SET Singular = @Singular WHERE Term = @Term", m_Adapter.SelectCommand.Connection)
            UpdateCmd.Parameters.Add("@Singular", OleDbType.Char).SourceColumn = "Singular"
            With UpdateCmd.Parameters.Add("@Term", OleDbType.Char)
                .SourceColumn = "Term"
                .SourceVersion = DataRowVersion.Original
            End With
            m_Adapter.UpdateCommand = UpdateCmd
            m_Adapter.Update(m_TermTable)
            TerminologyDtTable = m_MainForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Terminology")
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
