Imports System
Imports SpreadsheetGear
Imports SpreadsheetGear.Advanced.Cells

Public Class frmImportXLSToMDB

    ''' <summary>
    ''' Starts at zero and becomes DialogResult.OK only after the workbook has been stored, so
    ''' CloseButton_Click hands the caller OK only on a successful update.
    ''' </summary>
    Private DiagResultValue As Integer
    ''' <summary>
    ''' Read by the IMDFilePath setter, so it must be set before that property to take effect.
    ''' </summary>
    Private m_IsIMDTemplate As Boolean
    ''' <summary>
    ''' Must be set before any button is used, because the browse, update and export handlers all
    ''' read ProdTitle from it.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    Public WriteOnly Property MDIParent1Form As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    Public WriteOnly Property IsIMDTemplate As Boolean
        Set(ByVal value As Boolean)
            m_IsIMDTemplate = value
        End Set
    End Property

    Public WriteOnly Property IMDFilePath() As String
        Set(ByVal value As String)
            ' Template files get a labelled group caption and a tinted page. Other files show only
            ' the bare file name, as after browsing.
            If (m_IsIMDTemplate = True) Then
                GroupBox1.Text = "IMD Template: " & System.IO.Path.GetFileName(value)
                TabPage1.BackColor = Color.LightGoldenrodYellow
            Else
                GroupBox1.Text = System.IO.Path.GetFileName(value)
            End If
            IMDTextBox.Text = value
        End Set
    End Property

    Private Sub IMDBrwButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IMDBrwButton.Click
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog1.Filter = m_MDIParent1Form.ProdTitle & " File (*" & ProdFileExt & ")|*" & ProdFileExt & "|All Files (*.*)|*.*"
        ' Clears the placeholder name set at design time, so the dialog opens with an empty file
        ' box.
        OpenFileDialog1.FileName = ""

        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            GroupBox1.Text = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            IMDTextBox.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub XLSBrwButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XLSBrwButton.Click
        OpenFileDialog2.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog2.Filter = "Excel 97-2003 Workbook(*.xls)|*.xls|Excel Workbook(*.xlsx)|*.xlsx|All Files (*.*)|*.*"
        OpenFileDialog2.FileName = ""

        If (OpenFileDialog2.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            GroupBox2.Text = System.IO.Path.GetFileName(OpenFileDialog2.FileName)
            XLSTextBox.Text = OpenFileDialog2.FileName
        End If
    End Sub

    ''' <summary>
    ''' Making both boxes read-only means a path can only come from the Browse buttons or from
    ''' IMDFilePath.
    ''' </summary>
    Private Sub frmUpdateBLOB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Import/Export XLS file"
        UpdateButton.BackColor = Color.FromArgb(191, 219, 255)
        IMDTextBox.ReadOnly = True
        XLSTextBox.ReadOnly = True
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ' The result is set before closing, so ShowDialog returns it instead of the Cancel that
        ' CloseButton would give by default.
        Me.DialogResult = DiagResultValue
        Me.Close()
    End Sub

    ''' <summary>
    ''' Protects a temporary copy of the chosen workbook and stores that copy in the data file's
    ''' database. The copy is then deleted whatever happens, and the user's workbook is never
    ''' changed.
    ''' </summary>
    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        Dim objIMD As clsIMDFile
        Dim objWorksheet As clsWorkSheet
        Dim TmpGUID As String
        Dim TmpProtectedXLSFileName As String = String.Empty

        Try
            If (String.IsNullOrEmpty(IMDTextBox.Text)) Then
                MessageBox.Show("Please, choose IMD file first.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If (String.IsNullOrEmpty(XLSTextBox.Text)) Then
                MessageBox.Show("Please, choose xls file.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            objIMD = New clsIMDFile(IMDTextBox.Text)
            objWorksheet = New clsWorkSheet
            TmpGUID = System.Guid.NewGuid.ToString
            'Created protected xls file
            TmpProtectedXLSFileName = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, TmpGUID & System.IO.Path.GetExtension(XLSTextBox.Text))
            System.IO.File.Copy(XLSTextBox.Text, TmpProtectedXLSFileName)

            ' If protection reports False, nothing is stored, no message is shown and the dialog
            ' stays open.
            If objWorksheet.ProtectAllWorkSheets(TmpProtectedXLSFileName) Then
                ' The workbook is stored under the user's file name, not the temporary one, so
                ' export can offer that name again.
                If objIMD.DatabaseInst.WriteXLSToAccessAsBLOB(TmpProtectedXLSFileName, System.IO.Path.GetFileName(XLSTextBox.Text)) = False Then
                    MessageBox.Show("Failed to update database.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    DiagResultValue = Windows.Forms.DialogResult.OK
                    MessageBox.Show("Updated successfully!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' Closing through CloseButton_Click passes the OK result back to the caller.
                    CloseButton_Click(sender, e)
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The early Exit Sub branches also pass through Finally. The temp name is still empty
            ' there, so File.Exists is False and nothing is deleted.
            If (System.IO.File.Exists(TmpProtectedXLSFileName)) Then
                Kill(TmpProtectedXLSFileName)
            End If
        End Try

        objIMD = Nothing
        objWorksheet = Nothing
    End Sub

    ''' <summary>
    ''' Writes the workbook stored in the data file back to a path the user picks. The name it was
    ''' stored under is offered as the default.
    ''' </summary>
    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        Dim objIMD As clsIMDFile
        Dim TmpDBTable As DataTable
        Dim XLSFile As String
        Dim XLSFileName As String

        Try
            If (String.IsNullOrEmpty(IMDTextBox.Text)) Then
                MessageBox.Show("Please, choose IMD file first.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            objIMD = New clsIMDFile(IMDTextBox.Text)
            ' Only row ID 1 is read here, and only to get the stored file name for the save
            ' dialog.
            TmpDBTable = objIMD.DatabaseInst.ExecuteReader("SELECT * FROM SpreadSheet WHERE ID = 1")

            ' A data file with no such row is reported through the Catch block below, using the
            ' default exception message.
            If (TmpDBTable.Rows.Count = 0) Then
                'Invalid template file, force to show error WHERE ID = 1
                Throw New Exception
            End If

            SaveFileDialog1.FileName = TmpDBTable.Rows(0)("ExcelFileName")

            If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                ' The path chosen in the save dialog is the destination. A False return shows a
                ' generic error, while exceptions go to Catch.
                If (objIMD.DatabaseInst.ReadXLSFromAccessAsBLOB(XLSFileName, XLSFile, SaveFileDialog1.FileName) = True) Then
                    MessageBox.Show("Exported successfully!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("Error occurred!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExportButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        objIMD = Nothing
        TmpDBTable = Nothing
    End Sub
End Class
