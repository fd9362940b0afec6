Option Explicit On

Imports System.IO

''' <summary>
''' Each grid method decrypts the settings file to a copy with a fresh GUID name in
''' Decrypted_FileDir. It reads or writes that copy through INIAcc, encrypts it back over the
''' original and deletes it in Finally, so the two methods never share a temporary file.
''' </summary>
Public Class frmCustModules

    ''' <summary>
    ''' The grid is filled before the dialog is first shown, so the checkboxes reflect the saved
    ''' file each time the form opens.
    ''' </summary>
    Private Sub frmCustModules_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Customise Modules"
        PopulateDataGridViewWithModules()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' DialogResult is set to OK before saving. UpdateSettingsINI catches its own errors, shows a
    ''' message and sets DialogResult to Cancel, so the caller gets Cancel if the save failed.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        UpdateSettingsINI()
        Me.Close()
    End Sub

    Private Sub PopulateDataGridViewWithModules()
        Dim Decrypted_File As String = String.Empty
        Try
            If File.Exists(Application.StartupPath & "\" & SettingsINIFileName) Then
                'GET A UNIQUE FILENAME FOR THE DECRYPTED FILE
                Decrypted_File = Guid.NewGuid.ToString
                ' A False result from DecryptFile becomes an exception, so the Catch reports it
                ' and the Finally still removes any copy left behind.
                If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, Decrypted_FileDir & "\" & Decrypted_File & ".ini") Then
                    Throw New Exception("File Decryption failed!")
                End If
            End If

            'FIRST CLEAR GRID

            Me.DataGridView1.Rows.Clear()
            'READ ENTRIES FROM INI FILE AND ADD TO GRID
            Dim DefaultConfigurationFromINIFile As String
            Dim VisibleState As String
            Dim RowIdx As Integer
            Dim iCount As Integer
            ' Sections are read in order as "Module 1", "Module 2" and so on until one has an
            ' empty Name, so numbering must be contiguous. With sections 1, 2 and 4, only the
            ' first two are listed.
            Do
                iCount += 1
                DefaultConfigurationFromINIFile = INIAcc.INIRead(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & iCount.ToString, "Name", "")
                VisibleState = INIAcc.INIRead(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & iCount.ToString, "Show", "")

                If Not String.IsNullOrEmpty(DefaultConfigurationFromINIFile) Then
                    RowIdx = Me.DataGridView1.Rows.Add()
                    Me.DataGridView1.Rows(RowIdx).Cells(0).Value = DefaultConfigurationFromINIFile
                    ' Show is matched case-insensitively against "YES". Any other value leaves the
                    ' checkbox cell unset, which displays as unchecked.
                    If Not String.IsNullOrEmpty(VisibleState) Then
                        If VisibleState.ToUpper = "YES" Then
                            Me.DataGridView1.Rows(RowIdx).Cells(1).Value = True
                        End If
                    End If
                End If
            Loop Until (String.IsNullOrEmpty(DefaultConfigurationFromINIFile))

            'THEN COPY BACK INTO encrypted file
            If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & Decrypted_File & ".ini", Application.StartupPath & "\" & SettingsINIFileName) Then
                ' The copy is re-encrypted over the settings file even though loading only reads
                ' it.
                Throw New Exception("File Encryption failed!")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDataGridViewWithModules", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' This runs whether decryption, reading or encryption failed, so no decrypted copy
            ' stays on disk after the method returns.
            If File.Exists(Decrypted_FileDir & "\" & Decrypted_File & ".ini") Then Kill(Decrypted_FileDir & "\" & Decrypted_File & ".ini")
        End Try
    End Sub

    Private Sub UpdateSettingsINI()
        Dim Row As DataGridViewRow
        Dim Decrypted_File As String = String.Empty
        Try
            If File.Exists(Application.StartupPath & "\" & SettingsINIFileName) Then
                'GET A UNIQUE FILENAME FOR THE DECRYPTED FILE
                Decrypted_File = Guid.NewGuid.ToString
                If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, Decrypted_FileDir & "\" & Decrypted_File & ".ini") Then
                    Throw New Exception("File Decryption failed!")
                End If
            End If

            'READ ENTRIES FROM GRID AND UPDATE THE iNI FILE

            Dim RowIdx As Integer
            Dim ModuleName As String
            ' Grid order becomes section order. RowIdx + 1 is used because sections start at 1, so
            ' three rows write Module 1 to Module 3.
            For RowIdx = 0 To (Me.DataGridView1.Rows.Count - 1)
                Row = Me.DataGridView1.Rows(RowIdx)
                INIAcc.INIWrite(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & (RowIdx + 1).ToString, "Name", Row.Cells(0).Value.ToString)
                ' An unset checkbox cell holds Nothing, which CBool turns into False. That row is
                ' saved with an empty Show.
                If CBool(Row.Cells(1).Value) = True Then
                    INIAcc.INIWrite(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & (RowIdx + 1).ToString, "Show", "Yes")
                Else
                    INIAcc.INIWrite(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & (RowIdx + 1).ToString, "Show", "")
                End If
            Next

            'DO SOME TIDYING UP
            Do
                ' After the For loop, RowIdx equals Rows.Count, so this checks the first section
                ' past the written rows; with three rows that is Module 4. Blanking its Name makes
                ' the load loop stop there.
                ModuleName = INIAcc.INIRead(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & (RowIdx + 1).ToString, "Name", "")
                If Not String.IsNullOrEmpty(ModuleName) Then
                    INIAcc.INIWrite(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & (RowIdx + 1).ToString, "Name", "")
                    INIAcc.INIWrite(Decrypted_FileDir & "\" & Decrypted_File & ".ini", "Module " & (RowIdx + 1).ToString, "Show", "Yes")
                End If
            Loop Until (String.IsNullOrEmpty(ModuleName))

            'THEN COPY BACK INTO encrypted file
            If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & Decrypted_File & ".ini", Application.StartupPath & "\" & SettingsINIFileName) Then
                Throw New Exception("File Encryption failed!")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateSettingsINI", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Finally
            ' Deleting the copy in Finally keeps the decrypted settings off disk even when writing
            ' or encryption threw.
            If File.Exists(Decrypted_FileDir & "\" & Decrypted_File & ".ini") Then Kill(Decrypted_FileDir & "\" & Decrypted_File & ".ini")
        End Try
    End Sub
End Class
