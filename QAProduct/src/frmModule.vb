Imports System.IO
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Common

''' <summary>
''' Module viewer window: the form's Name picks the folder it lists, the docking manager holds the
''' file tree on the left, and TabControl1 fills the rest with three pages whose tabs are always
''' hidden. Selecting a tree node opens the file either on one of those pages or in an outside
''' process. The learner's notes in the Tern editor are written to a "Your Notes" subfolder whenever
''' the editor is modified and the selection changes or the form closes.
''' </summary>
Public Class frmModule
    ''' <summary>
    ''' Win32 wininet call that returns True when the machine reports an internet connection; the
    ''' first argument receives connection flags. Being Private, it is reached only through
    ''' LoadToWebBrowser in this class.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Integer, ByVal dwReserved As Integer) As Boolean

    ''' <summary>
    ''' Must be set before the form loads, because frmModule_Load calls Replace on m_ModuleName for
    ''' the caption and the tree title, and Replace on Nothing throws.
    ''' </summary>
    Public WriteOnly Property ModuleName() As String
        Set(ByVal value As String)
            m_ModuleName = value
        End Set
    End Property

    ''' <summary>
    ''' Created in the constructor over the tool strip container's content panel; it docks the tree
    ''' content on the left and gives TabControl1 the remaining inner area.
    ''' </summary>
    Private dockingManager As DockingManager
    Private c As Content
    Private m_ModuleName As String
    ''' <summary>
    ''' Number of supported files directly in the module folder, written only by the outermost
    ''' AddChildNodes call; PopulateTreeControl uses it to choose the tree style, and Load uses it
    ''' to decide whether to hide the tree.
    ''' </summary>
    Private m_NoofRootFiles As Integer
    ''' <summary>
    ''' Number of subfolders added at the top of the module folder, written only by the outermost
    ''' AddChildNodes call; a folder counts even if it holds no supported files.
    ''' </summary>
    Private m_NoofRootDirs As Integer
    ''' <summary>
    ''' Lower-case extension of the last file node added anywhere in the tree. When the root holds
    ''' one file and no folders, that file is the only node, so Load can test this value to spot a
    ''' single-web-page module.
    ''' </summary>
    Private m_LastAddedNodeFileExt As String
    ''' <summary>
    ''' Path of the item now open; for a .url shortcut it is replaced by the URL read from it.
    ''' SaveTernWindow names the notes file after this value, so it must still hold the previous
    ''' item when the editor is saved.
    ''' </summary>
    Private m_NavFilePath As String
    ''' <summary>
    ''' StartupPath\TraRes\ followed by the form Name without its first three characters; it is also
    ''' the parent of the "Your Notes" folder.
    ''' </summary>
    Private m_ModuleDirPath As String
    ''' <summary>
    ''' Taken from MdiParent during Load and used without Nothing checks by later handlers, so the
    ''' form has to be shown as a child of an MDIParent1.
    ''' </summary>
    Private m_MDIParentForm As MDIParent1
    ''' <summary>
    ''' Temporary HTML wrapper pages built for the current PDF and Flash file; both are deleted
    ''' before every new selection and when the form closes.
    ''' </summary>
    Private m_PDFHTMFilePath As String
    Private m_SWFHTMFilePath As String
    ''' <summary>
    ''' True from a mouse press on the tree until the Click that ends it, which opens what the press
    ''' selected.
    ''' </summary>
    Private m_TreeMousePressed As Boolean

    ''' <summary>
    ''' Restores a selection only when the tree has none. If the parent records this form as the
    ''' last one selected, the node whose text matches the recorded text is selected; if that text
    ''' is not found, or another form was recorded, the first leaf found depth-first is selected
    ''' instead.
    ''' </summary>
    Private Sub frmModule_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim soughtNode As Node = Nothing
        Dim FirstEndNode As Node = Nothing

        If TreeControl1.SelectedNode Is Nothing Then
            If m_MDIParentForm.ModuleFormSelected = Me.Name Then
                If SearchForTheNode(m_MDIParentForm.ModuleFormSelNodeText, soughtNode) Then
                    ' Clears any existing selection first so only the chosen node ends up
                    ' selected.
                    TreeControl1.ClearSelection()
                    soughtNode.Select()
                ElseIf SearchForEndNode(FirstEndNode) Then
                    TreeControl1.ClearSelection()
                    FirstEndNode.Select()
                End If
            ElseIf SearchForEndNode(FirstEndNode) Then
                TreeControl1.ClearSelection()
                FirstEndNode.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search for the first node with no children; the two branches run the
    ''' same loop over either the root collection or ParentNode's children. Because AddChildNodes
    ''' adds files before folders at each level, a root file wins whenever one exists. Example: root
    ''' [Intro, Part1[Lesson1]] returns Intro; root [Part1[Lesson1]] returns Lesson1. An empty
    ''' folder node also has no children, so it can be returned, and its Nothing Tag makes the click
    ''' handler ignore it.
    ''' </summary>
    Private Function SearchForEndNode(ByRef FirstEndNode As Node, Optional ByVal ParentNode As Node = Nothing) As Boolean
        Dim tmpNode As Node
        If ParentNode Is Nothing Then
            For i = 0 To TreeControl1.Nodes.Count - 1
                tmpNode = TreeControl1.Nodes.Item(i)
                If tmpNode.Nodes.Count = 0 Then
                    FirstEndNode = tmpNode
                    Return True
                ElseIf SearchForEndNode(FirstEndNode, tmpNode) Then
                    Return True
                End If
            Next
        Else
            For i = 0 To ParentNode.Nodes.Count - 1
                tmpNode = ParentNode.Nodes.Item(i)
                If tmpNode.Nodes.Count = 0 Then
                    FirstEndNode = tmpNode
                    Return True
                ElseIf SearchForEndNode(FirstEndNode, tmpNode) Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' File.Exists returns False for a Nothing path, so nothing is deleted when no PDF or Flash
    ''' file was opened during the form's life.
    ''' </summary>
    Private Sub frmModule_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If File.Exists(m_PDFHTMFilePath) Then Kill(m_PDFHTMFilePath)
        If File.Exists(m_SWFHTMFilePath) Then Kill(m_SWFHTMFilePath)
    End Sub

    ''' <summary>
    ''' FormClosing runs before FormClosed, so unsaved notes are written while the editor and
    ''' m_NavFilePath still describe the last opened item.
    ''' </summary>
    Private Sub frmModule_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Tern1.TerIsModified = True Then
            SaveTernWindow()
        End If
    End Sub

    ''' <summary>
    ''' Hides the menu and tool strip and disables the file commands that have no handler here. Then
    ''' it builds the docked tree, fills it from disk, and selects the Tern page.
    ''' </summary>
    Private Sub frmModule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MenuStrip1.Visible = False
        ToolStrip1.Visible = False
        NewToolStripMenuItem.Enabled = False
        OpenToolStripMenuItem.Enabled = False
        SaveToolStripMenuItem.Enabled = False
        SaveAsToolStripMenuItem.Enabled = False
        NewToolStripButton.Enabled = False
        OpenToolStripButton.Enabled = False
        SaveToolStripButton.Enabled = False
        UndoToolStripMenuItem.Visible = False
        RedoToolStripMenuItem.Visible = False
        toolStripSeparator3.Visible = False
        ToolsToolStripMenuItem.Visible = False
        HelpToolStripButton.Visible = False
        ProgressBarPanel.Visible = False

        ' Must be set before any node is selected, since every file branch of the click handler
        ' and the Activated handler read the parent form.
        m_MDIParentForm = Me.MdiParent
        ' Collapses doubled ampersands for display, e.g. "Tips && Tricks" shows as "Tips &
        ' Tricks"; Me.Text is set before InitTreeControl because the tree content takes its title
        ' from it.
        Me.Text = m_ModuleName.Replace("&&", "&")

        InitTreeControl()
        c.FullTitle = m_ModuleName.Replace("&&", "&")
        c.Title = m_ModuleName.Replace("&&", "&")
        ' PopulateTreeControl fills the tree and the root counts before returning the style, so
        ' the test below sees fresh counts.
        TreeControl1.SetTreeControlStyle(PopulateTreeControl())
        TreeControl1.BorderStyle = TreeBorderStyle.None
        TreeControl1.LineVisibility = LineBoxVisibility.None
        TreeControl1.AutoEdit = False

        'If Only one FILE exists in this directory hide the TreeControl and other Contents windows
        If m_NoofRootFiles = 1 And m_NoofRootDirs <= 0 AndAlso Not String.IsNullOrEmpty(m_LastAddedNodeFileExt) AndAlso (m_LastAddedNodeFileExt = ".htm" Or m_LastAddedNodeFileExt = ".html") Then
            ' Hides the docked tree when the module is a single .htm or .html page with no
            ' folders, e.g. one file Intro.html gives 1 file, 0 folders and ".html". A single PDF
            ' or video keeps the tree visible.
            dockingManager.HideAllContents()
        End If

        'Set focus to Tern Window tab
        TabControl1.TabPages.Item("Tern").Selected = True
        Tern1.TerCommand(744)
        Tern1.TerSetFlags2(True, 512)
    End Sub

    ''' <summary>
    ''' Builds the module path, clears the tree and fills it recursively, then picks a style from
    ''' the root counts: GroupOfficeLight only when the root holds folders but no supported files,
    ''' Explorer in every other case. Errors are shown in a message box rather than thrown.
    ''' </summary>
    Private Function PopulateTreeControl() As TreeControlStyles
        Try
            ' Example: Name "frmExcel" has length 8, Right(…, 5) gives "Excel", so the folder is
            ' StartupPath\TraRes\Excel.
            m_ModuleDirPath = Application.StartupPath & "\TraRes\" & Microsoft.VisualBasic.Right(Me.Name, Me.Name.Length - 3)
            Dim ModuleDirInfo As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(m_ModuleDirPath)
            TreeControl1.Nodes.Clear()
            AddChildNodes(ModuleDirInfo)

            If m_NoofRootFiles > 0 And m_NoofRootDirs > 0 Then
                Return TreeControlStyles.Explorer '// Files & Dirs
            ElseIf m_NoofRootFiles > 0 And m_NoofRootDirs <= 0 Then
                Return TreeControlStyles.Explorer '// Only Files
            ElseIf m_NoofRootFiles <= 0 And m_NoofRootDirs > 0 Then
                Return TreeControlStyles.GroupOfficeLight '// Only Dirs
            Else
                Return TreeControlStyles.Explorer '// No FILES or DIRS
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    ''' <summary>
    ''' Adds supported files first and then folders, in the order GetFiles and GetDirectories return
    ''' them, recursing into each folder. Read-only files and unsupported extensions get no node.
    ''' Only the outermost call (ParentNode Nothing) stores its counts in the root fields.
    ''' </summary>
    Private Sub AddChildNodes(ByVal DirInfo As IO.DirectoryInfo, Optional ByVal ParentNode As Node = Nothing)
        Dim FilesNo, DirsNo As Integer
        Dim ChildFiles() As IO.FileInfo = DirInfo.GetFiles
        Dim ChildDirs() As IO.DirectoryInfo = DirInfo.GetDirectories
        Dim ChildNode As Node = Nothing
        Dim File As FileInfo
        Dim i, imgNO As Integer
        Dim FileExt As String

        If ChildFiles.Length > 0 Then
            For i = 0 To ChildFiles.Length - 1
                File = CType(ChildFiles.GetValue(i), FileInfo)
                imgNO = -1
                If Not File.IsReadOnly Then
                    ' Lower-cased so ".PDF" and ".pdf" match the same branch.
                    FileExt = Path.GetExtension(File.FullName).ToLower
                    If FileExt = ".htm" Or FileExt = ".html" Or FileExt = ".url" Then
                        ' Image numbers are positions in ImageList1 as ordered in the designer (11
                        ' url.ico, 9 PDF.ico, 0 word.ico and so on), so reordering that list
                        ' changes these icons.
                        imgNO = 11 '// Web Page
                    ElseIf FileExt = ".pdf" Then
                        imgNO = 9 '// PDF
                    ElseIf FileExt = ".doc" Or FileExt = ".docx" Or FileExt = ".rtf" Then
                        imgNO = 0 '// Word Document
                    ElseIf FileExt = ".xls" Or FileExt = ".xlsx" Then
                        imgNO = 2 '// Excel Spreadsheet
                    ElseIf FileExt = ".ppt" Or FileExt = ".pptx" Then
                        imgNO = 10 '// Power point
                    ElseIf FileExt = ".wmv" Then
                        imgNO = 8 '// Media
                    ElseIf FileExt = ".exe" Then
                        imgNO = 14 '// EXE
                    ElseIf FileExt = ".swf" Then
                        imgNO = 15 '// Flash
                    Else
                        'Not handeled 
                    End If

                    ' -1 marks an unsupported extension; only supported files get a node and count
                    ' toward FilesNo.
                    If Not imgNO = -1 Then
                        FilesNo += 1
                        ChildNode = New Node(Path.GetFileNameWithoutExtension(File.Name))
                        ChildNode.Image = ImageList1.Images.Item(imgNO)
                        ' The click handler casts Tag to FileInfo to open the file; folder nodes
                        ' keep a Nothing Tag, which is how a click on them is ignored.
                        ChildNode.Tag = File

                        If ParentNode Is Nothing Then
                            TreeControl1.Nodes.Add(ChildNode)
                        Else
                            ParentNode.Nodes.Add(ChildNode)
                        End If

                        m_LastAddedNodeFileExt = Path.GetExtension(File.FullName).ToLower
                    End If
                End If
            Next
        End If

        For i = 0 To ChildDirs.Length - 1
            DirInfo = CType(ChildDirs.GetValue(i), System.IO.DirectoryInfo)
            ' Any folder whose name contains "_file" is skipped with all its contents, e.g.
            ' "Intro_files".
            If Not DirInfo.Name.Contains("_file") Then
                DirsNo += 1
                ChildNode = New Node(DirInfo.Name)
                ChildNode.Image = ImageList1.Images.Item(4)
                If ParentNode Is Nothing Then
                    TreeControl1.Nodes.Add(ChildNode)
                Else
                    ParentNode.Nodes.Add(ChildNode)
                End If
                ' Recurses with the new folder node as parent, so nested calls add under it and
                ' leave the root counts alone.
                AddChildNodes(DirInfo, ChildNode)
            End If
        Next

        ' Only the top-level call records counts, so the root fields describe the module folder
        ' itself.
        If ParentNode Is Nothing Then
            m_NoofRootFiles = FilesNo
            m_NoofRootDirs = DirsNo
        End If
    End Sub

    ''' <summary>
    ''' The Tern license call runs before InitializeComponent creates Tern1. The docking manager has
    ''' to come after InitializeComponent, because ToolStripContainer1 and TabControl1 do not exist
    ''' before it.
    ''' </summary>
    Public Sub New()
        SubSystems.TE.Tern.TerSetLicenseKey("YOUR-TERN-LICENSE-KEY")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ' Create and initialize the docking manager
        dockingManager = New DockingManager(ToolStripContainer1.ContentPanel, VisualStyle.IDE2005)
        ' Setup Inner control
        dockingManager.InnerControl = TabControl1

        'Docked
        TabControl1.Dock = DockStyle.Fill
        ' TmpPanel fills the content area as a white cover with the centred "Loading data..." box;
        ' the click handler shows it while a file opens.
        TmpPanel.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' Wraps the tree in a docking content 280 pixels wide, docked left, with no close button. It
    ''' must run before Load sets c.FullTitle and c.Title, which would otherwise fail on Nothing.
    ''' </summary>
    Private Sub InitTreeControl()
        c = CreateTreeControlContent()
        c.DisplaySize = New Size(280, 0)
        c.FloatingSize = New Size(280, 600)
        c.AutoHideSize = New Size(280, 0)
        c.CaptionBar = True
        c.CloseButton = False
        dockingManager.AddContentWithState(c, State.DockLeft)
    End Sub

    Private Function CreateTreeControlContent() As Content
        ' Uses Me.Text as the content title, which Load sets to the module name just before this
        ' runs.
        Return dockingManager.Contents.Add(TreeControl1, Me.Text)
    End Function


    ''' <summary>
    ''' Routes a selection change through the same code as a click, so selections made by the
    ''' Activated handler also open their file.
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As TreeControl, ByVal e As NodeEventArgs) Handles TreeControl1.AfterSelect
        ' A selection made with the mouse button is opened by the Click that follows it.
        If Not m_TreeMousePressed Then TreeControl1_Click(tc, e)
    End Sub

    Private Sub TreeControl1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TreeControl1.MouseDown
        m_TreeMousePressed = True
    End Sub

    ''' <summary>
    ''' Main dispatch for opening the selected item; nodes without a Tag (folders) do nothing. It
    ''' shows the loading cover, saves pending notes, deletes the old wrapper pages, checks the file
    ''' still exists, then branches on the extension to pick a tab, set which edit and print
    ''' commands apply, and open the file.
    ''' </summary>
    Private Sub TreeControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeControl1.Click
        m_TreeMousePressed = False
        Try
            TreeControl1.GroupAutoCollapse = True

            If TreeControl1.SelectedNode IsNot Nothing AndAlso TreeControl1.SelectedNode.Tag IsNot Nothing Then
                TmpPanel.Visible = True
                ProgressBarPanel.Visible = True
                ' Repaints the label immediately, since the rest of this handler runs on the UI
                ' thread without returning to the message loop.
                ProgressBarLabel.Refresh()

                ' Must run before m_NavFilePath is replaced below, so notes are saved under the
                ' previous item's name. Example: after editing notes for Lesson1.wmv, clicking
                ' Intro.htm writes Your Notes\Lesson1.rtf.
                If Tern1.TerIsModified = True Then
                    SaveTernWindow()
                End If

                If File.Exists(m_PDFHTMFilePath) Then Kill(m_PDFHTMFilePath)
                If File.Exists(m_SWFHTMFilePath) Then Kill(m_SWFHTMFilePath)
                BringToFront()

                Dim ChildFile As FileInfo = CType(TreeControl1.SelectedNode.Tag, FileInfo)
                m_NavFilePath = ChildFile.FullName
                Dim FileExtension As String = Path.GetExtension(m_NavFilePath)

                ' The file may have gone since the tree was built; the tree is rebuilt from disk,
                ' which also refreshes the root counts.
                If Not File.Exists(m_NavFilePath) Then
                    ProgressBarPanel.Visible = False
                    MessageBox.Show("File does not exist!", MyAppInfo.AppTitle, _
                       MessageBoxButtons.OK, MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
                    TreeControl1.SetTreeControlStyle(PopulateTreeControl())
                    TreeControl1.BorderStyle = TreeBorderStyle.None
                    TreeControl1.LineVisibility = LineBoxVisibility.None
                    TreeControl1.AutoEdit = False
                    ProgressBarPanel.Visible = False
                    Exit Sub
                End If

                If FileExtension.ToLower = ".htm" Or FileExtension.ToLower = ".html" Or FileExtension.ToLower = ".url" Then
                    'Launch the WEBBROWSER
                    TabControl1.TabPages.Item("WebBrowser").Selected = True
                    ' Stops any playing video before showing a page; the player form is kept for
                    ' reuse.
                    If Not m_MDIParentForm.VideoForm Is Nothing Then m_MDIParentForm.VideoForm.StopPlay()

                    If FileExtension.ToLower = ".url" Then
                        SaveAsToolStripMenuItem.Enabled = True
                        ' A .url shortcut is an INI-style file, so the target address is the URL
                        ' key of its InternetShortcut section.
                        m_NavFilePath = INIAcc.INIRead(m_NavFilePath, "InternetShortcut", "URL", "")
                    Else
                        SaveAsToolStripMenuItem.Enabled = False
                    End If

                    ' Edit and print commands are enabled for web pages because their handlers act
                    ' on WebBrowser1's document.
                    PrintToolStripMenuItem.Enabled = True
                    PrintPreviewToolStripMenuItem.Enabled = True
                    PrintToolStripButton.Enabled = True
                    CutToolStripMenuItem.Enabled = True
                    CopyToolStripMenuItem.Enabled = True
                    PasteToolStripMenuItem.Enabled = True
                    SelectAllToolStripMenuItem.Enabled = True
                    CutToolStripButton.Enabled = True
                    CopyToolStripButton.Enabled = True
                    PasteToolStripButton.Enabled = True

                    WebBrowser1.Navigate(m_NavFilePath)
                ElseIf FileExtension.ToLower = ".pdf" Then
                    TabControl1.TabPages.Item("WebBrowser").Selected = True
                    If Not m_MDIParentForm.VideoForm Is Nothing Then m_MDIParentForm.VideoForm.StopPlay()

                    SaveAsToolStripMenuItem.Enabled = True
                    PrintToolStripMenuItem.Enabled = True
                    PrintPreviewToolStripMenuItem.Enabled = False
                    PrintToolStripButton.Enabled = True
                    CutToolStripMenuItem.Enabled = False
                    CopyToolStripMenuItem.Enabled = False
                    PasteToolStripMenuItem.Enabled = False
                    SelectAllToolStripMenuItem.Enabled = False
                    CutToolStripButton.Enabled = False
                    CopyToolStripButton.Enabled = False
                    PasteToolStripButton.Enabled = False

                    Dim PDFClass As clsPDF = New clsPDF
                    ' Navigation to the PDF wrapper page is deferred through Timer1 instead of
                    ' happening here, unlike the Flash branch.
                    m_PDFHTMFilePath = PDFClass.GetPDFViewerHTMPath(m_NavFilePath)
                    Timer1.Enabled = True

                ElseIf FileExtension.ToLower = ".doc" Or FileExtension.ToLower = ".docx" Or FileExtension.ToLower = ".rtf" Or _
                       FileExtension.ToLower = ".xls" Or FileExtension.ToLower = ".xlsx" Or _
                       FileExtension.ToLower = ".ppt" Or FileExtension.ToLower = ".pptx" Then
                    'Launch the Appropriate Application
                    TabControl1.TabPages.Item("DSOFramer").Selected = True
                    If Not m_MDIParentForm.VideoForm Is Nothing Then m_MDIParentForm.VideoForm.StopPlay()

                    SaveAsToolStripMenuItem.Enabled = True

                    PrintToolStripMenuItem.Enabled = True
                    PrintPreviewToolStripMenuItem.Enabled = True
                    PrintToolStripButton.Enabled = True
                    CutToolStripMenuItem.Enabled = False
                    CopyToolStripMenuItem.Enabled = False
                    PasteToolStripMenuItem.Enabled = False
                    SelectAllToolStripMenuItem.Enabled = False
                    CutToolStripButton.Enabled = False
                    CopyToolStripButton.Enabled = False
                    PasteToolStripButton.Enabled = False

                    ' Each Office type is opened only if the matching version value is known;
                    ' otherwise a message is shown and the handler stops without starting
                    ' anything.
                    Select Case FileExtension.ToLower
                        Case ".doc", ".docx", ".rtf"
                            If wordVersion = 0 Then
                                MessageBox.Show("There is no Microsoft Word application installed on the computer." & vbNewLine & _
                                                "Please, install Microsoft Word first.", MyAppInfo.AppTitle, _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
                                ProgressBarPanel.Visible = False
                                Exit Sub
                            End If
                        Case ".xls", ".xlsx"
                            If excelVersion = 0 Then
                                MessageBox.Show("There is no Microsoft Excel application installed on the computer." & vbNewLine & _
                                                "Please, install Microsoft Excel first.", MyAppInfo.AppTitle, _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
                                ProgressBarPanel.Visible = False
                                Exit Sub
                            End If
                        Case ".ppt", ".pptx"
                            If pptVersion = 0 Then
                                MessageBox.Show("There is no Microsoft PowerPoint application installed on the computer." & vbNewLine & _
                                                "Please, install Microsoft PowerPoint first.", MyAppInfo.AppTitle, _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
                                ProgressBarPanel.Visible = False
                                Exit Sub
                            End If
                    End Select

                    ' Opens the document with its associated application in a separate process.
                    OpenDocument(m_NavFilePath)

                ElseIf FileExtension.ToLower = ".wmv" Then
                    ' Videos show the notes editor; the video itself plays in the parent's
                    ' separate player form.
                    TabControl1.TabPages.Item("Tern").Selected = True
                    If Not m_MDIParentForm.VideoForm Is Nothing Then
                        ' If stopping the existing player throws, a new frmVideo replaces it on
                        ' the parent before playback.
                        Try
                            m_MDIParentForm.VideoForm.StopPlay()
                        Catch ex As Exception
                            m_MDIParentForm.VideoForm = New frmVideo
                        End Try
                    End If

                    SaveAsToolStripMenuItem.Enabled = True
                    PrintToolStripMenuItem.Enabled = True
                    PrintPreviewToolStripMenuItem.Enabled = True
                    PrintToolStripButton.Enabled = True
                    CutToolStripMenuItem.Enabled = True
                    CopyToolStripMenuItem.Enabled = True
                    PasteToolStripMenuItem.Enabled = True
                    SelectAllToolStripMenuItem.Enabled = True
                    CutToolStripButton.Enabled = True
                    CopyToolStripButton.Enabled = True
                    PasteToolStripButton.Enabled = True

                    ' Notes are loaded before the video starts, so the editor shows this video's
                    ' notes or the template while it plays.
                    LoadMergeTemplate(m_NavFilePath)
                    LoadVideo(m_NavFilePath)
                ElseIf FileExtension.ToLower = ".exe" Then
                    ' The program runs outside this window, so the loading box is hidden straight
                    ' away and all edit and print commands are disabled.
                    ProgressBarPanel.Visible = False
                    If Not m_MDIParentForm.VideoForm Is Nothing Then m_MDIParentForm.VideoForm.StopPlay()

                    SaveAsToolStripMenuItem.Enabled = False
                    PrintToolStripMenuItem.Enabled = False
                    PrintPreviewToolStripMenuItem.Enabled = False
                    PrintToolStripButton.Enabled = False
                    CutToolStripMenuItem.Enabled = False
                    CopyToolStripMenuItem.Enabled = False
                    PasteToolStripMenuItem.Enabled = False
                    SelectAllToolStripMenuItem.Enabled = False
                    CutToolStripButton.Enabled = False
                    CopyToolStripButton.Enabled = False
                    PasteToolStripButton.Enabled = False

                    'Handle multiple instances
                    Dim prs As Process() = Process.GetProcessesByName(Path.GetFileNameWithoutExtension(m_NavFilePath))
                    Dim p As Process
                    For i = 0 To prs.Length - 1
                        p = prs(i)
                        p.Kill()
                    Next

                    OpenDocument(m_NavFilePath)
                ElseIf FileExtension.ToLower = ".swf" Then
                    'Launch the WEBBROWSER
                    TabControl1.TabPages.Item("WebBrowser").Selected = True
                    If Not m_MDIParentForm.VideoForm Is Nothing Then m_MDIParentForm.VideoForm.StopPlay()

                    SaveAsToolStripMenuItem.Enabled = True
                    PrintToolStripMenuItem.Enabled = True
                    PrintPreviewToolStripMenuItem.Enabled = False
                    PrintToolStripButton.Enabled = True
                    CutToolStripMenuItem.Enabled = False
                    CopyToolStripMenuItem.Enabled = False
                    PasteToolStripMenuItem.Enabled = False
                    SelectAllToolStripMenuItem.Enabled = False
                    CutToolStripButton.Enabled = False
                    CopyToolStripButton.Enabled = False
                    PasteToolStripButton.Enabled = False

                    Dim PDFClass As clsPDF = New clsPDF
                    ' The Flash file is shown through a generated HTML wrapper, which is navigated
                    ' to at once and deleted on the next selection or on close.
                    m_SWFHTMFilePath = PDFClass.GetSWFViewerHTMPath(m_NavFilePath)

                    WebBrowser1.Navigate(m_SWFHTMFilePath)
                End If

                ' For .url items the cover stays until WebBrowser1_ProgressChanged passes half of
                ' the download.
                If Not FileExtension.ToLower = ".url" And Not FileExtension.ToLower = ".exe" Then TmpPanel.Visible = False

            End If
        Catch ex As Exception
            ProgressBarPanel.Visible = False
            ' Prefers the inner exception's message when one is present, since a wrapped
            ' exception's own message is usually less specific.
            MessageBox.Show(If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), "Error in TreeControl1_Click", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Navigates to Url when wininet reports a connection; otherwise it shows Connection.htm from
    ''' the startup folder.
    ''' </summary>
    Private Sub LoadToWebBrowser(ByVal Url As String)
        Dim Flags As Long
        'Check the internet connection
        Dim lngConnected As Boolean = InternetGetConnectedState(Flags, 0)
        If lngConnected = True Then
            WebBrowser1.Navigate(Url)
        Else
            WebBrowser1.Navigate("file://" & System.Windows.Forms.Application.StartupPath & "/Connection.htm")
        End If
    End Sub

    ''' <summary>
    ''' Loads the saved notes for this video from Your Notes\&lt;video name&gt;.rtf, or the
    ''' TrainingDocumentation.rtf template from the startup folder if none are saved. It then fills
    ''' the merge fields and returns to the top of the document. Example: ...\TraRes\Excel\Lesson
    ''' 1.wmv uses ...\TraRes\Excel\Your Notes\Lesson 1.rtf.
    ''' </summary>
    Private Sub LoadMergeTemplate(ByVal SelFilePath As String)
        Dim YourNotesFilePath As String = m_ModuleDirPath & "\Your Notes\" & Path.GetFileNameWithoutExtension(SelFilePath) & ".rtf"

        If File.Exists(YourNotesFilePath) Then
            Tern1.ReadTerFile(YourNotesFilePath)
        Else
            YourNotesFilePath = Application.StartupPath & "\" & "TrainingDocumentation.rtf"
            Tern1.ReadTerFile(YourNotesFilePath)
        End If

        Dim VidName As String = Path.GetFileNameWithoutExtension(SelFilePath)

        Tern1.TerMergeFields("Videoname", VidName, True)
        Tern1.TerMergeFields("Date", DateTime.Now, True)
        ' "Name of file" is filled with a single space.
        Tern1.TerMergeFields("Name of file", " ", True)

        Tern1.TerSetPagePos(0, 0)
        ' Resets the modified state that TerIsModified reports, so loading and merging alone do
        ' not trigger a save on the next selection or on close.
        Tern1.TerSetModify(0)
    End Sub

    ''' <summary>
    ''' Stops any current video and reports a missing file, then creates the player form if the
    ''' parent has none. It places the player in the bottom-right corner of the primary screen's
    ''' working area and starts playback; errors are shown in a message box.
    ''' </summary>
    Private Sub LoadVideo(ByVal SelFilePath As String)
        Try
            If Not m_MDIParentForm.VideoForm Is Nothing Then m_MDIParentForm.VideoForm.StopPlay()

            If Not File.Exists(SelFilePath) Then
                MessageBox.Show("The video file cannot be located." & vbNewLine & _
                                "This could be because the product is a trial version." & vbNewLine & _
                                "Please, contact BRADANOR to download all video files." & vbNewLine & vbNewLine & _
                                "Contact Details:" & vbNewLine & vbNewLine & _
                                "        Web: www.videotraining.example" & vbNewLine & _
                                "        Email: team@videotraining.example" & vbNewLine & _
                                "        Phone: (02) 5550 0100" & vbNewLine & _
                                "        International: (+612) 5550 0100" & vbNewLine & _
                                "        Fax: (02) 5550 0199", MyAppInfo.AppTitle, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information, Windows.Forms.MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If m_MDIParentForm.VideoForm Is Nothing Then m_MDIParentForm.VideoForm = New frmVideo

            Dim VideoX, VideoY As Integer

            'Get screen size
            Dim rect As System.Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
            'Set the x & y position of the window to fit the screen
            VideoX = rect.Width - m_MDIParentForm.VideoForm.Size.Width
            ' Example: a working area of 1920 by 1040 and a 640 by 400 player give location (1280,
            ' 640).
            VideoY = rect.Height - m_MDIParentForm.VideoForm.Size.Height

            With m_MDIParentForm.VideoForm
                .Location = New System.Drawing.Point(VideoX, VideoY)
                m_MDIParentForm.VideoForm.StartPlay(SelFilePath)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadVideo", MessageBoxButtons.OK, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the editor to Your Notes\&lt;name of m_NavFilePath&gt;.rtf and does nothing before
    ''' any item has been opened. It creates the folder on first use and remembers that, so the
    ''' refresh can add a tree node for it.
    ''' </summary>
    Private Sub SaveTernWindow()
        Dim NeedToRefreshYourNotesNode As Boolean

        If Not String.IsNullOrEmpty(m_NavFilePath) Then

            If Not Directory.Exists(m_ModuleDirPath & "\Your Notes") Then
                Directory.CreateDirectory(m_ModuleDirPath & "\Your Notes")
                NeedToRefreshYourNotesNode = True
            End If

            Dim YourNotesFilePath As String = m_ModuleDirPath & "\Your Notes\" & Path.GetFileNameWithoutExtension(m_NavFilePath) & ".rtf"

            ' Any older notes file is deleted first, so the new save replaces it.
            If File.Exists(YourNotesFilePath) Then Kill(YourNotesFilePath)

            ' The tree is refreshed only when SaveTerFile reports success.
            If Tern1.SaveTerFile(YourNotesFilePath) Then RefreshYourNotesNode(NeedToRefreshYourNotesNode)
        End If
    End Sub

    ''' <summary>
    ''' If the folder has just been created, adds a root "Your Notes" node. It then finds the first
    ''' node with that text and rebuilds its children from every file in the folder, each with the
    ''' Word icon and a FileInfo Tag, so saved notes open through the Office branch of the click
    ''' handler.
    ''' </summary>
    Private Sub RefreshYourNotesNode(ByVal FolderNewlyCreated As Boolean)
        Dim ChildNode As Node
        Dim YourNotesNode As Node = Nothing

        If FolderNewlyCreated = True AndAlso Directory.Exists(m_ModuleDirPath & "\Your Notes") Then
            Dim YourNotesDirInfo As IO.DirectoryInfo = New DirectoryInfo(m_ModuleDirPath & "\Your Notes")
            YourNotesNode = New Node(YourNotesDirInfo.Name)
            YourNotesNode.Image = ImageList1.Images.Item(4)
            TreeControl1.Nodes.Add(YourNotesNode)
        End If

        If SearchForTheNode("Your Notes", YourNotesNode) Then
            Dim YourNotesDirInfo As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(m_ModuleDirPath & "\Your Notes")

            Dim ChildFiles() As IO.FileInfo = YourNotesDirInfo.GetFiles
            Dim File As FileInfo

            ' Children are cleared and rebuilt, so files that were added or removed on disk show
            ' up without duplicates.
            YourNotesNode.Nodes.Clear()

            For i = 0 To ChildFiles.Length - 1
                File = CType(ChildFiles.GetValue(i), System.IO.FileInfo)

                ChildNode = New Node(Path.GetFileNameWithoutExtension(File.Name))
                ChildNode.Image = ImageList1.Images.Item(0)
                ChildNode.Tag = File
                YourNotesNode.Nodes.Add(ChildNode)
            Next
            YourNotesNode.Expand()
        End If
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search for the first node whose text matches, ignoring case. The
    ''' result comes back through FoundNode, which is left unchanged when it returns False. Example:
    ''' "your notes" matches a node titled "Your Notes".
    ''' </summary>
    Private Function SearchForTheNode(ByVal NodeName As String, ByRef FoundNode As Node, Optional ByVal ParentNode As Node = Nothing) As Boolean
        Dim tmpNode As Node
        If ParentNode Is Nothing Then
            For i = 0 To TreeControl1.Nodes.Count - 1
                tmpNode = TreeControl1.Nodes.Item(i)
                If tmpNode.Text.ToUpper = NodeName.ToUpper Then
                    FoundNode = tmpNode
                    Return True
                ElseIf SearchForTheNode(NodeName, FoundNode, tmpNode) Then
                    Return True
                End If
            Next
        Else
            For i = 0 To ParentNode.Nodes.Count - 1
                tmpNode = ParentNode.Nodes.Item(i)
                If tmpNode.Text.ToUpper = NodeName.ToUpper Then
                    FoundNode = tmpNode
                    Return True
                ElseIf SearchForTheNode(NodeName, FoundNode, tmpNode) Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    Private Sub TmpPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmpPanel.Resize
        ' The "/" gives a Double, which is rounded to even when converted to Integer. Example: a
        ' 877-wide panel and a 290-wide box give 587 / 2 = 293.5, so X is 294.
        ProgressBarPanel.Location = New System.Drawing.Point((TmpPanel.Width - ProgressBarPanel.Width) / 2, (TmpPanel.Height - ProgressBarPanel.Height) / 2)
    End Sub

    ''' <summary>
    ''' Hides the loading cover once more than half of the page has loaded, and mirrors progress on
    ''' the parent's status progress bar. When progress reaches the maximum, it waits 200 ms on the
    ''' UI thread and then hides that bar. Example: with maximum 10000, a current value of 5001
    ''' hides the cover. A current value of -1, which the browser gives once the page has loaded,
    ''' counts as the maximum.
    ''' </summary>
    Private Sub WebBrowser1_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser1.ProgressChanged
        Dim CurrentProgress As Long = If(e.CurrentProgress = -1, e.MaximumProgress, e.CurrentProgress)
        If CurrentProgress > e.MaximumProgress / 2 Then TmpPanel.Visible = False

        With m_MDIParentForm.ToolStripProgressBar1
            .Maximum = e.MaximumProgress
            .Value = CurrentProgress
            .Visible = True
        End With

        If CurrentProgress = e.MaximumProgress Then
            System.Threading.Thread.Sleep(200)
            m_MDIParentForm.ToolStripProgressBar1.Visible = False
        End If
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        ' Commands are routed by the title of the selected tab; the DSOFramer branch does nothing,
        ' and the Tern branch sends a numeric command to the editor.
        If TabControl1.SelectedTab.Title = "WebBrowser" Then
            WebBrowser1.ShowSaveAsDialog()
        ElseIf TabControl1.SelectedTab.Title = "DSOFramer" Then
        ElseIf TabControl1.SelectedTab.Title = "Tern" Then
            Tern1.TerCommand(641)
        End If
    End Sub

    ''' <summary>
    ''' Shared by the Print menu item and the toolbar button.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click, PrintToolStripButton.Click
        If TabControl1.SelectedTab.Title = "WebBrowser" Then
            WebBrowser1.ShowPrintDialog()
        ElseIf TabControl1.SelectedTab.Title = "DSOFramer" Then
        ElseIf TabControl1.SelectedTab.Title = "Tern" Then
            Tern1.TerCommand(643)
        End If
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        If TabControl1.SelectedTab.Title = "WebBrowser" Then
            WebBrowser1.ShowPrintPreviewDialog()
        ElseIf TabControl1.SelectedTab.Title = "DSOFramer" Then
        ElseIf TabControl1.SelectedTab.Title = "Tern" Then
            Tern1.TerCommand(717)
        End If
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click, CutToolStripButton.Click
        If TabControl1.SelectedTab.Title = "WebBrowser" Then
            ' Edit commands act on the page loaded in WebBrowser1; the DSOFramer tab has no
            ' branch, so nothing happens there.
            WebBrowser1.Document.ExecCommand("Cut", False, Nothing)
        ElseIf TabControl1.SelectedTab.Title = "Tern" Then
            Tern1.TerCommand(628)
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click, CopyToolStripButton.Click
        If TabControl1.SelectedTab.Title = "WebBrowser" Then
            WebBrowser1.Document.ExecCommand("Copy", False, Nothing)
        ElseIf TabControl1.SelectedTab.Title = "Tern" Then
            Tern1.TerCommand(629)
        End If
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click, PasteToolStripButton.Click
        If TabControl1.SelectedTab.Title = "WebBrowser" Then
            WebBrowser1.Document.ExecCommand("Paste", False, Nothing)
        ElseIf TabControl1.SelectedTab.Title = "Tern" Then
            Tern1.TerCommand(630)
        End If
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        If TabControl1.SelectedTab.Title = "WebBrowser" Then
            WebBrowser1.Document.ExecCommand("SelectAll", False, Nothing)
        ElseIf TabControl1.SelectedTab.Title = "Tern" Then
            Tern1.TerCommand(625)
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled before navigating, so each PDF selection navigates to its wrapper page once.
        Timer1.Enabled = False
        WebBrowser1.Navigate(m_PDFHTMFilePath)
    End Sub
End Class
