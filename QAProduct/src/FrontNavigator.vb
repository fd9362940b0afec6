Imports System.Windows.Forms
Imports System.Data
Imports System.IO
Imports System.Drawing
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Controls
Imports Crownwood.DotNetMagic.Forms

''' <summary>
''' Holds the profile grids, the category buttons and the resource tree as one panel. It reads from
''' three sources: the IMD database (profiles, workflow, categories, ResourceFiles), the
''' subscription database (SubsInfo) and the folders under Application.StartupPath. ImdFileInst and
''' SubsDbFileInst must both be assigned before Load runs, because Load queries through both of them
''' at once.
''' </summary>
Public Class FrontNavigator

#Region "Private Structures"
    ''' <summary>
    ''' Per-row payload stored in each grid row's Tag. It lets the double-click, delete and
    ''' add-to-workflow handlers get back the profile id, name and UniqueID without querying again.
    ''' uniqueId is the key matched against SubsInfo.UniqueID for bold styling and activation
    ''' checks.
    ''' </summary>
    Private Structure ProfileInfo
        Public profileId As Integer
        Public profileName As String
        Public uniqueId As String
    End Structure

    ''' <summary>
    ''' Tag of every file node in the resource tree. Folder nodes never get a Tag, and the tree
    ''' double-click handler relies on that to ignore folders. uniqueId comes from ResourceFiles
    ''' through the nearest folder whose path matched, or from the file's own path; it is empty when
    ''' neither matched.
    ''' </summary>
    Private Structure ResTreeNodeInfo
        Public resFileInfo As FileInfo
        Public uniqueId As String
    End Structure
#End Region

#Region "Private Constants Declared in Forms"
    ''' <summary>
    ''' Counts of displayable files and of non-"_file" subfolders directly inside the top directory
    ''' of the last walk. Only the outermost AddChildNodes call writes them, and
    ''' PopulateTreeControl1 reads them to choose a tree style.
    ''' </summary>
    Private _noofRootFiles As Integer
    Private _noofRootDirs As Integer
    ''' <summary>
    ''' Lowercase extension, including the dot, of the latest file node added anywhere in the walk.
    ''' It is never cleared, so a refresh that adds no files leaves the value from the previous walk
    ''' in place.
    ''' </summary>
    Private _lastAddedNodeFileExt As String
#End Region

#Region "Private Class level objects Declared in Forms"
    ''' <summary>
    ''' These grids are created in code rather than in the designer. They are declared WithEvents so
    ''' that the Handles clauses below attach as soon as the Init methods assign them.
    ''' </summary>
    Private WithEvents _dataGridView1 As System.Windows.Forms.DataGridView
    Private WithEvents _dataGridView2 As System.Windows.Forms.DataGridView
    Private WithEvents _dataGridView3 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Created by InitTreeControl1. The add and delete handlers do not use this field; they fetch
    ''' the tree again as resRefSlidingTitleBar.Panel.Controls.Item(0).
    ''' </summary>
    Private WithEvents _treeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    ''' <summary>
    ''' Helper that gets a back reference to this control in Load. It fills the category buttons and
    ''' their paging, and it maps a category id or the root to a resource sub-path.
    ''' </summary>
    Private _category As Category
    Private _mdiForm As MDIParent1
    ''' <summary>
    ''' Snapshot of the ResourceFiles table, reloaded on each non-empty PopulateTreeControl1 call
    ''' and used to map a relative path (ResFilePath) to a UniqueID. It stays Nothing until a
    ''' category or Display All has populated the tree, so btnAddResource depends on that having
    ''' happened first.
    ''' </summary>
    Private _resFilesDataTable As DataTable
    ''' <summary>
    ''' Cached copy of SubsInfo from the subscription database. Load fills it, and a double-click
    ''' reloads it only after a successful activation. Bold styling, tree highlighting and
    ''' activation checks all read this cache, not the database.
    ''' </summary>
    Private _subsInfoDataTable As DataTable
    ''' <summary>
    ''' Relative path (from Application.StartupPath) last passed to PopulateTreeControl1. Every add
    ''' and delete handler builds its disk paths as StartupPath, this value and node text, joined by
    ''' backslashes.
    ''' </summary>
    Private _curResSubDirPath As String
    ''' <summary>
    ''' Set once in Load when the SubsVersion table exists, and never reset. When it is False, every
    ''' double-click opens the profile directly, and tree nodes get no subscription highlighting.
    ''' </summary>
    Private _isSubscriptionBased As Boolean
    ''' <summary>
    ''' Integer Tag of the category button clicked last. Display All leaves it unchanged.
    ''' </summary>
    Private _curCategory As Integer
    Private _curResource As String
#End Region

#Region "Public Event Declared in Forms"
    ''' <summary>
    ''' Raised once a profile may be opened, with the id and name taken from the row's ProfileInfo.
    ''' All three grids raise it through the same activation gate.
    ''' </summary>
    Public Event DoubleClickProfile(ByVal profileId As Integer, ByVal profileName As String)
#End Region

#Region "Public Properties Declared in Forms"
    ''' <summary>
    ''' Every profile, workflow and ResourceFiles query runs through DatabaseInst on this instance,
    ''' so it must be assigned before the control loads.
    ''' </summary>
    Public Property ImdFileInst() As clsIMDFile
        Get
            ImdFileInst = _imdFileInst
        End Get
        Set(ByVal value As clsIMDFile)
            _imdFileInst = value
        End Set
    End Property
    Private _imdFileInst As clsIMDFile
    ''' <summary>
    ''' The SubsInfo table is read from this instance in Load and again after each activation, so it
    ''' must also be assigned before Load.
    ''' </summary>
    Public Property SubsDbFileInst() As SubsDbFile
        Get
            SubsDbFileInst = _subsDbFileInst
        End Get
        Set(ByVal value As SubsDbFile)
            _subsDbFileInst = value
        End Set
    End Property
    Private _subsDbFileInst As SubsDbFile
    ''' <summary>
    ''' Used only by the double-click handlers, which read ActivationInst from it. That happens when
    ''' the product is subscription based and gbShowButton is off.
    ''' </summary>
    Public Property MdiForm() As MDIParent1
        Get
            MdiForm = _mdiForm
        End Get
        Set(ByVal value As MDIParent1)
            _mdiForm = value
        End Set
    End Property
#End Region

#Region "Private Methods Declared in Forms"
    ''' <summary>
    ''' The order matters. The subscription flag is set first, the grids and tree are created before
    ''' anything fills them, and SubsInfo is loaded before UpdateDataGridView1/2 because those look
    ''' up activation state in it. Any exception shows one message and skips every later step, which
    ''' can leave the category buttons or grids empty.
    ''' </summary>
    Private Sub FrontNavigator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The existence of this table is the only test for subscription mode.
            If _imdFileInst.DatabaseInst.CheckIfTableExists("SubsVersion") Then
                _isSubscriptionBased = True
            End If
            ' Back color
            Me.SplitContainer1.BackColor = Color.FromArgb(227, 231, 236)
            Me.SplitContainer2.BackColor = Color.FromArgb(227, 231, 236)
            Me.SplitContainer3.BackColor = Color.FromArgb(227, 231, 236)
            ' The four helper buttons start hidden. LinkLabel1 and LinkLabel2 toggle them, keyed
            ' on the link text.
            Me.displayAllButton.Visible = False
            Me.addToWfButton.Visible = False
            Me.expandAllButton.Visible = False
            Me.collapseAllButton.Visible = False

            ' The Init calls create and host the controls. The Update calls below assume these
            ' grids already exist and have their columns.
            Call Me.InitDataGridView1()
            Call Me.InitDataGridView2()
            Call Me.InitDataGridView3()
            Call Me.InitTreeControl1()

            Dim cmd As String
            ' The whole SubsInfo table is cached, so later lookups are in-memory DataTable.Select
            ' filters on UniqueID.
            cmd = "SELECT * FROM SubsInfo"
            _subsInfoDataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(cmd)

            ' Update the DataGridViews
            Call UpdateDataGridView1()
            ' Only the assessment and workflow grids are filled here. The category grid and the
            ' tree stay empty until a category button or Display All is clicked.
            Call UpdateDataGridView2()

            ' Init the category buttons
            _category = New Category
            _category.FrontNavigatorUC = Me  ' Assign the Front Navigator object to the category module
            _category.InitCategoryButtons()  ' Update the button arrays, load the info into them, set the page numbers etc.
            _category.UpdateCategoryPageNumbering()
            ' Update the Category buttons
            _category.UpdateCategoryButtonsInFrontNavigator(1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in FrontNavigator_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' The grid hosted in the assessment panel gets one text column. Its width is taken from the
    ''' grid's Width at the moment it is added, and the column does not follow later resizes.
    ''' </summary>
    Private Sub InitDataGridView1()
        _dataGridView1 = Me.CreateDataGridViewCommon()
        Me.assessmentSlidingTitleBar.Panel.Controls.Add(_dataGridView1)

        ' Add one column to the Data Grid View object
        Dim column As New System.Windows.Forms.DataGridViewTextBoxColumn
        ' Copies whatever width the docked grid has right after being added to the panel.
        column.Width = _dataGridView1.Width
        _dataGridView1.Columns.Add(column)
    End Sub
    ''' <summary>
    ''' The workflow grid has two columns. The first is 20 pixels wide and holds the "x" delete
    ''' marker, and the second holds the name. For example, a grid 240 pixels wide gives a name
    ''' column of 220. The context menu attached here supplies Remove from Workflow.
    ''' </summary>
    Private Sub InitDataGridView2()
        _dataGridView2 = Me.CreateDataGridViewCommon()
        Me.workflowSlidingTitleBar.Panel.Controls.Add(_dataGridView2)
        _dataGridView2.ContextMenuStrip = Me.ContextMenuStrip1
        ' Add two columns to the Data Grid View object
        Dim column As New System.Windows.Forms.DataGridViewTextBoxColumn
        Dim cellStyle As System.Windows.Forms.DataGridViewCellStyle
        column.Width = 20
        cellStyle = New System.Windows.Forms.DataGridViewCellStyle
        cellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column.DefaultCellStyle = cellStyle
        _dataGridView2.Columns.Add(column)

        column = New System.Windows.Forms.DataGridViewTextBoxColumn
        ' The width is computed once: grid width minus the 20-pixel marker column.
        column.Width = _dataGridView2.Width - 20
        _dataGridView2.Columns.Add(column)
    End Sub

    ''' <summary>
    ''' The category profile grid in the diagnostic panel, with one text column sized the same way
    ''' as the assessment grid.
    ''' </summary>
    Private Sub InitDataGridView3()
        _dataGridView3 = Me.CreateDataGridViewCommon()
        Me.clientProfileSlidingTitleBar.Panel.Controls.Add(_dataGridView3)

        ' Add one column to the Data Grid View object
        Dim column As New System.Windows.Forms.DataGridViewTextBoxColumn
        column.Width = _dataGridView3.Width
        _dataGridView3.Columns.Add(column)
    End Sub

    ''' <summary>
    ''' The tree must stay the first control added to this panel, because the add and delete
    ''' handlers cast Controls.Item(0) back to TreeControl.
    ''' </summary>
    Private Sub InitTreeControl1()
        _treeControl1 = Me.CreateTreeControl()
        Me.resRefSlidingTitleBar.Panel.Controls.Add(_treeControl1)
    End Sub

    ''' <summary>
    ''' Rebuilds the assessment grid from scratch. It lists non-hidden profiles that have a row in
    ''' InitialClientAssessment, in ascending ProfileOrder. A profile joined more than once appears
    ''' more than once.
    ''' </summary>
    Private Sub UpdateDataGridView1()

        Dim query As String
        Dim dt As DataTable
        Dim rowIndex As Integer
        Dim rows() As DataRow
        Dim j As Integer

        Try
            query = "SELECT Profile.ProfileID AS ProfileID, Profile.ProfileName AS ProfileName, Profile.UniqueID AS UniqueID FROM InitialClientAssessment "
            query = query & "INNER JOIN Profile "
            query = query & "ON InitialClientAssessment.ProfileID = Profile.ProfileID "
            query = query & "WHERE Profile.Hidden = False "
            query = query & "ORDER BY ProfileOrder ASC"
            dt = Me._imdFileInst.DatabaseInst.ExecuteReader(query)

            ' Clearing first makes each refresh replace the rows rather than append to them.
            _dataGridView1.Rows.Clear()
            ' ProfileInfo is a structure, so assigning it to a row's Tag boxes a copy. Reusing pi
            ' on the next pass does not change rows already filled.
            Dim pi As ProfileInfo
            For j = 0 To dt.Rows.Count - 1
                rowIndex = _dataGridView1.Rows.Add
                _dataGridView1.Rows(rowIndex).Cells(0).Value = dt.Rows(j)("ProfileName").ToString

                pi.profileId = CInt(dt.Rows(j)("ProfileID"))
                pi.profileName = dt.Rows(j)("ProfileName").ToString
                ' CStr on a DBNull UniqueID throws, which the Catch turns into one message box and
                ' stops filling the rest of the rows.
                pi.uniqueId = CStr(dt.Rows(j)("UniqueID"))
                _dataGridView1.Rows(rowIndex).Tag = pi
                ' Only the first SubsInfo row with a matching UniqueID is consulted. A profile
                ' with no SubsInfo row keeps the regular font.
                rows = _subsInfoDataTable.Select("UniqueID = '" & pi.uniqueId & "'")
                If rows.GetLength(0) > 0 Then
                    ' The name turns bold only when that row's Activated is true and gbShowButton
                    ' is false.
                    If rows(0)("Activated") And Not gbShowButton Then
                        Dim cellStyle As New DataGridViewCellStyle
                        ' A new bold Font is built for each highlighted row, based on the grid's
                        ' default cell font.
                        Dim font As New Drawing.Font(_dataGridView1.DefaultCellStyle.Font, FontStyle.Bold)
                        cellStyle.Font = font
                        _dataGridView1.Rows(rowIndex).Cells(0).Style = cellStyle
                    End If

                End If
            Next

            ' Clearing the selection after a refresh matters because the double-click handlers
            ' read SelectedCells rather than the clicked row.
            _dataGridView1.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateDataGridView1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Same rebuild as the assessment grid, but from ClientWorkFlow. Column 0 gets the "x" marker
    ''' and bold goes on the name in column 1.
    ''' </summary>
    Private Sub UpdateDataGridView2()
        Dim query As String
        Dim dt As DataTable
        Dim rowIndex As Integer
        Dim j As Integer
        Dim rows() As DataRow
        Try
            query = "SELECT Profile.ProfileID AS ProfileID, Profile.ProfileName AS ProfileName, Profile.UniqueID AS UniqueID FROM ClientWorkFlow "
            query = query & "INNER JOIN Profile "
            query = query & "ON ClientWorkFlow.ProfileID = Profile.ProfileID "
            query = query & "WHERE Profile.Hidden = False "
            query = query & "ORDER BY ProfileOrder ASC"
            dt = Me._imdFileInst.DatabaseInst.ExecuteReader(query)

            _dataGridView2.Rows.Clear()
            Dim pi As ProfileInfo
            For j = 0 To dt.Rows.Count - 1
                rowIndex = _dataGridView2.Rows.Add
                ' This marker is what the CellClick handler and the hand cursor in MouseMove
                ' respond to in column 0.
                _dataGridView2.Rows(rowIndex).Cells(0).Value = "x"
                _dataGridView2.Rows(rowIndex).Cells(1).Value = dt.Rows(j)("ProfileName").ToString
                pi.profileId = CInt(dt.Rows(j)("ProfileID"))
                pi.profileName = dt.Rows(j)("ProfileName").ToString
                pi.uniqueId = CStr(dt.Rows(j)("UniqueID"))
                _dataGridView2.Rows(rowIndex).Tag = pi
                rows = _subsInfoDataTable.Select("UniqueID = '" & pi.uniqueId & "'")
                If rows.GetLength(0) > 0 Then
                    If rows(0)("Activated") And Not gbShowButton Then
                        Dim cellStyle As New DataGridViewCellStyle
                        Dim font As New Drawing.Font(_dataGridView2.DefaultCellStyle.Font, FontStyle.Bold)
                        cellStyle.Font = font
                        _dataGridView2.Rows(rowIndex).Cells(1).Style = cellStyle
                    End If
                End If
            Next

            _dataGridView2.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateDataGridView2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the category grid. A categoryId of -1 (Display All) lists every non-hidden profile.
    ''' Any other value lists the profiles linked through ProfileCategory; for example, a button
    ''' with Tag 3 produces "WHERE ProfileCategory.CategoryID = 3 AND Profile.Hidden = False".
    ''' </summary>
    Private Sub UpdateDataGridView3(ByVal categoryId As Integer)

        Dim query As String
        Dim dt As DataTable
        Dim rowIndex As Integer
        Dim j As Integer
        Dim rows() As DataRow

        Try
            If categoryId = -1 Then
                ' SELECT * keeps Profile's own column names, so ProfileID, ProfileName and
                ' UniqueID resolve just as in the aliased join below.
                query = "SELECT * FROM Profile "
                query = query & "WHERE Profile.Hidden = False "
                query = query & "ORDER BY ProfileOrder ASC"
                dt = Me._imdFileInst.DatabaseInst.ExecuteReader(query)
            Else
                query = "SELECT Profile.ProfileID AS ProfileID, Profile.ProfileName AS ProfileName, Profile.UniqueID as UniqueID FROM ProfileCategory "
                query = query & "INNER JOIN Profile "
                query = query & "ON ProfileCategory.ProfileID = Profile.ProfileID "
                query = query & "WHERE ProfileCategory.CategoryID = " & categoryId & " AND Profile.Hidden = False "
                query = query & "ORDER BY ProfileOrder ASC"
                dt = Me._imdFileInst.DatabaseInst.ExecuteReader(query)
            End If
            _dataGridView3.Rows.Clear()
            Dim pi As ProfileInfo
            For j = 0 To dt.Rows.Count - 1
                rowIndex = _dataGridView3.Rows.Add
                _dataGridView3.Rows(rowIndex).Cells(0).Value = dt.Rows(j)("ProfileName").ToString
                pi.profileId = CInt(dt.Rows(j)("ProfileID"))
                pi.profileName = dt.Rows(j)("ProfileName").ToString
                pi.uniqueId = CStr(dt.Rows(j)("UniqueID"))
                _dataGridView3.Rows(rowIndex).Tag = pi
                rows = _subsInfoDataTable.Select("UniqueID = '" & pi.uniqueId & "'")
                If rows.GetLength(0) > 0 Then
                    ' Bold marks a profile whose SubsInfo row says Activated, unless gbShowButton
                    ' is set, the same as in the other two grids.
                    If rows(0)("Activated") And Not gbShowButton Then
                        Dim cellStyle As New DataGridViewCellStyle
                        Dim font As New Drawing.Font(_dataGridView3.DefaultCellStyle.Font, FontStyle.Bold)
                        cellStyle.Font = font
                        _dataGridView3.Rows(rowIndex).Cells(0).Style = cellStyle
                    End If

                End If

            Next
            _dataGridView3.ClearSelection()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateDataGridView3", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the resource tree for a folder given relative to StartupPath. It reloads
    ''' ResourceFiles, finds the folder's own UniqueID, walks the folder recursively, expands the
    ''' first top-level node and returns a style chosen from the top-level counts. If an exception
    ''' occurs, it returns the default TreeControlStyles value.
    ''' </summary>
    Private Function PopulateTreeControl1(ByVal resSubDirPath As String) As TreeControlStyles
        Dim retValue As TreeControlStyles

        Dim di As DirectoryInfo
        Dim resourcePath As String
        Dim cmd As String
        Dim rows() As DataRow
        Dim dirPath As String
        Try
            ' The path is recorded before the empty check. An empty path therefore still clears
            ' the tree and becomes the base the add and delete handlers combine with StartupPath.
            _curResSubDirPath = resSubDirPath
            _treeControl1.Nodes.Clear()
            If String.IsNullOrEmpty(resSubDirPath) = True Then
                ' This early return leaves the counters and _resFilesDataTable as the previous
                ' walk left them.
                Return TreeControlStyles.StandardPlain
            End If
            ' Path.Combine keeps a rooted resSubDirPath as given; otherwise the folder resolves
            ' under the application folder.
            di = My.Computer.FileSystem.GetDirectoryInfo(System.IO.Path.Combine(Application.StartupPath, resSubDirPath))
            cmd = "SELECT * FROM ResourceFiles"
            _resFilesDataTable = _imdFileInst.DatabaseInst.ExecuteReader(cmd)
            resourcePath = String.Empty
            ' Strips StartupPath plus one separator to get the relative path that ResourceFiles
            ' stores. For example, with StartupPath "C:\App" (6 characters),
            ' "C:\App\Res\Cat1".Substring(7) gives "Res\Cat1".
            dirPath = di.FullName.Substring(Application.StartupPath.Length + 1).Replace("/", "\")
            ' Single quotes are doubled because DataTable.Select filters delimit string literals
            ' with quotes.
            rows = _resFilesDataTable.Select("ResFilePath = '" & Replace(dirPath, "'", "''") & "'")
            ' If the folder itself is registered, its UniqueID is passed to every file and
            ' subfolder below. If it is empty, each item is looked up by its own relative path.
            If rows.GetLength(0) > 0 Then
                resourcePath = rows(0)("UniqueID").ToString()
            End If
            AddChildNodes(di, resourcePath)
            If _treeControl1.Nodes.Count > 0 Then
                ' Only the first top-level node is expanded; the rest stay collapsed.
                _treeControl1.GetFirstNode.Expand()
            End If

            ' Any top-level file gives HideAllButtons. Only folders gives HideExpandButtons.
            ' Nothing at all gives HideAllButtons again. For example, 0 files and 2 folders select
            ' HideExpandButtons.
            If _noofRootFiles > 0 And _noofRootDirs > 0 Then
                retValue = TreeControlStyles.HideAllButtons
            ElseIf _noofRootFiles > 0 And _noofRootDirs <= 0 Then
                retValue = TreeControlStyles.HideAllButtons
            ElseIf _noofRootFiles <= 0 And _noofRootDirs > 0 Then
                retValue = TreeControlStyles.HideExpandButtons
            Else
                retValue = TreeControlStyles.HideAllButtons
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        PopulateTreeControl1 = retValue
    End Function

    ''' <summary>
    ''' Recursive walk. It adds the displayable files of DirInfo first, then one node per subfolder,
    ''' and recurses into each subfolder. A ParentNode of Nothing means the call is placing
    ''' top-level nodes. The counts are kept in locals, so only that outermost call publishes them
    ''' to the fields.
    ''' </summary>
    Private Sub AddChildNodes(ByVal DirInfo As DirectoryInfo, ByVal uniqueId As String, Optional ByVal ParentNode As Node = Nothing)
        Dim noOfRootFiles As Integer
        Dim noOfRootDirs As Integer

        Dim i As Integer
        Dim SubDir() As DirectoryInfo
        Dim FilesInDir() As FileInfo
        Dim NewSubNode As Node
        Dim g2 As FileInfo
        Dim imgIndex As Integer
        Dim fileFullName As String
        Dim rows() As DataRow
        Dim sNode As Node = Nothing
        Dim resInfo As ResTreeNodeInfo
        Dim subDirUniqueId As String
        Dim resourceLocation As String
        Dim resSubDir As String

        ' Nodes appear in the order these calls return entries; nothing here sorts them.
        FilesInDir = DirInfo.GetFiles()
        SubDir = DirInfo.GetDirectories()

        ' Add the Files that are a parent of the node we called this function with
        If FilesInDir.Length > 0 Then
            For i = 0 To FilesInDir.Length - 1
                g2 = FilesInDir.GetValue(i)

                ' An index of -1 means "skip". Read-only files and unlisted extensions get no node
                ' and are not counted.
                imgIndex = -1
                If g2.IsReadOnly = False Then
                    fileFullName = Path.GetExtension(g2.FullName).ToLower
                    ' Maps an extension to an ImageList1 index, using the keys set in the
                    ' designer: 11 url.ico, 9 PDF.ico, 0 word.ico, 2 excel.ico, 10 powerpoint.ico,
                    ' 8 media2.ico, 14 document_gear.ico, 15 flash_player_32x32.jpg.
                    ' btnAddResource repeats this table and btnDelResource inverts it, so all
                    ' three must change together.
                    Select Case fileFullName
                        Case ".htm", ".html", ".url"
                            imgIndex = 11
                        Case ".pdf"
                            imgIndex = 9
                        Case ".doc", ".docx", ".rtf"
                            imgIndex = 0
                        Case ".xls", ".xlsx"
                            imgIndex = 2
                        Case ".ppt", ".pptx"
                            imgIndex = 10
                        Case ".wmv"
                            imgIndex = 8
                        Case ".exe"
                            imgIndex = 14
                        Case ".swf"
                            imgIndex = 15
                    End Select
                End If

                If imgIndex <> -1 Then
                    ' Counts files at this level of recursion only; nested calls keep their own
                    ' counts.
                    noOfRootFiles += 1

                    ' The node text drops the extension, so "Guide.pdf" shows as "Guide". The
                    ' delete handler takes the file from the node's Tag.
                    NewSubNode = New Node(Path.GetFileNameWithoutExtension(g2.Name))
                    NewSubNode.Image = ImageList1.Images(imgIndex)

                    resInfo.uniqueId = String.Empty
                    If String.IsNullOrEmpty(uniqueId) Then
                        ' Only when no ancestor folder supplied a UniqueID is the file's own
                        ' relative path looked up in ResourceFiles.
                        resSubDir = g2.FullName.Substring(Application.StartupPath.Length + 1).Replace("/", "\")
                        rows = _resFilesDataTable.Select("ResFilePath = '" & Replace(resSubDir, "'", "''") & "'")
                        If rows.GetLength(0) > 0 Then
                            resInfo.uniqueId = rows(0)("UniqueID").ToString()
                        End If
                    Else
                        resInfo.uniqueId = uniqueId
                    End If

                    resInfo.resFileInfo = g2
                    ' Only file nodes get a Tag. This is what lets the double-click handler open
                    ' files and ignore folders.
                    NewSubNode.Tag = resInfo

                    If ParentNode Is Nothing Then
                        _treeControl1.Nodes.Add(NewSubNode)
                    Else
                        ParentNode.Nodes.Add(NewSubNode)
                    End If

                    ' In subscription mode, with gbShowButton off, any file that has a UniqueID
                    ' gets a light blue background. It is also made bold when its SubsInfo row is
                    ' Activated.
                    If Not String.IsNullOrEmpty(resInfo.uniqueId) And Not gbShowButton And _isSubscriptionBased Then
                        NewSubNode.BackColor = Color.LightBlue
                        rows = _subsInfoDataTable.Select("UniqueID = '" & resInfo.uniqueId & "'")
                        If rows.GetLength(0) > 0 Then
                            If rows(0)("Activated") Then
                                NewSubNode.NodeFont = New Drawing.Font(NewSubNode.NodeFont, FontStyle.Bold)
                            End If
                        End If

                    End If
                    ' Save the last added node's file extension. This is important for
                    ' MSM.  All MSM resource folders should contain ONE MSM file only.
                    ' We will save the last item's FileName Extension
                    _lastAddedNodeFileExt = Path.GetExtension(g2.FullName).ToLower

                End If
            Next
        End If

        ' Subfolders are handled after all files, so within a parent the file nodes come before
        ' the folder nodes.
        For i = 0 To SubDir.Length - 1
            DirInfo = SubDir.GetValue(i)
            ' Skip Directories that contain pictures
            resourceLocation = String.Empty
            ' The test matches "_file" anywhere in the name, so a folder such as "Report_files" is
            ' skipped along with its whole subtree and is not counted.
            If DirInfo.Name.Contains("_file") = False Then
                noOfRootDirs += 1

                ' An inherited UniqueID takes priority; otherwise the subfolder's own relative
                ' path is looked up and passed down.
                If String.IsNullOrEmpty(uniqueId) Then
                    subDirUniqueId = DirInfo.FullName.Substring(Application.StartupPath.Length + 1).Replace("/", "\")
                    rows = _resFilesDataTable.Select("ResFilePath = '" & Replace(subDirUniqueId, "'", "''") & "'")
                    If rows.GetLength(0) > 0 Then
                        resourceLocation = rows(0)("UniqueID").ToString()
                    End If
                Else
                    resourceLocation = uniqueId
                End If

                ' Folder nodes get neither Image nor Tag. btnDelResource uses the missing Image to
                ' refuse folders.
                sNode = New Node(DirInfo.Name)
                If ParentNode Is Nothing Then
                    _treeControl1.Nodes.Add(sNode)
                Else
                    ParentNode.Nodes.Add(sNode)
                End If

                ' Recursion depth follows directory depth. The subfolder's resolved UniqueID
                ' becomes the inherited value for everything beneath it.
                Call AddChildNodes(DirInfo, resourceLocation, sNode)
            End If
        Next

        ' Only the top-level call writes the counts, so PopulateTreeControl1 sees counts for the
        ' root folder alone.
        If ParentNode Is Nothing Then
            _noofRootFiles = noOfRootFiles
            _noofRootDirs = noOfRootDirs
        End If
    End Sub

    ''' <summary>
    ''' Builds the common grid look: read-only, single selection, no headers or user resizing,
    ''' vertical scrolling only, and docked to fill its panel. On an exception it returns Nothing
    ''' after showing a message.
    ''' </summary>
    Private Function CreateDataGridViewCommon() As DataGridView
        Try
            Dim _dataGridView As New DataGridView
            With _dataGridView
                .BackgroundColor = Color.White
                .BorderStyle = BorderStyle.None
                .Dock = DockStyle.Fill
                .ColumnHeadersVisible = False
                .RowHeadersVisible = False
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .MultiSelect = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .ScrollBars = ScrollBars.Vertical
            End With
            CreateDataGridViewCommon = _dataGridView
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateDataGridViewCommon", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CreateDataGridViewCommon = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Creates the resource tree. HideAllButtons is its starting style. AutoEdit is off, so users
    ''' cannot rename nodes, which matters because node text is used to build disk paths. Horizontal
    ''' scrolling appears as needed.
    ''' </summary>
    Private Function CreateTreeControl() As TreeControl
        Try
            Dim treeControl As New Crownwood.DotNetMagic.Controls.TreeControl
            With treeControl
                .SetTreeControlStyle(TreeControlStyles.HideAllButtons)
                .BorderStyle = TreeBorderStyle.None
                .LineVisibility = LineBoxVisibility.None
                .AutoEdit = False
                .SelectMode = SelectMode.Line
                .Dock = DockStyle.Fill
                .IgnoreEnsureDisplayedH = True
                .HorizontalScrollbar = ScrollVisibility.Auto
            End With
            CreateTreeControl = treeControl
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateTreeControl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CreateTreeControl = Nothing
        End Try
    End Function

    ''' <summary>
    ''' A single click on the "x" column of a data row deletes the workflow entry after
    ''' confirmation. RowIndex &gt; -1 excludes the header row. The selection is cleared first, so
    ''' the row under the marker does not stay highlighted.
    ''' </summary>
    Private Sub _dataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _dataGridView2.CellClick
        Dim pi As ProfileInfo
        Dim rowIndex As Integer
        Dim msg As String

        If e.ColumnIndex = 0 And e.RowIndex > -1 Then
            _dataGridView2.ClearSelection()

            rowIndex = e.RowIndex

            pi = _dataGridView2.Rows(rowIndex).Tag
            msg = "Would you like to delete [" & pi.profileName & "] from ClientWorkflow?"

            If MessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' The grid is rebuilt only when the delete reported success; a failed delete
                ' leaves the rows as they are.
                If RemoveProfileFromClientWorkFlow(pi.profileId) Then
                    Call UpdateDataGridView2()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every ClientWorkFlow row for the profile. It returns True when no exception occurs,
    ''' even if no row matched, and False after showing the error.
    ''' </summary>
    Private Function RemoveProfileFromClientWorkFlow(ByVal profileId As Integer) As Boolean
        Try
            Dim cmd As String
            cmd = "DELETE FROM ClientWorkFlow WHERE ProfileID = " & profileId
            _imdFileInst.DatabaseInst.ExecuteNonQuery(cmd)
            RemoveProfileFromClientWorkFlow = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RemoveProfileFromClientWorkFlow", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            RemoveProfileFromClientWorkFlow = False
        End Try
    End Function

    ''' <summary>
    ''' Gate for opening a profile, with the checks in this order. If gbShowButton is set or the
    ''' product is not subscription based, it opens. An EnterpriseNetworked licence opens. A
    ''' Subscription licence that is currently Activated opens. Otherwise the profile's own SubsInfo
    ''' row decides: Activated opens, and anything else shows the activation dialog first.
    ''' </summary>
    Private Sub _dataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _dataGridView1.CellDoubleClick
        ' The row comes from the current selection, not from e. With nothing selected the
        ' double-click does nothing.
        If _dataGridView1.SelectedCells.Count = 0 Then Exit Sub

        Dim rowIndex As Integer = _dataGridView1.SelectedCells(0).RowIndex
        Dim pi As ProfileInfo = _dataGridView1.Rows(rowIndex).Tag
        Dim activationInst As ModuleActivationSingleForm
        Dim cmd As String
        Dim rows() As DataRow
        If gbShowButton Or Not _isSubscriptionBased Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        ElseIf _mdiForm.ActivationInst.MyProdInfo.CNType = BRADANOR_Product_Activation.clsActivation.CNAppType.EnterpriseNetworked Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        ElseIf _mdiForm.ActivationInst.MyProdInfo.CNType = BRADANOR_Product_Activation.clsActivation.CNAppType.Subscription AndAlso _mdiForm.ActivationInst.CurActivationStatus = BRADANOR_Product_Activation.clsActivation.ActivationResultStatus.Activated Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        Else
            ' The cached table is checked, so an activation done elsewhere is seen only after the
            ' cache is reloaded.
            rows = _subsInfoDataTable.Select("UniqueID = '" & pi.uniqueId & "'")
            If rows.GetLength(0) > 0 Then
                If rows(0)("Activated") Then
                    RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                Else
                    ' The dialog receives the profile's UniqueID and the kind "Profile", plus a
                    ' back reference to this control. ShowDialog blocks until it closes.
                    activationInst = New ModuleActivationSingleForm(pi.uniqueId, "Profile")
                    activationInst.FrontNavForm = Me
                    activationInst.ShowDialog()
                    ' The profile opens only if the dialog reports a fresh activation. Closing it
                    ' otherwise leaves the profile unopened.
                    If activationInst.JustActivated Then
                        cmd = "SELECT * FROM SubsInfo"
                        ' The SubsInfo cache is reloaded before raising the event, so later checks
                        ' in any grid see the new activation.
                        _subsInfoDataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(cmd)
                        RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                    End If
                End If
            Else
                ' A profile with no SubsInfo row at all goes through the same activation dialog as
                ' one whose row is not activated.
                activationInst = New ModuleActivationSingleForm(pi.uniqueId, "Profile")
                activationInst.FrontNavForm = Me
                activationInst.ShowDialog()
                If activationInst.JustActivated Then
                    cmd = "SELECT * FROM SubsInfo"
                    _subsInfoDataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(cmd)
                    RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same gate as the assessment grid, applied to workflow rows; the three handlers must be kept
    ''' identical. Double-clicking the "x" column also lands here after CellClick has cleared the
    ''' selection, so it exits at the first check.
    ''' </summary>
    Private Sub _dataGridView2_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _dataGridView2.CellDoubleClick
        If _dataGridView2.SelectedCells.Count = 0 Then Exit Sub

        Dim rowIndex As Integer = _dataGridView2.SelectedCells(0).RowIndex
        Dim pi As ProfileInfo = _dataGridView2.Rows(rowIndex).Tag
        Dim activationInst As ModuleActivationSingleForm
        Dim cmd As String
        Dim rows() As DataRow
        If gbShowButton Or Not _isSubscriptionBased Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        ElseIf _mdiForm.ActivationInst.MyProdInfo.CNType = BRADANOR_Product_Activation.clsActivation.CNAppType.EnterpriseNetworked Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        ElseIf _mdiForm.ActivationInst.MyProdInfo.CNType = BRADANOR_Product_Activation.clsActivation.CNAppType.Subscription AndAlso _mdiForm.ActivationInst.CurActivationStatus = BRADANOR_Product_Activation.clsActivation.ActivationResultStatus.Activated Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        Else
            rows = _subsInfoDataTable.Select("UniqueID = '" & pi.uniqueId & "'")
            If rows.GetLength(0) > 0 Then
                If rows(0)("Activated") Then
                    RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                Else
                    activationInst = New ModuleActivationSingleForm(pi.uniqueId, "Profile")
                    activationInst.FrontNavForm = Me
                    activationInst.ShowDialog()
                    If activationInst.JustActivated Then
                        cmd = "SELECT * FROM SubsInfo"
                        _subsInfoDataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(cmd)
                        RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                    End If
                End If
            Else
                activationInst = New ModuleActivationSingleForm(pi.uniqueId, "Profile")
                activationInst.FrontNavForm = Me
                activationInst.ShowDialog()
                If activationInst.JustActivated Then
                    cmd = "SELECT * FROM SubsInfo"
                    _subsInfoDataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(cmd)
                    RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same gate again for the category grid. It opens profiles listed by a category button or by
    ''' Display All.
    ''' </summary>
    Private Sub _dataGridView3_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _dataGridView3.CellDoubleClick
        If _dataGridView3.SelectedCells.Count = 0 Then Exit Sub

        Dim rowIndex As Integer = _dataGridView3.SelectedCells(0).RowIndex
        Dim pi As ProfileInfo = _dataGridView3.Rows(rowIndex).Tag
        Dim activationInst As ModuleActivationSingleForm
        Dim cmd As String
        Dim rows() As DataRow
        If gbShowButton Or Not _isSubscriptionBased Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        ElseIf _mdiForm.ActivationInst.MyProdInfo.CNType = BRADANOR_Product_Activation.clsActivation.CNAppType.EnterpriseNetworked Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        ElseIf _mdiForm.ActivationInst.MyProdInfo.CNType = BRADANOR_Product_Activation.clsActivation.CNAppType.Subscription AndAlso _mdiForm.ActivationInst.CurActivationStatus = BRADANOR_Product_Activation.clsActivation.ActivationResultStatus.Activated Then
            RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
        Else
            rows = _subsInfoDataTable.Select("UniqueID = '" & pi.uniqueId & "'")
            If rows.GetLength(0) > 0 Then
                If rows(0)("Activated") Then
                    RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                Else
                    activationInst = New ModuleActivationSingleForm(pi.uniqueId, "Profile")
                    activationInst.FrontNavForm = Me
                    activationInst.ShowDialog()
                    If activationInst.JustActivated Then
                        cmd = "SELECT * FROM SubsInfo"
                        _subsInfoDataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(cmd)
                        RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                    End If
                End If
            Else
                activationInst = New ModuleActivationSingleForm(pi.uniqueId, "Profile")
                activationInst.FrontNavForm = Me
                activationInst.ShowDialog()
                If activationInst.JustActivated Then
                    cmd = "SELECT * FROM SubsInfo"
                    _subsInfoDataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(cmd)
                    RaiseEvent DoubleClickProfile(pi.profileId, pi.profileName)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The link text itself holds the toggle state, compared without regard to case. Changing
    ''' either literal without changing the other breaks the toggle.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        If String.Compare(LinkLabel1.Text, "Show buttons", True) = 0 Then
            Me.LinkLabel1.Text = "Hide buttons"
            Me.displayAllButton.Visible = True
            Me.addToWfButton.Visible = True
        Else
            Me.LinkLabel1.Text = "Show buttons"
            Me.displayAllButton.Visible = False
            Me.addToWfButton.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same text-keyed toggle for the Expand All and Collapse All buttons above the resource tree.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        If String.Compare(Me.LinkLabel2.Text, "Show buttons", True) = 0 Then
            Me.LinkLabel2.Text = "Hide buttons"
            Me.expandAllButton.Visible = True
            Me.collapseAllButton.Visible = True

        Else
            Me.LinkLabel2.Text = "Show buttons"
            Me.expandAllButton.Visible = False
            Me.collapseAllButton.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Shows every profile and the resource root at once. It releases all four category buttons,
    ''' passes -1 to list every non-hidden profile, and rebuilds the tree from the root path that
    ''' Category returns.
    ''' </summary>
    Private Sub displayAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles displayAllButton.Click
        Me.category1Button.Pushed = False
        Me.category2Button.Pushed = False
        Me.category3Button.Pushed = False
        Me.category4Button.Pushed = False
        Call Me.UpdateDataGridView3(-1)

        Call Me.PopulateTreeControl1(_category.GetResourceRootDirPath(Me._imdFileInst.DatabaseInst))


    End Sub

    ''' <summary>
    ''' Adds the profile selected in the category grid to ClientWorkFlow, then rebuilds the workflow
    ''' grid. With no selection it asks the user to pick one.
    ''' </summary>
    Private Sub addToWfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addToWfButton.Click
        Dim profileInfo As ProfileInfo
        Dim dt As DataTable
        Dim rowIndex As Integer
        Dim query As String

        Try
            If _dataGridView3.SelectedCells.Count = 0 Then
                MessageBox.Show("Please, select one of the profiles in the above.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            rowIndex = _dataGridView3.SelectedCells(0).RowIndex
            profileInfo = _dataGridView3.Rows(rowIndex).Tag
            query = "SELECT * FROM ClientWorkFlow WHERE ProfileID = " & profileInfo.profileId
            dt = _imdFileInst.DatabaseInst.ExecuteReader(query)
            ' A profile already in the workflow is skipped silently, so this button never inserts
            ' a second row for the same ProfileID.
            If dt.Rows.Count > 0 Then Exit Sub

            ' The integer ProfileID is concatenated straight into the INSERT; no other column is
            ' filled.
            query = "INSERT INTO ClientWorkFlow (ProfileID) VALUES(" & profileInfo.profileId & ")"
            _imdFileInst.DatabaseInst.ExecuteNonQuery(query)

            Call Me.UpdateDataGridView2()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in addToWfButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub expandAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles expandAllButton.Click

        Me._treeControl1.ExpandAll()
    End Sub

    Private Sub collapseAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles collapseAllButton.Click
        Me._treeControl1.CollapseAll()
    End Sub

    ''' <summary>
    ''' One handler serves all four sliding title bars. Whenever a bar raises OpenChanged and
    ''' reports Open, its height is set to 10 while its width is kept. A bar that closes keeps its
    ''' size.
    ''' </summary>
    Private Sub assessmentSlidingTitleBar_OpenChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles assessmentSlidingTitleBar.OpenChanged, workflowSlidingTitleBar.OpenChanged, clientProfileSlidingTitleBar.OpenChanged, resRefSlidingTitleBar.OpenChanged
        Dim titleBar As SlidingTitleBar = DirectCast(sender, SlidingTitleBar)
        If titleBar.Open Then
            titleBar.Size = New Size(titleBar.Size.Width, 10)
        End If

    End Sub

    ''' <summary>
    ''' The context-menu path to the same delete as the "x" marker. It acts on the selected row
    ''' rather than the row under the mouse, and asks the user to select one when nothing is
    ''' selected.
    ''' </summary>
    Private Sub RemoveFromWorkflowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFromWorkflowToolStripMenuItem.Click
        If Me._dataGridView2.SelectedCells.Count = 0 Then
            MessageBox.Show("Please, select one of the profiles in the above.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim rowIndex As Integer = _dataGridView2.SelectedCells(0).RowIndex
        Dim pi As ProfileInfo = _dataGridView2.Rows(rowIndex).Tag
        Dim msg As String

        msg = "Would you like to delete [" & pi.profileName & "] from ClientWorkflow?"

        If MessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            If RemoveProfileFromClientWorkFlow(pi.profileId) Then
                Call UpdateDataGridView2()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the hand cursor only over data cells of the "x" column, the same area the CellClick
    ''' handler reacts to. Headers and the name column keep the arrow.
    ''' </summary>
    Private Sub _dataGridView2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _dataGridView2.MouseMove
        Dim hti As DataGridView.HitTestInfo
        hti = _dataGridView2.HitTest(e.X, e.Y)

        If hti.ColumnIndex = 0 Then
            If hti.RowIndex > -1 Then
                Me._dataGridView2.Cursor = Cursors.Hand
            Else
                Me._dataGridView2.Cursor = Cursors.Arrow
            End If
        Else
            Me._dataGridView2.Cursor = Cursors.Arrow
        End If
    End Sub


    ''' <summary>
    ''' The button's Tag must hold an integer category id, since CInt fails on anything else. The
    ''' Pushed flags make the four buttons behave like radio buttons. The category grid and the tree
    ''' are refreshed before _curCategory is stored.
    ''' </summary>
    Private Sub category1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles category1Button.Click
        Dim btn As ButtonWithStyle = DirectCast(sender, ButtonWithStyle)
        Me.category1Button.Pushed = True
        Me.category2Button.Pushed = False
        Me.category3Button.Pushed = False
        Me.category4Button.Pushed = False

        Call Me.UpdateDataGridView3(CInt(btn.Tag))
        Call Me.PopulateTreeControl1(_category.GetResourceSubPath(CInt(btn.Tag), _imdFileInst.DatabaseInst))
        _curCategory = CInt(btn.Tag)
    End Sub



    ''' <summary>
    ''' Same as the first category button. Only the Pushed flag that is set differs.
    ''' </summary>
    Private Sub category2Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles category2Button.Click
        Dim btn As ButtonWithStyle = DirectCast(sender, ButtonWithStyle)
        Me.category1Button.Pushed = False
        Me.category2Button.Pushed = True
        Me.category3Button.Pushed = False
        Me.category4Button.Pushed = False
        Call Me.UpdateDataGridView3(CInt(btn.Tag))


        Me.PopulateTreeControl1(_category.GetResourceSubPath(CInt(btn.Tag), _imdFileInst.DatabaseInst))
        _curCategory = CInt(btn.Tag)
    End Sub

    ''' <summary>
    ''' Same as the first category button. Its grid cell and Tag are whatever InitCategoryButtons
    ''' gave it.
    ''' </summary>
    Private Sub category3Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles category3Button.Click
        Dim btn As ButtonWithStyle = DirectCast(sender, ButtonWithStyle)
        Me.category1Button.Pushed = False
        Me.category2Button.Pushed = False
        Me.category3Button.Pushed = True
        Me.category4Button.Pushed = False
        Call Me.UpdateDataGridView3(CInt(btn.Tag))

        Me.PopulateTreeControl1(_category.GetResourceSubPath(CInt(btn.Tag), _imdFileInst.DatabaseInst))
        _curCategory = CInt(btn.Tag)
    End Sub

    ''' <summary>
    ''' Same as the first category button. All four handlers must stay in step.
    ''' </summary>
    Private Sub category4Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles category4Button.Click
        Dim btn As ButtonWithStyle = DirectCast(sender, ButtonWithStyle)
        Me.category1Button.Pushed = False
        Me.category2Button.Pushed = False
        Me.category3Button.Pushed = False
        Me.category4Button.Pushed = True

        Call Me.UpdateDataGridView3(CInt(btn.Tag))
        Me.PopulateTreeControl1(_category.GetResourceSubPath(CInt(btn.Tag), _imdFileInst.DatabaseInst))
        _curCategory = CInt(btn.Tag)
    End Sub


    ''' <summary>
    ''' Opens the selected file with the shell's default handler for its full path. Folder nodes
    ''' have no Tag and are ignored; a node whose file is gone makes OpenDocument throw on Windows.
    ''' </summary>
    Private Sub _treeControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _treeControl1.DoubleClick
        Dim resInfo As ResTreeNodeInfo
        Dim uid As String
        Dim resFileInfo As FileInfo
        If Not _treeControl1.SelectedNode Is Nothing Then
            If Not _treeControl1.SelectedNode.Tag Is Nothing Then
                resInfo = DirectCast(_treeControl1.SelectedNode.Tag, ResTreeNodeInfo)
                uid = resInfo.uniqueId
                resFileInfo = resInfo.resFileInfo
                OpenDocument(resFileInfo.FullName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a folder directly under the current resource path and adds a top-level node for it.
    ''' A blank or cancelled InputBox returns an empty string and aborts. Like the folder nodes from
    ''' AddChildNodes, the new node has no Image or Tag.
    ''' </summary>
    Private Sub btnAddSibling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSibling.Click
        Dim treeControl As TreeControl = DirectCast(resRefSlidingTitleBar.Panel.Controls.Item(0), TreeControl)
        Dim categoryName As String
        categoryName = InputBox("New Category", "Create New Category Resouces")
        If (categoryName.Trim() = "") Then
            Exit Sub
        End If

        Try

            ' The target path is StartupPath, then _curResSubDirPath, then the typed name, all
            ' joined with backslashes; a folder that already exists is reported rather than
            ' recreated.
            If (Directory.Exists(Application.StartupPath & "\" & _curResSubDirPath & "\" & categoryName)) Then
                MsgBox("Category is already exists.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If
            Directory.CreateDirectory(Application.StartupPath & "\" & _curResSubDirPath & "\" & categoryName)
            treeControl.Nodes.Add(New Node(categoryName))

        Catch ex As Exception
            MsgBox("Fail to create new category." & vbNewLine & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Copies a chosen file into a folder of the current resource tree and adds a node for it. The
    ''' folder is the selected node itself when that node is top level, otherwise the selected
    ''' node's parent. For example, selecting "Guide" under "Forms" copies into
    ''' StartupPath\_curResSubDirPath\Forms.
    ''' </summary>
    Private Sub btnAddResource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddResource.Click
        Dim treeControl As TreeControl = DirectCast(resRefSlidingTitleBar.Panel.Controls.Item(0), TreeControl)
        Dim directory As String = ""
        Dim imgIndex As Integer
        Dim openDlg As New OpenFileDialog

        Try
            If (treeControl.SelectedNode Is Nothing) Then
                MsgBox("Please select one of resource or category in the list.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If
            If treeControl.SelectedNode.Parent Is Nothing Then
                directory = Application.StartupPath & "\" & _curResSubDirPath & "\" & treeControl.SelectedNode.Text
            Else
                directory = Application.StartupPath & "\" & _curResSubDirPath & "\" & treeControl.SelectedNode.Parent.Text
            End If
            With openDlg
                If (.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                    If (.FileName.Trim() <> "") Then
                        Dim resFile As String = Path.GetFileName(.FileName)
                        ' File.Copy without overwrite throws when the name already exists, and the
                        ' Catch reports it as "Fail to add resources".
                        File.Copy(.FileName, directory & "\" & resFile)
                        Dim g2 As New System.IO.FileInfo(directory & "\" & resFile)
                        ' Uses the same extension table as AddChildNodes. A file with an unlisted
                        ' extension is still copied to disk but gets no node, and the tree walk
                        ' would skip it as well.
                        imgIndex = -1
                        If g2.IsReadOnly = False Then
                            Dim fileFullName As String = Path.GetExtension(g2.FullName).ToLower
                            Select Case fileFullName
                                Case ".htm", ".html", ".url"
                                    imgIndex = 11
                                Case ".pdf"
                                    imgIndex = 9
                                Case ".doc", ".docx", ".rtf"
                                    imgIndex = 0
                                Case ".xls", ".xlsx"
                                    imgIndex = 2
                                Case ".ppt", ".pptx"
                                    imgIndex = 10
                                Case ".wmv"
                                    imgIndex = 8
                                Case ".exe"
                                    imgIndex = 14
                                Case ".swf"
                                    imgIndex = 15
                            End Select
                        End If

                        If imgIndex <> -1 Then
                            Dim newNode As New Node(Path.GetFileNameWithoutExtension(g2.Name))
                            Dim resInfo As ResTreeNodeInfo
                            Dim rows() As DataRow
                            newNode.Image = ImageList1.Images(imgIndex)

                            resInfo.uniqueId = String.Empty
                            ' The UniqueID is looked up for _curResSubDirPath rather than for the
                            ' file's own path, and the new node gets no highlight or bold.
                            rows = _resFilesDataTable.Select("ResFilePath = '" & Replace(_curResSubDirPath, "'", "''") & "'")
                            If rows.GetLength(0) > 0 Then
                                resInfo.uniqueId = rows(0)("UniqueID").ToString()
                            End If

                            resInfo.resFileInfo = g2
                            newNode.Tag = resInfo

                            ' The node goes where the file was copied: under the selected
                            ' top-level node, or beside the selected node under its parent.
                            If treeControl.SelectedNode.Parent Is Nothing Then
                                treeControl.SelectedNode.Nodes.Add(newNode)
                            Else
                                treeControl.SelectedNode.Parent.Nodes.Add(newNode)
                            End If
                        End If
                    End If

                End If
            End With
        Catch ex As Exception
            MsgBox("Fail to add resources." & vbNewLine & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        End Try

        openDlg = Nothing
    End Sub

    ''' <summary>
    ''' Compares two bitmaps pixel by pixel over bmp1's size and returns False at the first
    ''' difference. A 16×16 icon costs at most 256 GetPixel pairs. Any exception, for example bmp2
    ''' being smaller, shows a message and returns False.
    ''' </summary>
    Private Function isSameImage(ByVal bmp1 As Bitmap, ByVal bmp2 As Bitmap, ByVal isRuntimeError As Boolean) As Boolean
        Dim retValue As Boolean = True
        Dim i As Integer
        Dim j As Integer

        Try
            isRuntimeError = False
            For i = 0 To bmp1.Width - 1
                For j = 0 To bmp1.Height - 1
                    If bmp1.GetPixel(i, j).Equals(bmp2.GetPixel(i, j)) = False Then
                        retValue = False
                        ' Exit Try leaves both loops at the first mismatch, with retValue already
                        ' False.
                        Exit Try
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Fail to comparing image icon." & vbNewLine & ex.Message)
            isRuntimeError = True
            retValue = False
        End Try

        isSameImage = retValue
    End Function


    ''' <summary>
    ''' Deletes the selected file and its node. Folder nodes, which have no Image, are refused. The
    ''' file is the one stored in the node's Tag; for a node without one, the disk path is rebuilt
    ''' from node text, and the extension is recovered by finding which ImageList1 icon the node
    ''' shows, then checking which candidate file exists.
    ''' </summary>
    Private Sub btnDelResource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelResource.Click
        Dim treeControl As TreeControl = DirectCast(resRefSlidingTitleBar.Panel.Controls.Item(0), TreeControl)
        Dim fileName As String = ""
        Dim extenstion As String
        Dim iconIndex As Integer
        Dim isRuntimeError As Boolean
        Dim node As Node
        Try
            If (treeControl.SelectedNode Is Nothing) Then
                MsgBox("Please select one of resource or category in the list.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If
            If treeControl.SelectedNode.Image Is Nothing Then
                MsgBox("Can remove category.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Only two depths are addressed: a top-level file directly under _curResSubDirPath, or
            ' a file inside the folder named by its parent's text.
            If treeControl.SelectedNode.Parent Is Nothing Then
                fileName = Application.StartupPath & "\" & _curResSubDirPath & "\" & treeControl.SelectedNode.Text
            Else
                fileName = Application.StartupPath & "\" & _curResSubDirPath & "\" & treeControl.SelectedNode.Parent.Text & "\" & treeControl.SelectedNode.Text
            End If

            ' ImageList returns a new Bitmap for each indexed access, so the node's icon is
            ' matched by pixels rather than by reference. The first equal icon wins.
            iconIndex = -1
            For i As Integer = 0 To ImageList1.Images.Count - 1
                isRuntimeError = False
                If isSameImage(treeControl.SelectedNode.Image, ImageList1.Images(i), isRuntimeError) Then
                    iconIndex = i
                    Exit For
                End If
                If isRuntimeError = True Then
                    Exit Sub
                End If
            Next

            ' A node whose icon matches none of the list images is left alone without a message.
            If iconIndex = -1 Then
                Exit Sub
            End If

            extenstion = ""
            ' Inverts the extension table. When one icon stands for several extensions, each
            ' candidate is probed on disk and the last one that exists wins. For example, if both
            ' Guide.doc and Guide.rtf exist, the probe gives Guide.rtf.
            Select Case iconIndex
                Case 11
                    If File.Exists(fileName & ".htm") Then
                        extenstion = ".htm"
                    End If
                    If File.Exists(fileName & ".html") Then
                        extenstion = ".html"
                    End If
                    If File.Exists(fileName & ".url") Then
                        extenstion = ".url"
                    End If

                Case 9
                    extenstion = ".pdf"
                Case 0
                    If File.Exists(fileName & ".doc") Then
                        extenstion = ".doc"
                    End If
                    If File.Exists(fileName & ".docx") Then
                        extenstion = ".docx"
                    End If
                    If File.Exists(fileName & ".rtf") Then
                        extenstion = ".rtf"
                    End If
                Case 2
                    If File.Exists(fileName & ".xls") Then
                        extenstion = ".xls"
                    End If
                    If File.Exists(fileName & ".xlsx") Then
                        extenstion = ".xlsx"
                    End If
                Case 10
                    If File.Exists(fileName & ".ppt") Then
                        extenstion = ".ppt"
                    End If
                    If File.Exists(fileName & ".pptx") Then
                        extenstion = ".pptx"
                    End If
                Case 8
                    extenstion = ".wmv"
                Case 14
                    extenstion = ".exe"
                Case 15
                    extenstion = ".swf"

            End Select

            ' The file deleted is the one the node was made for; the path rebuilt above is used only
            ' for a node without one. If no probe matched, the extension stays empty, and the
            ' existence check runs on the bare name.
            If treeControl.SelectedNode.Tag IsNot Nothing Then
                fileName = DirectCast(treeControl.SelectedNode.Tag, ResTreeNodeInfo).resFileInfo.FullName
            Else
                fileName = fileName & extenstion
            End If
            If Not File.Exists(fileName) Then
                MsgBox("File " & fileName & " is mising.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter keeps the file.
            If MsgBox("Do you want to remove " & treeControl.SelectedNode.Text & " from the list ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The file is removed from disk before the node leaves the tree. A failure in between
            ' leaves a node whose file is already gone.
            File.Delete(fileName)
            node = treeControl.SelectedNode
            ' The selection moves off the node before it is removed. A top-level node clears the
            ' selection, and a nested node selects its parent.
            If treeControl.SelectedNode.Parent Is Nothing Then
                treeControl.SelectedNode = Nothing
                treeControl.Nodes.Remove(node)
            Else
                treeControl.SelectedNode = treeControl.SelectedNode.Parent
                treeControl.SelectedNode.Nodes.Remove(node)
            End If

            treeControl.Refresh()

        Catch ex As Exception
            MsgBox("Fail to remove resources." & vbNewLine & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes an empty folder and its node. The path is always StartupPath, _curResSubDirPath and
    ''' the node's text, whatever the node's depth in the tree.
    ''' </summary>
    Private Sub btnDelCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelCategory.Click
        Dim treeControl As TreeControl = DirectCast(resRefSlidingTitleBar.Panel.Controls.Item(0), TreeControl)
        Dim fileName As String = ""
        Dim node As Node
        Try
            If (treeControl.SelectedNode Is Nothing) Then
                MsgBox("Please select one of resource or category in the list.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Emptiness is judged by the tree's child nodes, not by the disk. Directory.Delete
            ' without the recursive flag still throws when the folder holds files the tree does
            ' not show, such as read-only files or "_file" folders, and the Catch reports it.
            If treeControl.SelectedNode.Nodes.Count > 0 Then
                MsgBox("Can not remove selected category." & vbNewLine & "There is resource(s) under the category", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If

            fileName = Application.StartupPath & "\" & _curResSubDirPath & "\" & treeControl.SelectedNode.Text
            If Not Directory.Exists(fileName) Then
                MsgBox("Directory " & fileName & " is missing.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                Exit Sub
            End If
            If MsgBox("Do you want to remove " & treeControl.SelectedNode.Text & " from the list ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The folder is deleted before the node is removed, just as in the resource delete.
            Directory.Delete(fileName)
            node = treeControl.SelectedNode
            ' The selection is relocated before the node is removed: a nested node selects its
            ' parent; a top-level node selects its previous sibling, else its next sibling, else
            ' nothing.
            If Not treeControl.SelectedNode.Parent Is Nothing Then
                treeControl.SelectedNode = treeControl.SelectedNode.Parent
                treeControl.SelectedNode.Nodes.Remove(node)
                treeControl.Refresh()
            Else


                If Not treeControl.SelectedNode.PreviousNode Is Nothing Then
                    treeControl.SelectedNode = treeControl.SelectedNode.PreviousNode
                ElseIf Not treeControl.SelectedNode.NextNode Is Nothing Then
                    treeControl.SelectedNode = treeControl.SelectedNode.NextNode
                Else
                    treeControl.SelectedNode = Nothing

                End If
                treeControl.Nodes.Remove(node)
            End If

        Catch ex As Exception
            MsgBox("Fail to remove category." & vbNewLine & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        End Try

    End Sub

#End Region


End Class
