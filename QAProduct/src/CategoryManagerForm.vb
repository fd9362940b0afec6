Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Forms

''' <summary>
''' Lets staff edit categories while a Category helper and a clsProfile helper do the storage and
''' fill the two trees. Load creates both helpers, gives each a reference to this form, and builds
''' the trees, so it must run before any handler touches _category or _profile. Each edit handler
''' follows the same steps. It reads the category id from TreeControl1.SelectedNode.Tag, passes the
''' change to a Category method, refreshes the category tree, then calls SelectCategory with the
''' same id so the edited category stays selected. MainForm must be set before any message box
''' appears, because those boxes take their caption from _mdiParent1Form.ProdTitle.
''' </summary>
Public Class CategoryManagerForm

    Dim _mainForm As frmMain
    Dim _mdiParent1Form As MDIParent1
    Dim _category As Category
    Dim _profile As clsProfile
    ''' <summary>
    ''' Any non-Enter key in TextBox1 sets this, and UpdateCategoryName clears it, so losing focus
    ''' saves the name only after typing.
    ''' </summary>
    Dim _categoryNameChanged As Boolean

    ''' <summary>
    ''' The setter casts the main form's ParentForm to MDIParent1, so the main form must sit inside
    ''' an MDIParent1 or the cast throws.
    ''' </summary>
    Public Property MainForm() As frmMain
        Get
            Return Me._mainForm
        End Get
        Set(ByVal Value As frmMain)
            Me._mainForm = Value
            Me._mdiParent1Form = CType(Me._mainForm.ParentForm, MDIParent1)
        End Set
    End Property

    ''' <summary>
    ''' Errors here are shown in a message box instead of propagating, so the form stays open with
    ''' whatever was set up before the failure.
    ''' </summary>
    Private Sub CategoryManagerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Text = "Category Manager"
            Me.TextBox1.HideSelection = False
            ' Name editing and both Browse buttons stay off until AfterSelect sees a real category
            ' id.
            Me.TextBox1.Enabled = False
            Me.browse1Button.Enabled = False
            Me.browse2Button.Enabled = False

            Me._category = New Category
            Me._category.CatMngForm = Me
            Me._category.InitCategoryTreeControl()

            Me._profile = New clsProfile
            Me._profile.CatMngForm = Me
            Me._profile.InitProfileTreeControlInCategory()

            ' The category tree is filled only after both helpers exist.
            Me._category.RefreshCategoryTreeControl()

            ' TextBox4 shows the stored resource root path, which browse3Button_Click replaces.
            Me.TextBox4.Text = Me._category.GetResourceRootDirPath()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CategoryManagerForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Ids above zero enable editing and fill the three fields from storage, for example Tag 5
    ''' loads category 5's name, image file name and resource sub path. Ids of zero or below clear
    ''' and disable the fields. The profile tree is refreshed for either case. A Tag that can't
    ''' convert to Integer throws, and the Catch reports it.
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect

        Try
            If Me.TreeControl1.SelectedNode IsNot Nothing Then
                Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)
                If categoryId > 0 Then
                    Me.deleteButton.Enabled = True
                    Me.upButton.Enabled = True
                    Me.downButton.Enabled = True
                    Me.TextBox1.Enabled = True
                    Me.browse1Button.Enabled = True
                    Me.browse2Button.Enabled = True
                    Me.TextBox1.Text = Me.TreeControl1.SelectedNode.Text
                    Me.TextBox2.Text = Me._category.GetImageFileName(categoryId)
                    Me.TextBox3.Text = Me._category.GetResourceSubPath(categoryId)
                Else
                    Me.deleteButton.Enabled = False
                    Me.upButton.Enabled = False
                    Me.downButton.Enabled = False
                    Me.TextBox1.Text = String.Empty
                    Me.TextBox2.Text = String.Empty
                    Me.TextBox3.Text = String.Empty
                    Me.TextBox1.Enabled = False
                    Me.browse1Button.Enabled = False
                    Me.browse2Button.Enabled = False
                End If

                Me._profile.RefreshProfileTreeControlInCategory(categoryId)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TreeControl1_AfterSelect", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub addCategoryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addCategoryButton.Click

        ' AddCategory returns the new id, which is selected after the refresh so AfterSelect loads
        ' it into the fields.
        Dim newCategoryId As Integer = Me._category.AddCategory()
        ' add new node to category tree control
        Me._category.RefreshCategoryTreeControl()
        ' select the new category node in the category tree control
        Me._category.SelectCategory(newCategoryId)
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Enter commits straight away. Every other key, including arrow keys, marks the name as
        ' changed.
        If e.KeyCode = Keys.Enter Then
            Me.UpdateCategoryName()
        Else
            Me._categoryNameChanged = True
        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus

        Me.UpdateCategoryName()
    End Sub

    ''' <summary>
    ''' Enter and LostFocus can both reach this method, so the flag is cleared first and the second
    ''' call does nothing.
    ''' </summary>
    Private Sub UpdateCategoryName()

        If Me._categoryNameChanged And Me.TreeControl1.SelectedNode IsNot Nothing Then
            Me._categoryNameChanged = False
            Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)

            ' A blank or all-space name is refused. Clearing and reselecting the category makes
            ' AfterSelect put the stored name back into TextBox1.
            If String.IsNullOrEmpty(Me.TextBox1.Text.Trim()) Then
                MessageBox.Show("Please, type in category name.", Me._mdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Me.TreeControl1.ClearSelection()
                Me._category.SelectCategory(categoryId)
                Exit Sub
            End If
            ' The name is saved trimmed, so "  Books " is stored as "Books".
            Me._category.UpdateCategoryName(Me.TextBox1.Text.Trim(), categoryId)
            Me._category.RefreshCategoryTreeControl()
            Me._category.SelectCategory(categoryId)
        End If
    End Sub

    ''' <summary>
    ''' Each check or uncheck is written straight away for the category selected in TreeControl1,
    ''' passing the node's new Checked state.
    ''' </summary>
    Private Sub TreeControl2_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl2.AfterCheck

        tc.ClearSelection()

        If Me.TreeControl1.SelectedNode IsNot Nothing Then
            Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)
            Dim profileId As Integer = CType(e.Node.Tag, Integer)
            Me._category.UpdateProfileCategoryTable(categoryId, profileId, e.Node.Checked)
        End If
    End Sub

    Private Sub deleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles deleteButton.Click

        If Me.TreeControl1.SelectedNode IsNot Nothing Then
            Dim categoryName As String = Me.TreeControl1.SelectedNode.Text

            ' The default button is Yes. After a delete the tree is refreshed without selecting
            ' anything.
            Dim result As DialogResult = MessageBox.Show("Would you like to delete [" & categoryName & "] category?", Me._mdiParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            If result = System.Windows.Forms.DialogResult.Yes Then
                Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)
                Me._category.DeleteCategory(categoryId)
                Me._category.RefreshCategoryTreeControl()
            End If
        End If
    End Sub

    Private Sub upButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upButton.Click

        If Me.TreeControl1.SelectedNode IsNot Nothing Then
            Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)
            ' The category is reselected after the move so Up can be pressed again on the same
            ' item.
            Me._category.MoveUp(categoryId)
            Me._category.RefreshCategoryTreeControl()
            Me._category.SelectCategory(categoryId)
        End If
    End Sub

    Private Sub downButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles downButton.Click

        If Me.TreeControl1.SelectedNode IsNot Nothing Then
            Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)
            ' Like upButton_Click, the category is reselected so Down can be repeated.
            Me._category.MoveDown(categoryId)
            Me._category.RefreshCategoryTreeControl()
            Me._category.SelectCategory(categoryId)
        End If
    End Sub

    Private Sub browse1Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles browse1Button.Click

        If Me.TreeControl1.SelectedNode IsNot Nothing Then
            Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)
            Me.OpenFileDialog1.Title = "Select Image File"
            ' FilterIndex 1 selects the first pair, All Files.
            Me.OpenFileDialog1.Filter = "All Files (*.*)|*.*|Bitmap Files (*.BMP)|*.BMP|Windows Meta Files (*.WMF)|*.WMF|JPEG Files (*.JPG;*.JPEG)|*.JPG;*.JPEG|PNG Files (*.PNG)|*.PNG|GIF Files (*.GIF)|*.GIF|Enhanced Meta Files (*.EMF)|*.EMF|Windows Icon Files (*.ICO)|*.ICO|Tag Image Format Files (*.TIF)|*.TIF"
            Me.OpenFileDialog1.FilterIndex = 1
            ' The name is reset so the dialog doesn't open with the previous or designer-set file
            ' name.
            Me.OpenFileDialog1.FileName = ""

            If Me.OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Only the chosen path is passed on, and the Category method reads and stores the
                ' file.
                Me._category.UpdateImageFileBinaryInDatabase(categoryId, Me.OpenFileDialog1.FileName)
                Me._category.RefreshCategoryTreeControl()
                Me._category.SelectCategory(categoryId)
            End If
        End If
    End Sub

    Private Sub browse2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browse2Button.Click

        If Me.TreeControl1.SelectedNode IsNot Nothing Then
            Dim categoryId As Integer = CType(Me.TreeControl1.SelectedNode.Tag, Integer)

            ' Browsing starts at the application's startup folder, and the chosen folder is stored
            ' relative to it.
            Me.FolderBrowserDialog1.SelectedPath = Application.StartupPath

            If Me.FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim resourceDirPath As String = Me.FolderBrowserDialog1.SelectedPath

                ' must be inside our root directory
                If String.Compare(resourceDirPath, Application.StartupPath, True) = 0 OrElse resourceDirPath.StartsWith(Application.StartupPath & System.IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                    ' root directory itself cannot be a resource directory
                    If String.Compare(resourceDirPath, Application.StartupPath, True) = 0 Then
                        MessageBox.Show("Invalid Resource Directory!", Me._mdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    Else
                        ' With StartupPath "C:\App" (length 6) and selection "C:\App\Res\Maths",
                        ' Substring(7) skips the separator and stores "Res\Maths".
                        resourceDirPath = resourceDirPath.Substring(Application.StartupPath.Length + 1).Replace("/", "\")
                        Me._category.UpdateResourceSubPathInDatabase(categoryId, resourceDirPath)
                        Me._category.RefreshCategoryTreeControl()
                        Me._category.SelectCategory(categoryId)
                    End If
                Else
                    MessageBox.Show("Invalid Resource Directory!", Me._mdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same containment and not-equal-to-root rules as browse2Button_Click, but stores
    ''' the relative path as the global resource root.
    ''' </summary>
    Private Sub browse3Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles browse3Button.Click

        Me.FolderBrowserDialog1.SelectedPath = Application.StartupPath

        If Me.FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim resourceDirPath As String = Me.FolderBrowserDialog1.SelectedPath

            ' must be inside our root directory
            If String.Compare(resourceDirPath, Application.StartupPath, True) = 0 OrElse resourceDirPath.StartsWith(Application.StartupPath & System.IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                ' root directory itself cannot be a resource directory
                If String.Compare(resourceDirPath, Application.StartupPath, True) = 0 Then
                    MessageBox.Show("Invalid Resource Directory!", Me._mdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                Else
                    resourceDirPath = resourceDirPath.Substring(Application.StartupPath.Length + 1).Replace("/", "\")
                    Me._category.UpdateResourceRootDirPathInDatabase(resourceDirPath)
                    ' The text box is reloaded from storage, not from the local variable, so it
                    ' shows what was actually saved.
                    Me.TextBox4.Text = Me._category.GetResourceRootDirPath()
                End If
            Else
                MessageBox.Show("Invalid Resource Directory!", Me._mdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

End Class
