Public Class AddResourceForm

    ''' <summary>
    ''' Owning resource manager form. Its MainForm supplies the database and subscription objects
    ''' for every read and write here, so it must be set before the form loads or any button is
    ''' used.
    ''' </summary>
    Private _resourceManager As ResourceManagerForm
    ''' <summary>
    ''' Record being edited. An empty uniqueId means a new resource. It must be assigned before the
    ''' form loads, because Load reads it to choose the mode.
    ''' </summary>
    Private _resFileInfo As ResourceManagerForm.ResourceFileInfo

    ''' <summary>
    ''' Accepts Object but stores the value into a ResourceManagerForm field, so it is converted on
    ''' assignment, and a value of another type fails here rather than later.
    ''' </summary>
    Public WriteOnly Property ResourceManager() As Object
        Set(ByVal value As Object)
            _resourceManager = value
        End Set
    End Property

    Public WriteOnly Property ResFileInfo() As ResourceManagerForm.ResourceFileInfo
        Set(ByVal value As ResourceManagerForm.ResourceFileInfo)
            _resFileInfo = value
        End Set
    End Property

    ''' <summary>
    ''' The mode is decided once here from uniqueId and is kept in the save button's caption, which
    ''' saveButton_Click reads to choose between UPDATE and INSERT.
    ''' </summary>
    Private Sub AddResourceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If (Not String.IsNullOrEmpty(_resFileInfo.uniqueId)) Then

            Me.Text = "Edit Resource"
            Me.saveButton.Text = "Save"

            Call PopulateTextBoxes()

        Else

            Me.Text = "Add Resource"
            Me.saveButton.Text = "Add"

            ' Folder is preselected so Browse works at once for a new resource. In edit mode
            ' neither radio button is checked until the user picks one.
            RadioButton1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored title, relative path and description for _resFileInfo.uniqueId into the
    ''' fields. When no row is found, the fields stay blank.
    ''' </summary>
    Private Sub PopulateTextBoxes()

        Try
            ' Single quotes are doubled so the id stays inside the SQL string literal. The same
            ' escaping is applied to the text values written by saveButton_Click.
            Dim sql As String = "SELECT * FROM ResourceFiles WHERE UniqueID = '" & _resFileInfo.uniqueId.Replace("'", "''") & "'"
            Dim resultTable As DataTable
            resultTable = _resourceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sql)

            If (resultTable.Rows.Count > 0) Then

                ' Title and description may be NULL in the table and are skipped then, while the
                ' path is read without that check.
                If (Not IsDBNull(resultTable.Rows(0)("ResTitle"))) Then _
                    Me.TextBox1.Text = CType(resultTable.Rows(0)("ResTitle"), String)

                Me.TextBox2.Text = CType(resultTable.Rows(0)("ResFilePath"), String)

                If (Not IsDBNull(resultTable.Rows(0)("Description"))) Then _
                    Me.RichTextBox1.Text = resultTable.Rows(0)("Description").ToString()

            Else

                Exit Sub

            End If
        Catch ex As Exception
            ' A failed query or conversion is only reported. The form stays open with whatever
            ' fields were already filled.
            MessageBox.Show(ex.Message, "Error in PopulateTextBoxes", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the title and path, then updates or inserts according to the caption set in Load.
    ''' TextBox2 is read-only, so the path saved is the relative path written by browseButton_Click
    ''' or loaded from the database.
    ''' </summary>
    Private Sub saveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveButton.Click

        If String.IsNullOrEmpty(Me.TextBox1.Text.Trim()) Then
            MessageBox.Show("Please type in Resource Title.", _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            TextBox1.Focus()
            Exit Sub
        End If

        ' TextBox2 cannot be typed into, so an empty value means no browse has succeeded yet.
        If String.IsNullOrEmpty(Me.TextBox2.Text.Trim()) Then
            MessageBox.Show("Please select resource file.", _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim mySQL As String
        Dim uniqueID As String


        Dim resTitle As String = TextBox1.Text.Trim()
        Dim resFilePath As String = TextBox2.Text.Trim()
        Dim description As String = RichTextBox1.Text.Trim()

        ' The caption is compared case-insensitively. A caption that is neither "Save" nor "Add"
        ' matches no branch, and the dialog still closes with OK without writing anything.
        If (String.Compare(Me.saveButton.Text, "Save", True) = 0) Then

            mySQL = "UPDATE ResourceFiles SET ResTitle = '" & _
                    resTitle.Replace("'", "''") & _
                    "', ResFilePath = '" & resFilePath.Replace("'", "''") & _
                    "', Description = '" & description.Replace("'", "''") & _
                    "' WHERE UniqueID = '" & _resFileInfo.uniqueId.Replace("'", "''") & "'"
            _resourceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(mySQL)

        ElseIf (String.Compare(Me.saveButton.Text, "Add", True) = 0) Then

            ' Keys are generated again until Subscription.UniqueIDExists reports the key unused,
            ' so the inserted UniqueID does not collide with an existing one.
            Do
                uniqueID = GetUniqueKey()
            Loop Until (Subscription.UniqueIDExists(uniqueID) = False)

            mySQL = "INSERT INTO ResourceFiles (ResFilePath, UniqueID, Description, ResTitle) VALUES ('" & _
                    resFilePath.Replace("'", "''") & "', '" & _
                    uniqueID & "', '" & _
                    description.Replace("'", "''") & "', '" & _
                    resTitle.Replace("'", "''") & "')"
            _resourceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(mySQL)

            ' New resources are also registered in the subscription data with the type "Resource".
            ' Edits skip this step because the id does not change.
            _resourceManager.MainForm.SubsDbFileInst.RegisterModuleToSubsInfo(uniqueID, "Resource")

        End If

        'To reload resource information shown in ResourceRecord grid.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder or file under Application.StartupPath and turns it into a path
    ''' relative to that folder. The path is rejected if it collides with any registered
    ''' ResFilePath; otherwise it is placed in TextBox2.
    ''' </summary>
    Private Sub browseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browseButton.Click

        Try
            ' This check can be reached in edit mode, where Load leaves both radio buttons
            ' unchecked.
            If ((Not RadioButton1.Checked) And (Not RadioButton2.Checked)) Then
                MessageBox.Show("Please choose resource type in radio buttons.", _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf (RadioButton1.Checked) Then
                'This is for selecting Folder
                FolderBrowserDialog1.SelectedPath = Application.StartupPath
                If (FolderBrowserDialog1.ShowDialog() = DialogResult.OK) Then
                    Dim path As String = FolderBrowserDialog1.SelectedPath
                    Dim mySQL As String
                    Dim resourceTable As DataTable
                    Dim currentRow As DataRow
                    Dim existingFilePath As String
                    Dim OK As Boolean
                    Dim errMsg As String

                    ' The path counts only when it is the startup path or lies below it. The
                    ' install folder itself is then refused, because a resource
                    ' must lie below it.
                    If (String.Compare(path, Application.StartupPath, True) = 0 OrElse path.StartsWith(Application.StartupPath & System.IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)) Then
                        If (String.Compare(path, Application.StartupPath, True) = 0) Then
                            MessageBox.Show("Invalid Resource Folder!", _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Else
                            ' Strips the startup path plus its separator. With StartupPath
                            ' "C:\App" (6 characters) and "C:\App\Docs\Intro", Substring(7) gives
                            ' "Docs\Intro", the form stored in ResFilePath.
                            path = path.Substring(Application.StartupPath.Length + 1).Replace("/", "\")

                            mySQL = "SELECT * FROM ResourceFiles"
                            resourceTable = _resourceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(mySQL)

                            errMsg = String.Empty
                            ' Each registered path is checked in turn, and the first conflict
                            ' stops the scan. OK starts False on each call, and only a conflict
                            ' sets it True.
                            For i As Integer = 0 To (resourceTable.Rows.Count - 1)
                                currentRow = resourceTable.Rows(i)

                                ' The exact match is tested before the two containment tests,
                                ' since an identical path would also satisfy both of them and get
                                ' the wrong message.
                                existingFilePath = currentRow("ResFilePath").ToString()
                                'If path and existing file path match, exit.
                                If (String.Compare(path, existingFilePath, True) = 0) Then
                                    errMsg = "This folder is already added." & vbCrLf & "Please try again."
                                    OK = True
                                    Exit For
                                End If

                                ' Containment is a test on leading folder names. A new "Docs\Intro"
                                ' begins with a registered "Docs", so it is refused as a sub folder.
                                If (path.StartsWith(existingFilePath & "\", StringComparison.OrdinalIgnoreCase)) Then
                                    errMsg = "This folder is already a sub folder of one of the added folders." & vbCrLf & "Please try again."
                                    OK = True
                                    Exit For
                                End If

                                ' This is the reverse test. A registered "Docs\Intro\a.pdf"
                                ' begins with a new "Docs", so the new folder would enclose an
                                ' existing entry.
                                If (existingFilePath.StartsWith(path & "\", StringComparison.OrdinalIgnoreCase)) Then
                                    errMsg = "There exists a sub folder or file under this folder." & vbCrLf & _
                                             "If you would like to add this folder please remove all the sub folders and files under this folder and try again."
                                    OK = True
                                    Exit For
                                End If
                            Next

                            ' A conflict shows its message and leaves TextBox2 as it was. Only a
                            ' path that clears every registered row is placed there.
                            If (OK = True) Then
                                MessageBox.Show(errMsg, _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Else
                                TextBox2.Text = path
                            End If
                        End If
                    Else
                        MessageBox.Show("Invalid Resource Folder!", _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If

            Else  'This is for selecting File
                ' File selection follows the folder branch but needs only the match and
                ' enclosing-folder tests.
                OpenFileDialog1.Title = "Select Resource File"
                OpenFileDialog1.Filter = "All Files (*.*)|*.*"
                OpenFileDialog1.FilterIndex = 1
                OpenFileDialog1.FileName = ""
                ' The dialog opens in the install folder, and picked files outside it are refused
                ' below.
                OpenFileDialog1.InitialDirectory = Application.StartupPath
                If (OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    Dim filePath As String = OpenFileDialog1.FileName

                    Dim mySQL As String
                    Dim resourceTable As DataTable
                    Dim currentRow As DataRow
                    Dim existingFilePath As String
                    Dim OK As Boolean
                    Dim errMsg As String

                    If (String.Compare(filePath, Application.StartupPath, True) = 0 OrElse filePath.StartsWith(Application.StartupPath & System.IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)) Then
                        If (String.Compare(filePath, Application.StartupPath, True) = 0) Then
                            MessageBox.Show("Invalid Resource File!", _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Else
                            ' Uses the same relative conversion as folders. For example,
                            ' "C:\App\Docs\a.pdf" becomes "Docs\a.pdf".
                            filePath = filePath.Substring(Application.StartupPath.Length + 1).Replace("/", "\")

                            mySQL = "SELECT * FROM ResourceFiles"
                            resourceTable = _resourceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(mySQL)

                            errMsg = String.Empty
                            For i As Integer = 0 To (resourceTable.Rows.Count - 1)
                                currentRow = resourceTable.Rows(i)

                                existingFilePath = currentRow("ResFilePath").ToString()
                                'If path and existing file path match, exit.
                                If (String.Compare(filePath, existingFilePath, True) = 0) Then
                                    errMsg = "This file is already added." & vbCrLf & "Please try again."
                                    OK = True
                                    Exit For
                                End If

                                ' A registered folder "Docs" is a leading folder of "Docs\a.pdf", so a
                                ' file inside an already registered folder is refused.
                                If (filePath.StartsWith(existingFilePath & "\", StringComparison.OrdinalIgnoreCase)) Then
                                    errMsg = "There already exists a folder under which this file exists." & vbCrLf & "Please try again."
                                    OK = True
                                    Exit For
                                End If
                            Next

                            If (OK = True) Then
                                MessageBox.Show(errMsg, _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Else
                                TextBox2.Text = filePath
                            End If
                        End If
                    Else
                        MessageBox.Show("Invalid Resource File!", _resourceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any error while browsing, including a database error, is reported here and leaves
            ' TextBox2 unchanged.
            MessageBox.Show(ex.Message, "Error in browseButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
