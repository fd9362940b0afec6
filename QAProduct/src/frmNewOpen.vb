''' <summary>
''' Callers read the outcome from IMDFilePath, IMDTemplateFilePath and IsNew once ShowDialog returns
''' OK. MDIParent1Form must be assigned before the form is shown, because Load reads
''' IsFirstEntryEver and btnOK_Click reads ProdTitle from it without any null check.
''' </summary>
Public Class frmNewOpen

#Region "Member Variables"
    ''' <summary>
    ''' Full path of the chosen template. It is set only when a new plan is confirmed on the New
    ''' tab; the Recent tab never changes it.
    ''' </summary>
    Private m_IMDTemplateFilePath As String
    ''' <summary>
    ''' Works both ways. A value set by the caller picks the starting folder of both file dialogs,
    ''' and on OK it holds the file to open or to create.
    ''' </summary>
    Private m_IMDFilePath As String
    ''' <summary>
    ''' Set to True only by the New tab's confirm path. Opening a recent or browsed file leaves
    ''' whatever value it already had.
    ''' </summary>
    Private m_IsNew As Boolean
    ''' <summary>
    ''' Filled once in the constructor, so it shows the settings file as it was when the form was
    ''' created, not when it loads.
    ''' </summary>
    Private m_RecentFilesListBox As ListBox

    Private m_MDIParent1Form As MDIParent1
#End Region

#Region "Property Procedures"

    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal Value As MDIParent1)
            m_MDIParent1Form = Value
        End Set
    End Property

    Public Property IsNew() As Boolean
        Get
            IsNew = m_IsNew
        End Get
        Set(ByVal Value As Boolean)
            m_IsNew = Value
        End Set
    End Property

    Public ReadOnly Property IMDTemplateFilePath() As String
        Get
            IMDTemplateFilePath = m_IMDTemplateFilePath
        End Get
    End Property

    Public Property IMDFilePath() As String
        Get
            IMDFilePath = m_IMDFilePath
        End Get
        Set(ByVal Value As String)
            m_IMDFilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' The value indexes TabPages in designer order: 0 is New and 1 is Recent. An index out of
    ''' range throws. Load may still switch to index 0 on the first run.
    ''' </summary>
    Public WriteOnly Property InitTabPageIndex() As Integer
        Set(ByVal Value As Integer)
            TabControl1.TabPages.Item(Value).Selected = True
        End Set
    End Property

    ''' <summary>
    ''' Returns the field's ListBox instance itself, so callers see the same items the Recent tab
    ''' was built from.
    ''' </summary>
    Public ReadOnly Property RecentFilesListBox() As ListBox
        Get
            Return m_RecentFilesListBox
        End Get
    End Property

#End Region

#Region "Form Load"

    ''' <summary>
    ''' Both lists are filled before a tab is chosen. The click handler is then called directly, so
    ''' the tab shown first gets the same focus and first-row selection as a user click.
    ''' </summary>
    Private Sub frmNewOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TabControl1.PositionTop = True

        NewTabPage.Image = NewToolStripButton.Image
        RecentTabPage.Image = OpenToolStripButton.Image

        PopulateNewListView()
        PopulateRecentListView()

        If m_MDIParent1Form.IsFirstEntryEver Then
            TabControl1.TabPages.Item(0).Selected = True
        End If

        Call TabControl1_Click(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Lists each file in the "IMD Template" folder under the startup path whose extension matches
    ''' ProdFileExt, ignoring case. The description column comes from CFileInfo.FileComment, and Tag
    ''' keeps the full path that btnOK_Click later copies into m_IMDTemplateFilePath. If the folder
    ''' is missing or a file fails to load, the error is shown and the list keeps only the rows
    ''' added so far.
    ''' </summary>
    Private Sub PopulateNewListView()
        Dim objDirInfo As System.IO.DirectoryInfo
        Dim fiArrDir() As System.IO.FileInfo
        Dim objFileInfo As System.IO.FileInfo
        Dim tmpFileName As String
        Dim X As Integer
        Dim objListItem As ListViewItem
        Dim objCFileInfo As CFileInfo

        Try
            NewListView.View = View.Details
            NewListView.SmallImageList = ImageList1
            NewListView.MultiSelect = False
            NewListView.FullRowSelect = True
            NewListView.HideSelection = False

            NewListView.Columns.Add("Template", 250, HorizontalAlignment.Left)
            NewListView.Columns.Add("Description", 470, HorizontalAlignment.Left)

            objDirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\IMD Template")

            fiArrDir = objDirInfo.GetFiles()

            For X = 0 To fiArrDir.Length - 1
                objFileInfo = fiArrDir.GetValue(X)

                'Only IMD Template can be used to create a Feature Profile
                If objFileInfo.Extension.ToUpper = ProdFileExt.ToUpper Then
                    tmpFileName = objFileInfo.Name
                    ' Drops the last four characters for display, so "Basic.xyz" becomes "Basic".
                    tmpFileName = Microsoft.VisualBasic.Left(tmpFileName, tmpFileName.Length - 4)

                    'Populate the List View
                    objListItem = NewListView.Items.Add(tmpFileName, X Mod 10)

                    objCFileInfo = New CFileInfo(objFileInfo.FullName)

                    objListItem.SubItems.Add(objCFileInfo.FileComment)

                    'Store the full pathname in the Tag tool
                    objListItem.Tag = objFileInfo.FullName
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateNewListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        objDirInfo = Nothing
        fiArrDir = Nothing
        objFileInfo = Nothing
        objListItem = Nothing
        objCFileInfo = Nothing
    End Sub

    ''' <summary>
    ''' Builds the Recent tab from m_RecentFilesListBox. The first column's title depends on
    ''' gbProdType, and each row's Tag holds the full path that btnOK_Click checks.
    ''' </summary>
    Private Sub PopulateRecentListView()
        Dim tmpFileName As String
        Dim objListItem As ListViewItem
        Dim X As Integer

        Try
            'Reading the last 5 files opened
            RecentListView.View = View.Details
            RecentListView.SmallImageList = ImageList1
            RecentListView.MultiSelect = False
            RecentListView.FullRowSelect = True
            RecentListView.HideSelection = False

            If gbProdType = ProductType.BT Then
                RecentListView.Columns.Add("Letter", 250, HorizontalAlignment.Left)
            Else
                RecentListView.Columns.Add("Plan", 250, HorizontalAlignment.Left)
            End If
            RecentListView.Columns.Add("Directory", 470, HorizontalAlignment.Left)

            ' This row always comes first, so the default selection of item 0 in TabControl1_Click
            ' picks "Other Files...". Its Tag marker is what btnOK_Click tests for browsing.
            objListItem = RecentListView.Items.Add("Other Files...", 8)
            objListItem.Tag = "OtherFiles"

            For X = 0 To m_RecentFilesListBox.Items.Count - 1
                tmpFileName = m_RecentFilesListBox.Items.Item(X)

                objListItem = RecentListView.Items.Add(System.IO.Path.GetFileName(tmpFileName), 9)
                objListItem.SubItems.Add(tmpFileName)

                'Store the full pathname in the Tag 
                objListItem.Tag = tmpFileName
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateRecentListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        objListItem = Nothing
    End Sub

    ''' <summary>
    ''' Decrypts the settings file into a temporary INI file in Decrypted_FileDir, then reads keys
    ''' "File 1" to "File 5" in the "Recent Files" section, skipping empty values, and deletes the
    ''' temporary file. If the settings file is missing, it returns an empty list; if decryption
    ''' fails, it throws.
    ''' </summary>
    Private Function GetRecentFilesListBox() As ListBox
        Dim tmpFileName As String
        Dim tmpListBox As ListBox
        Dim X As Integer
        Dim TempIniFileName As String

        tmpListBox = New ListBox
        If System.IO.File.Exists(Application.StartupPath & "\" & SettingsINIFileName) = True Then
            ' A new GUID gives each call its own temporary file name.
            TempIniFileName = System.Guid.NewGuid.ToString
            If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, Decrypted_FileDir & "\" & TempIniFileName & ".ini") Then
                Throw New Exception("File Decryption failed!")
            End If

            For X = 1 To TotalNoOfRecentFiles
                tmpFileName = INIAcc.INIRead(Decrypted_FileDir & "\" & TempIniFileName & ".ini", "Recent Files", "File " + X.ToString(), "")

                If Not String.IsNullOrEmpty(tmpFileName) Then
                    tmpListBox.Items.Add(tmpFileName)
                End If
            Next X
            If System.IO.File.Exists(Decrypted_FileDir & "\" & TempIniFileName & ".ini") Then
                Kill(Decrypted_FileDir & "\" & TempIniFileName & ".ini")
            End If
        End If

        Return tmpListBox
    End Function
    ''' <summary>
    ''' Acts on the selected tab's Name, and does nothing when no row is selected. Setting
    ''' DialogResult before Close makes the caller's ShowDialog return OK. Cancelling a file dialog
    ''' leaves this form open so the user can choose again.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If TabControl1.SelectedTab.Name = "RecentTabPage" Then
            'Recent tab is selected
            If RecentListView.SelectedItems.Count > 0 Then
                If RecentListView.SelectedItems(0).Tag = "OtherFiles" Then
                    ' Starts in the Documents folder when no path is known yet, otherwise in the
                    ' folder of the previous path.
                    If String.IsNullOrEmpty(m_IMDFilePath) Then
                        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    Else
                        OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(m_IMDFilePath)
                    End If

                    ' For example, ProdTitle "Planner" with ProdFileExt ".pln" gives the filter
                    ' "Planner File (*.pln)|*.pln".
                    OpenFileDialog1.Filter = m_MDIParent1Form.ProdTitle & " File (*" & ProdFileExt & ")|*" & ProdFileExt
                    OpenFileDialog1.FileName = ""

                    If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                        m_IMDFilePath = OpenFileDialog1.FileName
                        DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Else
                    ' The path is checked when OK is clicked, so a file removed since it was
                    ' recorded shows an error and keeps the form open.
                    If System.IO.File.Exists(RecentListView.SelectedItems(0).Tag) Then
                        m_IMDFilePath = RecentListView.SelectedItems(0).Tag
                        DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        MessageBox.Show("File does not exist.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If
                End If
            End If
        ElseIf TabControl1.SelectedTab.Name = "NewTabPage" Then
            'New tab page is selected
            If NewListView.SelectedItems.Count > 0 Then
                If String.IsNullOrEmpty(m_IMDFilePath) Then
                    SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                Else
                    SaveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(m_IMDFilePath)
                End If
                SaveFileDialog1.Filter = m_MDIParent1Form.ProdTitle & " File (*" & ProdFileExt & ")|*" & ProdFileExt
                ' Proposes a name built from the template, for example "My Basic" for the template
                ' "Basic".
                SaveFileDialog1.FileName = "My " & NewListView.SelectedItems(0).Text

                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    m_IMDTemplateFilePath = NewListView.SelectedItems(0).Tag
                    m_IMDFilePath = SaveFileDialog1.FileName
                    m_IsNew = True
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click goes through the same checks as OK.
    ''' </summary>
    Private Sub RecentListView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecentListView.DoubleClick
        btnOK_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Focuses the visible list and selects its first row, so OK works without clicking a row
    ''' first.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab.Name = "RecentTabPage" Then
            RecentListView.Focus()
            If RecentListView.Items.Count > 0 Then
                RecentListView.Items(0).Selected = True
            End If
        ElseIf TabControl1.SelectedTab.Name = "NewTabPage" Then
            NewListView.Focus()
            If NewListView.Items.Count > 0 Then
                NewListView.Items(0).Selected = True
            End If
        End If
    End Sub

    Private Sub NewListView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewListView.DoubleClick
        btnOK_Click(sender, e)
    End Sub

    Private Sub ImportListView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnOK_Click(sender, e)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The recent files are read here, before Load fills the Recent tab. A decryption error
    ''' therefore surfaces when the form is created, not when it is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        m_RecentFilesListBox = GetRecentFilesListBox()
    End Sub

End Class
