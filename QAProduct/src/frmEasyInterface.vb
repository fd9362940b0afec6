Imports System.IO
Imports System.Threading
Imports Crownwood.DotNetMagic.Controls


Public Class frmEasyInterface

    ''' <summary>
    ''' Raised to ask the host to open a form by name. NodeID carries the TreeNodes NodeID from a
    ''' section tree, -1 for the "Enter Main Window..." placeholder, and 0 from profile and tile
    ''' actions.
    ''' </summary>
    Public Event LaunchChildForm(ByVal FormName As String, ByVal NodeID As Integer)
    ''' <summary>
    ''' Raised instead of LaunchChildForm when a double-clicked tree's Name starts with "frmModule".
    ''' The whole tree is passed so the handler can read its SelectedNode, which is still set at
    ''' that moment because ClearSelection runs only after the event returns.
    ''' </summary>
    Public Event LaunchModuleForm(ByVal TreeCtrl As Crownwood.DotNetMagic.Controls.TreeControl)
    ''' <summary>
    ''' Raised on a single or double click of a profile node, and from the FrontNavigator's
    ''' DoubleClickProfile, with the ProfileID and the profile's text.
    ''' </summary>
    Public Event SelectedNodeChanged(ByVal profileId As Integer, ByVal profileName As String)

    ''' <summary>
    ''' Bars in the order they were created; that index alone decides each bar's cell in the
    ''' four-column grid laid out by Panel1_Resize and VScrollBar1_Scroll. Replaced on each
    ''' UpdateEasyInterface in profile or section mode.
    ''' </summary>
    Private m_ArrSlidTitleBar() As SlidingTitleBar

    ''' <summary>
    ''' Given through IMDFilePath; frmEasyInterface_Load opens the plan database from it, so it must
    ''' be set before the form loads.
    ''' </summary>
    Private m_IMDFilePath As String
    Private m_IMDFileInst As clsIMDFile
    ''' <summary>
    ''' Second database wrapper, holding the subscription tables; a new one is created on every
    ''' load.
    ''' </summary>
    Private _subsDbFileInst As SubsDbFile

    ''' <summary>
    ''' Created only by CreateSlidTitleBars when more than 12 bars exist and stays Nothing
    ''' otherwise, which Panel1_MouseWheel and Panel1_Resize test before touching it.
    ''' </summary>
    Private WithEvents VScrollBar1 As VScrollBar
    ''' <summary>
    ''' Last scroll offset in pixels, kept so Panel1_Resize can lay the bars out at the same offset
    ''' and put the scroll bar back at it.
    ''' </summary>
    Private eOldValue As Integer

    ''' <summary>
    ''' Set by Panel1_Resize from Panel1's size and read by the scroll, wheel and OpenChanged
    ''' handlers, so those assume a resize pass has already run.
    ''' </summary>
    Private SlidTitleBarWidth As Integer
    Private SlidTitleBarHeight As Integer
    ''' <summary>
    ''' Pixels above the first row of bars in the grid layout, before any scroll offset is taken
    ''' off.
    ''' </summary>
    Private m_TopMargin As Integer = 20

    ''' <summary>
    ''' Reused for both the Module1 and Module3 trees, so after CreateSlidTitleBars it refers to
    ''' whichever of them was built last.
    ''' </summary>
    Private m_RefMTreeCtrl As TreeControl
    Private m_WebRTreeCtrl As TreeControl
    ''' <summary>
    ''' Taken from MdiParent on load; many methods read profile, menu and activation state through
    ''' it, so the form must be hosted in an MDIParent1.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1
    Private m_ModuleName As String
    ''' <summary>
    ''' ProfileMode and NavigationMode together choose the screen: profile list (True, False),
    ''' picture tiles (False, True), or section and module bars (False, False). Both True matches no
    ''' branch in UpdateEasyInterface or Panel1_Resize, so Panel1 is left as it was.
    ''' </summary>
    Private m_ProfileMode As Boolean
    Private m_NavigationMode As Boolean

    ''' <summary>
    ''' Normal tile images, loaded by PopulateImages; the "a" set below holds the hover images that
    ''' the tile MouseMove handlers swap in.
    ''' </summary>
    Dim m_img1 As System.Drawing.Image
    Dim m_img2 As System.Drawing.Image
    Dim m_img3 As System.Drawing.Image
    Dim m_img4 As System.Drawing.Image
    Dim m_img5 As System.Drawing.Image
    Dim m_img6 As System.Drawing.Image
    Dim m_img7 As System.Drawing.Image

    Dim m_img1a As System.Drawing.Image
    Dim m_img2a As System.Drawing.Image
    Dim m_img3a As System.Drawing.Image
    Dim m_img4a As System.Drawing.Image
    Dim m_img5a As System.Drawing.Image
    Dim m_img6a As System.Drawing.Image
    Dim m_img7a As System.Drawing.Image

    Public Property NavigationMode() As Boolean
        Get
            Return m_NavigationMode
        End Get
        Set(ByVal value As Boolean)
            m_NavigationMode = value
        End Set
    End Property

    Public Property ProfileMode() As Boolean
        Get
            Return m_ProfileMode
        End Get
        Set(ByVal value As Boolean)
            m_ProfileMode = value
        End Set
    End Property

    Public WriteOnly Property ModuleName() As String
        Set(ByVal value As String)
            m_ModuleName = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form loads, since frmEasyInterface_Load builds the clsIMDFile from
    ''' this path.
    ''' </summary>
    Public WriteOnly Property IMDFilePath() As String
        Set(ByVal value As String)
            m_IMDFilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until frmEasyInterface_Load has run.
    ''' </summary>
    Public ReadOnly Property IMDFileInst() As clsIMDFile
        Get
            Return m_IMDFileInst
        End Get
    End Property

    Public ReadOnly Property SubsDbFileInst() As SubsDbFile
        Get
            Return _subsDbFileInst
        End Get
    End Property

    ''' <summary>
    ''' Runs once per enabling, since the tick turns the timer straight back off.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Builds one sliding bar per visible top-level plan section, each holding a one-level tree of
    ''' its visible child sections, then one bar per enabled module whose tree mirrors a resource
    ''' folder. Bars are added to Panel1 and returned in creation order. Returns Nothing when no
    ''' profile state applies, or on any error after showing its message.
    ''' </summary>
    Private Function CreateSlidTitleBars() As SlidingTitleBar()
        Dim nTitleBarCtr As Integer
        Dim DirInfo As DirectoryInfo
        Dim DataRowSel As DataRow
        Dim DataTblSel As DataTable
        Dim strFontFamily As String = "Microsoft Sans Serif"
        Dim nFont As Integer = 8
        ' Collects the bars in creation order; converted to a typed array on return.
        Dim SlidTitleBarsAL As New Collections.ArrayList
        Dim schSelQuery As String
        Dim schDataRowSelChild() As DataRow
        Dim schDataRowSelSubChild() As DataRow
        Dim nNodeID As Integer
        Dim strNodeName As String
        Dim nHideNode As Integer
        Dim nRow As Integer

        Try
            ' SelProfileID -1 reads the shared section list from TreeNodes. A positive ID reads
            ' that profile's rows from TreeNodesInst, which supply per-profile NodeOrder and
            ' Hidden, joined to TreeNodes for names and types. Zero or any other negative value
            ' builds nothing and returns Nothing, leaving Panel1 untouched.
            If m_MDIParent1Form.SelProfileID = -1 Then
                DataTblSel = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeOrder ASC")
            ElseIf m_MDIParent1Form.SelProfileID > 0 Then
                schSelQuery = "SELECT TreeNodesInst.NodeID AS NodeID, TreeNodesInst.NodeOrder AS NodeOrder, TreeNodesInst.Hidden AS Hidden, TreeNodes.NodeName AS NodeName, TreeNodes.NodeType AS NodeType, TreeNodes.PNodeID AS PNodeID, TreeNodes.NodeNameInst AS NodeNameInst FROM TreeNodesInst INNER JOIN TreeNodes ON TreeNodesInst.NodeID = TreeNodes.NodeID WHERE TreeNodesInst.ProfileID = " & m_MDIParent1Form.SelProfileID & " ORDER BY TreeNodesInst.NodeOrder"
                DataTblSel = m_IMDFileInst.DatabaseInst.ExecuteReader(schSelQuery)
            Else
                Return Nothing
            End If

            DataRowSel = Nothing

            Dim SlidingTitleBar1 As SlidingTitleBar
            Dim TreeCtrl1 As TreeControl
            Dim Node1 As Node
            Dim NodeName1 As String

            ' Top-level sections are rows with PNodeID 0 except the one named 'Available Sheets';
            ' the full table stays loaded so each parent's children are selected from it below
            ' without another query.
            schDataRowSelChild = DataTblSel.Select("NodeName <> 'Available Sheets' AND PNodeID = 0", "NodeOrder ASC")

            ' Clearing happens only after the query succeeded, so a failed read keeps the old bars
            ' on screen.
            ClearControlsinPanel1()

            If schDataRowSelChild.Length > 0 Then
                For nRow = 0 To schDataRowSelChild.GetUpperBound(0)
                    DataRowSel = schDataRowSelChild(nRow)
                    nNodeID = DataRowSel.Item("NodeID")
                    strNodeName = DataRowSel.Item("NodeName")
                    ' A null Hidden counts as visible; any non-zero value hides the section
                    ' together with its whole bar.
                    If IsDBNull(DataRowSel.Item("Hidden")) = False Then nHideNode = DataRowSel.Item("Hidden") Else nHideNode = 0
                    If nHideNode = 0 Then
                        SlidingTitleBar1 = New SlidingTitleBar
                        SlidingTitleBar1.Text = strNodeName
                        SlidingTitleBar1.Panel.BackColor = Color.White
                        SlidingTitleBar1.SlideOnHover = False

                        TreeCtrl1 = New TreeControl
                        TreeCtrl1.SetTreeControlStyle(TreeControlStyles.ArrowsText)
                        TreeCtrl1.BorderStyle = TreeBorderStyle.None
                        TreeCtrl1.AutoEdit = False
                        TreeCtrl1.LineVisibility = LineBoxVisibility.None
                        TreeCtrl1.Dock = DockStyle.Fill
                        SlidingTitleBar1.Panel.Controls.Add(TreeCtrl1)
                        TreeCtrl1.Nodes.Clear()

                        ' Only direct children are shown; grandchildren are not walked. Example:
                        ' parent NodeID 7 selects the rows with PNodeID = 7, sorted by NodeOrder.
                        schDataRowSelSubChild = DataTblSel.Select("PNodeID = " & nNodeID.ToString, "NodeOrder ASC")
                        For i As Integer = 0 To schDataRowSelSubChild.GetUpperBound(0)
                            DataRowSel = schDataRowSelSubChild(i)

                            If IsDBNull(DataRowSel.Item("Hidden")) = False Then nHideNode = DataRowSel.Item("Hidden") Else nHideNode = 0
                            If nHideNode = 0 Then

                                ' The instance name wins when present, and a null or empty
                                ' NodeNameInst falls back to NodeName. Example: NodeName "Market"
                                ' with NodeNameInst "Target Market" shows "Target Market".
                                If IsDBNull(DataRowSel.Item("NodeNameInst")) Then
                                    NodeName1 = DataRowSel.Item("NodeName")
                                ElseIf String.IsNullOrEmpty(DataRowSel.Item("NodeNameInst")) = True Then
                                    NodeName1 = DataRowSel.Item("NodeName")
                                Else
                                    NodeName1 = DataRowSel.Item("NodeNameInst")
                                End If

                                Node1 = New Node(NodeName1)

                                ' Node type "WS", in any letter case, gets imageList image 1;
                                ' every other type gets image 6.
                                If DataRowSel.Item("NodeType").ToString.ToUpper = "WS" Then
                                    Node1.Image = imageList.Images(1)
                                Else
                                    Node1.Image = imageList.Images(6) ' Not editable
                                End If
                                Node1.NodeFont = New Font(strFontFamily, nFont)
                                ' The NodeID stored in Tag is what TreeControl_DoubleClick passes
                                ' on with LaunchChildForm("WriteThePlan", ...).
                                Node1.Tag = DataRowSel.Item("NodeID")
                                TreeCtrl1.Nodes.Add(Node1)
                            End If
                        Next 'Children

                        ' The tree has no Name, so TreeControl_DoubleClick treats it as a section
                        ' tree.
                        AddHandler TreeCtrl1.DoubleClick, AddressOf TreeControl_DoubleClick
                        AddHandler SlidingTitleBar1.OpenChanged, AddressOf SlidTitleBar_OpenChanged
                        Panel1.Controls.Add(SlidingTitleBar1)
                        SlidTitleBarsAL.Add(SlidingTitleBar1)
                        nTitleBarCtr += 1
                    End If
                Next 'Parents
            Else
                ' Reached only when no top-level rows exist at all: a single untitled bar with an
                ' "Enter Main Window..." node tagged -1 stands in. Rows that exist but are all
                ' hidden produce neither bars nor this placeholder.
                SlidingTitleBar1 = New SlidingTitleBar
                SlidingTitleBar1.Text = ""
                SlidingTitleBar1.Panel.BackColor = Color.White
                SlidingTitleBar1.SlideOnHover = False

                TreeCtrl1 = New TreeControl
                TreeCtrl1.SetTreeControlStyle(TreeControlStyles.ArrowsText)
                TreeCtrl1.BorderStyle = TreeBorderStyle.None
                TreeCtrl1.AutoEdit = False
                TreeCtrl1.LineVisibility = LineBoxVisibility.None
                TreeCtrl1.Dock = DockStyle.Fill
                SlidingTitleBar1.Panel.Controls.Add(TreeCtrl1)
                TreeCtrl1.Nodes.Clear()

                Node1 = New Node("Enter Main Window...")
                Node1.Image = imageList.Images(6)
                Node1.NodeFont = New Font(strFontFamily, nFont)
                Node1.Tag = -1
                TreeCtrl1.Nodes.Add(Node1)

                AddHandler TreeCtrl1.DoubleClick, AddressOf TreeControl_DoubleClick
                AddHandler SlidingTitleBar1.OpenChanged, AddressOf SlidTitleBar_OpenChanged
                Panel1.Controls.Add(SlidingTitleBar1)
                SlidTitleBarsAL.Add(SlidingTitleBar1)
                nTitleBarCtr += 1
            End If

            ' Each module bar appears only when CheckIfVisibleOrNot approves the matching menu
            ' item's text; its title comes from the module's toolbar button.
            If m_MDIParent1Form.CheckIfVisibleOrNot(m_MDIParent1Form.Module1ToolStripMenuItem.Text) = True Then
                SlidingTitleBar1 = New SlidingTitleBar
                SlidingTitleBar1.Text = m_MDIParent1Form.Module1ToolStripButton.Text
                SlidingTitleBar1.Panel.BackColor = Color.White
                SlidingTitleBar1.SlideOnHover = False

                m_RefMTreeCtrl = New TreeControl
                ' The "frmModule" prefix routes double clicks on this tree to LaunchModuleForm
                ' instead of LaunchChildForm.
                m_RefMTreeCtrl.Name = "frmModule1"
                m_RefMTreeCtrl.SetTreeControlStyle(TreeControlStyles.ArrowsText)
                m_RefMTreeCtrl.BorderStyle = TreeBorderStyle.None
                m_RefMTreeCtrl.AutoEdit = False
                m_RefMTreeCtrl.LineVisibility = LineBoxVisibility.None

                m_RefMTreeCtrl.Dock = DockStyle.Fill
                SlidingTitleBar1.Panel.Controls.Add(m_RefMTreeCtrl)
                m_RefMTreeCtrl.Nodes.Clear()


                ' The tree mirrors TraRes\Module1 under the application's startup folder and is
                ' read afresh on every rebuild.
                DirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\TraRes\Module1")
                AddChildNodes2(m_RefMTreeCtrl, DirInfo)
                AddHandler m_RefMTreeCtrl.DoubleClick, AddressOf TreeControl_DoubleClick

                AddHandler SlidingTitleBar1.OpenChanged, AddressOf SlidTitleBar_OpenChanged
                Panel1.Controls.Add(SlidingTitleBar1)
                SlidTitleBarsAL.Add(SlidingTitleBar1)
                nTitleBarCtr += 1
            End If
            If m_MDIParent1Form.CheckIfVisibleOrNot(m_MDIParent1Form.Module2ToolStripMenuItem.Text) = True Then
                SlidingTitleBar1 = New SlidingTitleBar
                SlidingTitleBar1.Text = m_MDIParent1Form.Module2ToolStripButton.Text
                SlidingTitleBar1.Panel.BackColor = Color.White
                SlidingTitleBar1.SlideOnHover = False

                m_WebRTreeCtrl = New TreeControl
                m_WebRTreeCtrl.Name = "frmModule2"
                ' Module2's tree uses TextOnly style, unlike the other two module trees.
                m_WebRTreeCtrl.SetTreeControlStyle(TreeControlStyles.TextOnly)
                m_WebRTreeCtrl.BorderStyle = TreeBorderStyle.None
                m_WebRTreeCtrl.AutoEdit = False
                m_WebRTreeCtrl.LineVisibility = LineBoxVisibility.None

                m_WebRTreeCtrl.Dock = DockStyle.Fill
                SlidingTitleBar1.Panel.Controls.Add(m_WebRTreeCtrl)
                m_WebRTreeCtrl.Nodes.Clear()

                DirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\TraRes\Module2")
                AddChildNodes2(m_WebRTreeCtrl, DirInfo)
                AddHandler m_WebRTreeCtrl.DoubleClick, AddressOf TreeControl_DoubleClick

                AddHandler SlidingTitleBar1.OpenChanged, AddressOf SlidTitleBar_OpenChanged
                Panel1.Controls.Add(SlidingTitleBar1)
                SlidTitleBarsAL.Add(SlidingTitleBar1)
                nTitleBarCtr += 1
            End If
            If m_MDIParent1Form.CheckIfVisibleOrNot(m_MDIParent1Form.Module3ToolStripMenuItem.Text) = True Then
                SlidingTitleBar1 = New SlidingTitleBar
                SlidingTitleBar1.Text = m_MDIParent1Form.Module3ToolStripButton.Text
                SlidingTitleBar1.Panel.BackColor = Color.White
                SlidingTitleBar1.SlideOnHover = False

                m_RefMTreeCtrl = New TreeControl
                m_RefMTreeCtrl.Name = "frmModule3"
                m_RefMTreeCtrl.SetTreeControlStyle(TreeControlStyles.ArrowsText)
                m_RefMTreeCtrl.BorderStyle = TreeBorderStyle.None
                m_RefMTreeCtrl.AutoEdit = False
                m_RefMTreeCtrl.LineVisibility = LineBoxVisibility.None

                m_RefMTreeCtrl.Dock = DockStyle.Fill
                SlidingTitleBar1.Panel.Controls.Add(m_RefMTreeCtrl)
                m_RefMTreeCtrl.Nodes.Clear()


                DirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\TraRes\Module3")
                AddChildNodes2(m_RefMTreeCtrl, DirInfo)
                AddHandler m_RefMTreeCtrl.DoubleClick, AddressOf TreeControl_DoubleClick

                AddHandler SlidingTitleBar1.OpenChanged, AddressOf SlidTitleBar_OpenChanged
                Panel1.Controls.Add(SlidingTitleBar1)
                SlidTitleBarsAL.Add(SlidingTitleBar1)
                nTitleBarCtr += 1
            End If


            ' Panel1_Resize fits at most three rows of four bars once there are more than 8 bars,
            ' so past 12 a scroll bar is docked at the right. Example: 13 bars fill rows 0 to 3.
            If nTitleBarCtr > 12 Then
                VScrollBar1 = New VScrollBar
                VScrollBar1.Dock = DockStyle.Right
                Panel1.Controls.Add(VScrollBar1)

            End If

            ' SlidTitleBarsAL is created at its declaration, so this test always passes.
            If SlidTitleBarsAL IsNot Nothing Then
                Return SlidTitleBarsAL.ToArray(GetType(SlidingTitleBar))
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateSlidTitleBars", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the single "Profiles" bar for non-CN products: the PictureBox1 taken from a new Form2
    ''' beside a tree of visible profiles in ProfileOrder. The node matching SelProfileID is
    ''' reselected and focused in Finally, so returning to this screen keeps the current profile
    ''' highlighted.
    ''' </summary>
    Private Function CreateProfileSlidTitleBar() As SlidingTitleBar()
        Dim strFontFamily As String
        Dim nFont As Integer
        Dim DataRowSel As DataRow
        Dim DataTblSel As DataTable
        Dim treeCtrl1 As TreeControl = Nothing
        Dim selectedNode As Node = Nothing

        Try
            strFontFamily = "Tahoma"
            nFont = 8
            Dim SlidTitleBarsAL As New Collections.ArrayList

            Dim SlidingTitleBar1 As SlidingTitleBar
            Dim node1 As Node
            Dim form2 As Form2
            Dim pChangesTaken As String

            ClearControlsinPanel1()

            SlidingTitleBar1 = New SlidingTitleBar
            SlidingTitleBar1.Text = "Profiles"
            SlidingTitleBar1.Panel.BackColor = Color.FromArgb(191, 219, 255)
            SlidingTitleBar1.SlideOnHover = False
            form2 = New Form2
            ' Adding the PictureBox to this panel moves it out of Form2. Panel1_Resize later finds
            ' it by the name "PictureBox1" and the tree by "TreeControl", so both names must stay
            ' as they are.
            SlidingTitleBar1.Panel.Controls.Add(form2.PictureBox1)
            treeCtrl1 = New TreeControl
            treeCtrl1.Name = "TreeControl"
            treeCtrl1.SetTreeControlStyle(TreeControlStyles.ArrowsText)
            treeCtrl1.BorderStyle = TreeBorderStyle.None
            treeCtrl1.AutoEdit = False
            treeCtrl1.LineVisibility = LineBoxVisibility.None
            SlidingTitleBar1.Panel.Controls.Add(treeCtrl1)

            Panel1.Controls.Add(SlidingTitleBar1)
            SlidTitleBarsAL.Add(SlidingTitleBar1)

            treeCtrl1.Nodes.Clear()


            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") = True Then

                ' ActiveProfiles from the product activation info limits which profiles a CN
                ' product lists.
                pChangesTaken = m_MDIParent1Form.ActivationInst.MyProdInfo.ActiveProfiles
                DataTblSel = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder ASC")
                For nRow As Integer = 0 To DataTblSel.Rows.Count - 1
                    DataRowSel = DataTblSel.Rows(nRow)

                    ' Only rows whose Hidden is False are listed.
                    If Not DataRowSel.Item("Hidden") Then
                        If gbProdType = ProductType.CN Then
                            ' For CN, an empty ActiveProfiles lists every visible profile;
                            ' otherwise a profile is listed only when its UniqueID is non-empty
                            ' and appears, ignoring case, inside the ActiveProfiles text. Example:
                            ' ActiveProfiles "P1;P2" lists a profile whose UniqueID is "p2".
                            If Not String.IsNullOrEmpty(pChangesTaken) Then
                                If Not String.IsNullOrEmpty((DataRowSel.Item("UniqueID").ToString())) Then
                                    If pChangesTaken.ToLower.Contains(DataRowSel.Item("UniqueID").ToString().ToLower()) Then
                                        node1 = New Node(DataRowSel.Item("ProfileName"))
                                        node1.Image = ImageList4.Images(0)
                                        node1.NodeFont = New Font(strFontFamily, nFont)
                                        ' Tag holds the ProfileID that the click handlers pass on
                                        ' through SelectedNodeChanged.
                                        node1.Tag = DataRowSel.Item("ProfileID")
                                        treeCtrl1.Nodes.Add(node1)
                                        ' Remembered so the Finally block can select it once the
                                        ' tree is complete.
                                        If (m_MDIParent1Form.SelProfileID = node1.Tag) Then
                                            selectedNode = node1
                                        End If

                                    End If
                                End If
                            Else
                                node1 = New Node(DataRowSel.Item("ProfileName"))
                                node1.Image = ImageList4.Images(0)
                                node1.NodeFont = New Font(strFontFamily, nFont)
                                node1.Tag = DataRowSel.Item("ProfileID")
                                treeCtrl1.Nodes.Add(node1)
                                If (m_MDIParent1Form.SelProfileID = node1.Tag) Then
                                    selectedNode = node1
                                End If
                            End If

                        Else
                            node1 = New Node(DataRowSel.Item("ProfileName"))
                            node1.Image = ImageList4.Images(0)
                            node1.NodeFont = New Font(strFontFamily, nFont)
                            node1.Tag = DataRowSel.Item("ProfileID")
                            treeCtrl1.Nodes.Add(node1)
                            If (m_MDIParent1Form.SelProfileID = node1.Tag) Then
                                selectedNode = node1
                            End If

                        End If

                    End If
                Next

            End If
            ' Click only reports the selection; double click also asks for the next screen.
            AddHandler treeCtrl1.Click, AddressOf Me.TreeControl_Prof_Click
            AddHandler treeCtrl1.DoubleClick, AddressOf Me.TreeControl_Prof_DoubleClick

            'Do Not dispose here!!

            If SlidTitleBarsAL IsNot Nothing Then
                Return SlidTitleBarsAL.ToArray(GetType(SlidingTitleBar))
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateProfileSlidTitleBar", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        Finally
            ' Runs after both success and failure; clearing first means that when no node matches
            ' SelProfileID nothing is left selected.
            treeCtrl1.ClearSelection()
            If selectedNode IsNot Nothing Then
                selectedNode.Select()
                treeCtrl1.Focus()
            End If
        End Try
    End Function

    ''' <summary>
    ''' CN version of the profile screen: a single "Profiles" bar hosting a FrontNavigator that is
    ''' handed the MDI parent and both database wrappers. Its double-click event goes through
    ''' Profile_DoubleClicked, so the rest of the application sees the same events as from the plain
    ''' profile tree.
    ''' </summary>
    Private Function CreateProfileSlidTitleBarForCN() As SlidingTitleBar()
        Dim strFontFamily As String
        Dim nFont As Integer
        Dim navigator As FrontNavigator = Nothing

        Try
            strFontFamily = "Tahoma"
            nFont = 8
            Dim SlidTitleBarsAL As New Collections.ArrayList

            Dim SlidingTitleBar1 As SlidingTitleBar

            ClearControlsinPanel1()

            SlidingTitleBar1 = New SlidingTitleBar
            SlidingTitleBar1.Text = "Profiles"
            ' gbShowButton marks the bar title with " [AuthorMode]".
            If gbShowButton Then
                SlidingTitleBar1.Text += " [AuthorMode]"
            End If
            SlidingTitleBar1.Panel.BackColor = Color.FromArgb(191, 219, 255)
            SlidingTitleBar1.SlideOnHover = False

            navigator = New FrontNavigator()
            navigator.MdiForm = CType(MdiParent, MDIParent1)
            navigator.ImdFileInst = m_IMDFileInst
            navigator.SubsDbFileInst = _subsDbFileInst
            navigator.Dock = DockStyle.Fill
            AddHandler navigator.DoubleClickProfile, AddressOf Profile_DoubleClicked

            With SlidingTitleBar1
                ' The bar takes the navigator's size before the navigator is docked to fill it; in
                ' CN profile mode Panel1_Resize only centres the bar, so this size is final.
                .Size = navigator.Size
                .Panel.Controls.Add(navigator)
            End With

            Panel1.Controls.Add(SlidingTitleBar1)
            SlidTitleBarsAL.Add(SlidingTitleBar1)

            'Do Not dispose here!!

            If SlidTitleBarsAL IsNot Nothing Then
                Return SlidTitleBarsAL.ToArray(GetType(SlidingTitleBar))
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in CreateProfileSlidTitleBarForCN", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing
        Finally
            navigator.Focus()
        End Try
    End Function

    ''' <summary>
    ''' Reports the chosen profile first, then asks either for the plan writer directly or for this
    ''' screen again, depending on the SkipEasyInterface table.
    ''' </summary>
    Private Sub Profile_DoubleClicked(ByVal profileId As Integer, ByVal profileName As String)
        RaiseEvent SelectedNodeChanged(profileId, profileName)
        If DoesSkipEasyInterface() Then
            RaiseEvent LaunchChildForm("WriteThePlan", 0)
        Else
            RaiseEvent LaunchChildForm("frmEasyInterface", 0)
        End If
    End Sub

    ''' <summary>
    ''' Opening a bar restores it to the current grid cell height; a closing bar keeps whatever
    ''' height the control collapses it to.
    ''' </summary>
    Private Sub SlidTitleBar_OpenChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim SlidTitleBar As SlidingTitleBar = sender
        If SlidTitleBar.Open = True Then
            SlidTitleBar.Size = New Size(SlidTitleBar.Size.Width, Me.SlidTitleBarHeight)
        End If
    End Sub

    ''' <summary>
    ''' Section trees (no Name, or any Name not starting with "frmModule") raise
    ''' LaunchChildForm("WriteThePlan") with the node's Tag; module trees raise LaunchModuleForm
    ''' with the tree itself. Nodes without a Tag, such as folder nodes in module trees, do nothing.
    ''' </summary>
    Private Sub TreeControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim treeControl1 As TreeControl = CType(sender, TreeControl)

        If treeControl1.SelectedNode IsNot Nothing Then
            If treeControl1.SelectedNode.Tag IsNot Nothing Then
                If String.IsNullOrEmpty(treeControl1.Name) Then
                    RaiseEvent LaunchChildForm("WriteThePlan", treeControl1.SelectedNode.Tag)
                ElseIf treeControl1.Name.StartsWith("frmModule") Then
                    RaiseEvent LaunchModuleForm(treeControl1)
                Else
                    RaiseEvent LaunchChildForm("WriteThePlan", treeControl1.SelectedNode.Tag)
                End If
            End If
        End If


        ' Clearing after the event means a further double click needs a fresh selection, so a
        ' stale node is never reopened.
        treeControl1.ClearSelection()

    End Sub
    ''' <summary>
    ''' Tag goes into the Integer parameter, so nodes in this tree must hold a ProfileID.
    ''' </summary>
    Private Sub TreeControl_Prof_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim treeControl1 As TreeControl = CType(sender, TreeControl)
        If treeControl1.SelectedNode IsNot Nothing Then
            RaiseEvent SelectedNodeChanged(treeControl1.SelectedNode.Tag, treeControl1.SelectedNode.Text)
        End If
    End Sub

    ''' <summary>
    ''' Reports the profile like the single click, then requests a screen chosen by
    ''' DoesSkipEasyInterface.
    ''' </summary>
    Private Sub TreeControl_Prof_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim treeControl1 As TreeControl = CType(sender, TreeControl)

        If treeControl1.SelectedNode IsNot Nothing Then
            If treeControl1.SelectedNode.Tag IsNot Nothing Then
                RaiseEvent SelectedNodeChanged(treeControl1.SelectedNode.Tag, treeControl1.SelectedNode.Text)

                If DoesSkipEasyInterface() Then
                    RaiseEvent LaunchChildForm("WriteThePlan", 0)
                Else
                    RaiseEvent LaunchChildForm("frmEasyInterface", 0)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' True only when a SkipEasyInterface table exists, has at least one row, and that first row's
    ''' Skip value is true. A missing table, an empty table or an error gives False, the error also
    ''' showing a message.
    ''' </summary>
    Private Function DoesSkipEasyInterface() As Boolean
        Try

            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("SkipEasyInterface") = True Then
                Dim DataTblSel As DataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM SkipEasyInterface")
                If DataTblSel.Rows.Count > 0 Then
                    Dim DataRowSel As DataRow = DataTblSel.Rows(0)
                    If DataRowSel.Item("Skip") Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DoesSkipEasyInterface", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the screen on every activation so it reflects the current profile and database;
    ''' Timer2 then runs the sample-text check on its next tick, outside this handler.
    ''' </summary>
    Private Sub frmEasyInterface_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        UpdateEasyInterface() ' If called periodically i.e. on timer event SelectNode fails.
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the plan database and the subscription database, brings their schemas up to date by
    ''' creating missing tables and adding missing columns, then loads terminology and, for MP
    ''' products, the tile images. Everything sits in one Try, so a failing step shows its message
    ''' and skips all later steps.
    ''' </summary>
    Private Sub frmEasyInterface_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Text = "Easy Interface"
            ToolStrip1.Visible = False ' Hide (show only if have the matching Menu Item)

            ' MdiParent must already be set when the form loads, since every later step relies on
            ' this reference.
            m_MDIParent1Form = CType(Me.MdiParent, MDIParent1)
            ' Write the Plan keeps this file instance, and builds its tree with these images, after
            ' this window closes; so the image list is not disposed with the window.
            components.Remove(imageList)
            m_IMDFileInst = New clsIMDFile(m_IMDFilePath, imageList)
            _subsDbFileInst = New SubsDbFile()
            ' Subscription's shared fields receive both databases, so other code reaches them
            ' without going through this form.
            Subscription.imdDatabase = m_IMDFileInst.DatabaseInst
            Subscription.subsDatabase = _subsDbFileInst.DatabaseInst


            ' Columns are added only when missing, so running this on an up-to-date file changes
            ' nothing. Profile is upgraded only if it already exists; this form never creates it.
            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") = True Then
                If m_IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "Hidden") = False Then m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD Hidden BIT")
                If m_IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "UniqueID") = False Then m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD UniqueID TEXT(100)")
                If m_IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "SaleItemID") = False Then m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD SaleItemID TEXT(50)")
                If m_IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "Description") = False Then m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD Description MEMO")
            End If

            ' A missing ResourceFiles table is created with every current column; an existing one
            ' gets only the later columns it lacks.
            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("ResourceFiles") = False Then
                Dim parSqlStatement As String

                parSqlStatement = "CREATE TABLE ResourceFiles "
                parSqlStatement = parSqlStatement & "(ResourceFilesID AUTOINCREMENT PRIMARY KEY, "
                parSqlStatement = parSqlStatement & "ResTitle TEXT(100), "
                parSqlStatement = parSqlStatement & "ResFilePath MEMO, "
                parSqlStatement = parSqlStatement & "UniqueID TEXT(50), "
                parSqlStatement = parSqlStatement & "SaleItemID TEXT(50), "
                parSqlStatement = parSqlStatement & "Description MEMO)"
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery(parSqlStatement)
            Else
                If m_IMDFileInst.DatabaseInst.DoesFieldExist("ResourceFiles", "SaleItemID") = False Then m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE ResourceFiles ADD SaleItemID TEXT(50)")
                If m_IMDFileInst.DatabaseInst.DoesFieldExist("ResourceFiles", "Description") = False Then m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE ResourceFiles ADD Description MEMO")
                If m_IMDFileInst.DatabaseInst.DoesFieldExist("ResourceFiles", "ResTitle") = False Then m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE ResourceFiles ADD ResTitle TEXT(100)")
            End If

            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("SaleItems") = False Then
                Dim parSqlStatement As String

                parSqlStatement = "CREATE TABLE SaleItems "
                parSqlStatement = parSqlStatement & "(SaleItemID TEXT(50), "
                parSqlStatement = parSqlStatement & "SaleItemName TEXT(100), "
                parSqlStatement = parSqlStatement & "PriceGroupID TEXT(50))"
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery(parSqlStatement)
            End If

            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("PriceGroups") = False Then
                Dim parSqlStatement As String

                parSqlStatement = "CREATE TABLE PriceGroups "
                parSqlStatement = parSqlStatement & "(PriceGroupID TEXT(50), "
                parSqlStatement = parSqlStatement & "PriceGroupName TEXT(50), "
                parSqlStatement = parSqlStatement & "Price INTEGER)"
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery(parSqlStatement)
            End If

            ' Subscription tables and the profile and resource synchronisation exist only for CN
            ' products.
            If gbProdType = ProductType.CN Then
                If Not _subsDbFileInst.DatabaseInst.CheckIfTableExists("SubsInfo") Then
                    Dim parSqlStatement As String

                    parSqlStatement = "CREATE TABLE SubsInfo "
                    parSqlStatement = parSqlStatement & "(SubsInfoID AUTOINCREMENT PRIMARY KEY, "
                    parSqlStatement = parSqlStatement & "UniqueID TEXT(50), "
                    parSqlStatement = parSqlStatement & "ModuleType TEXT(50), "
                    parSqlStatement = parSqlStatement & "Activated BIT, "
                    parSqlStatement = parSqlStatement & "UnlockCode TEXT(50), "
                    parSqlStatement = parSqlStatement & "IsBatchUnlockCode BIT)"
                    _subsDbFileInst.DatabaseInst.ExecuteNonQuery(parSqlStatement)
                Else
                    If Not _subsDbFileInst.DatabaseInst.DoesFieldExist("SubsInfo", "UnlockCode") Then
                        _subsDbFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE SubsInfo ADD UnlockCode TEXT(50)")
                    End If
                    If Not _subsDbFileInst.DatabaseInst.DoesFieldExist("SubsInfo", "IsBatchUnlockCode") Then
                        _subsDbFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE SubsInfo ADD IsBatchUnlockCode BIT")
                    End If
                End If

                If Not _subsDbFileInst.DatabaseInst.CheckIfTableExists("BatchInfo") Then
                    Dim sqlStatement As String = "CREATE TABLE BatchInfo "
                    sqlStatement += "(BatchInfoID AUTOINCREMENT PRIMARY KEY, "
                    sqlStatement += "UniqueID TEXT(50), "
                    sqlStatement += "QuoteNumber TEXT(100), "
                    sqlStatement += "UnlockCode TEXT(100))"
                    _subsDbFileInst.DatabaseInst.ExecuteNonQuery(sqlStatement)
                End If

                ' Profile unique IDs are assigned before the two synchronisations below run; each
                ' step is skipped when its flag reports it already done.
                If Not m_IMDFileInst.ProfileUniqueIdSet Then
                    m_IMDFileInst.SetProfileUniqueId()
                End If

                If Not _subsDbFileInst.ProfileSynchronised Then
                    _subsDbFileInst.SynchronizeBetweenProfileAndSubsInfo(m_IMDFileInst)
                End If

                If Not _subsDbFileInst.ResFileSynchronised Then
                    _subsDbFileInst.SynchronizeBetweenResourceFilesAndSubsInfo(m_IMDFileInst)
                End If
            End If

            ' TreeNodes is expected to exist; only missing columns are added. Hidden is the column
            ' CreateSlidTitleBars reads to hide sections, and NodeNameInst supplies its display
            ' names.
            If m_IMDFileInst.DatabaseInst.DoesFieldExist("TreeNodes", "Hidden") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE TreeNodes ADD Hidden INTEGER")
            End If

            If m_IMDFileInst.DatabaseInst.DoesFieldExist("TreeNodes", "AllowSampTx") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE TreeNodes ADD AllowSampTx INTEGER")
            End If
            If m_IMDFileInst.DatabaseInst.DoesFieldExist("TreeNodes", "HideWS") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE TreeNodes ADD HideWS INTEGER")
            End If
            If m_IMDFileInst.DatabaseInst.DoesFieldExist("TreeNodes", "GrpFilterID") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE TreeNodes ADD GrpFilterID INTEGER")
            End If
            If m_IMDFileInst.DatabaseInst.DoesFieldExist("TreeNodes", "ReadOnlyTx") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE TreeNodes ADD ReadOnlyTx BIT")
            End If

            If m_IMDFileInst.DatabaseInst.DoesFieldExist("TreeNodes", "NodeNameInst") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE TreeNodes ADD NodeNameInst TEXT(255)")
            End If


            ' A newly created Terminology table is seeded with one row mapping 'Report' to
            ' 'Report'.
            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Terminology") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [Terminology] (Term TEXT(50),Singular TEXT(50))")
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("INSERT INTO Terminology (Term, Singular) VALUES ('Report', 'Report')")
            End If

            ' Reloaded into the shared TerminologyDtTable on every load.
            TerminologyDtTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Terminology")


            If gbProdType = ProductType.MP Then
                PopulateImages()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in frmEasyInterface_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the seven tile images from the Images folder under the startup path and sizes each
    ''' tile panel to its image. Tiles 2 to 6 also get the hover images their MouseMove handlers
    ''' need; a missing file throws, and frmEasyInterface_Load catches it.
    ''' </summary>
    Private Sub PopulateImages()
        m_img1 = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile1" & ".jpg"))
        PicPanel1.Size = m_img1.Size
        PicPanel1.BackgroundImage = m_img1

        m_img2 = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile2" & ".jpg"))
        m_img2a = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile2a" & ".jpg"))
        PicPanel2.Size = m_img2.Size
        PicPanel2.BackgroundImage = m_img2

        m_img3 = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile3" & ".jpg"))
        m_img3a = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile3a" & ".jpg"))
        PicPanel3.Size = m_img3.Size
        PicPanel3.BackgroundImage = m_img3

        m_img4 = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile4" & ".jpg"))
        m_img4a = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile4a" & ".jpg"))
        PicPanel4.Size = m_img4.Size
        PicPanel4.BackgroundImage = m_img4

        m_img5 = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile5" & ".jpg"))
        m_img5a = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile5a" & ".jpg"))
        PicPanel5.Size = m_img5.Size
        PicPanel5.BackgroundImage = m_img5

        m_img6 = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile6" & ".jpg"))
        m_img6a = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile6a" & ".jpg"))
        PicPanel6.Size = m_img6.Size
        PicPanel6.BackgroundImage = m_img6

        m_img7 = System.Drawing.Image.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "Tile7" & ".jpg"))
        PicPanel7.Size = m_img7.Size
        PicPanel7.BackgroundImage = m_img7

        ' The label sits on PicPanel7, so the version text shows over tile 7's image.
        YearVersionLabel.Text = "Version " & m_MDIParent1Form.ActivationInst.MyProdInfo.YearVersion

    End Sub

    ''' <summary>
    ''' Fills a tree from a folder, listing only .txt files, as names without extension tagged 1002,
    ''' and recursing into every subfolder. At the top level files go under an expanded "Default"
    ''' node, which is added whenever the folder holds any file, even when none is .txt; deeper down
    ''' they go straight under the folder's node.
    ''' </summary>
    Private Sub AddChildNodes(ByVal TreeCtrl As TreeControl, ByVal DirInfo As DirectoryInfo, Optional ByVal ParentNode As Node = Nothing)
        Dim QuickLaunchNode As Node = Nothing
        Dim childNode As Node
        Dim FileHasFiles1 As FileInfo() = DirInfo.GetFiles()
        Dim dirHasFiles1 As DirectoryInfo() = DirInfo.GetDirectories()
        Dim index As Integer
        Dim fInfo As FileInfo

        If (FileHasFiles1.Length > 0) Then

            If ParentNode Is Nothing Then
                QuickLaunchNode = New Node("Default")
                QuickLaunchNode.Expanded = True
                TreeCtrl.Nodes.Add(QuickLaunchNode)
            End If

            For index = 0 To FileHasFiles1.Length - 1
                fInfo = FileHasFiles1.GetValue(index)
                If fInfo.Extension = ".txt" Then
                    childNode = New Node(Path.GetFileNameWithoutExtension(fInfo.Name))
                    childNode.Image = ImageList2.Images(0)
                    childNode.Tag = 1002
                    If ParentNode Is Nothing Then
                        QuickLaunchNode.Nodes.Add(childNode)
                    Else
                        ParentNode.Nodes.Add(childNode)
                    End If
                End If
            Next
        End If

        ' Each subfolder becomes a node and its contents are added beneath it by recursion, so the
        ' tree depth follows the folder depth.
        For II As Integer = 0 To dirHasFiles1.Length - 1
            DirInfo = dirHasFiles1.GetValue(II)
            QuickLaunchNode = New Node(DirInfo.Name)
            QuickLaunchNode.Image = ImageList2.Images(1)

            If ParentNode Is Nothing Then
                TreeCtrl.Nodes.Add(QuickLaunchNode)
            Else
                ParentNode.Nodes.Add(QuickLaunchNode)
            End If
            AddChildNodes(TreeCtrl, DirInfo, QuickLaunchNode)
        Next

    End Sub
    
    ''' <summary>
    ''' Fills a module tree from a folder: writable files with a listed extension become nodes
    ''' tagged with their FileInfo, and subfolders whose name does not contain "_file" become folder
    ''' nodes. Subfolder contents are filled by AddChildNodes, so inside them only .txt files and
    ''' further folders appear.
    ''' </summary>
    Private Sub AddChildNodes2(ByVal TreeCtrl As TreeControl, ByVal DirInfo As DirectoryInfo, Optional ByVal ParentNode As Node = Nothing)
        Dim QuickLaunchNode As Node = Nothing
        Dim childNode As Node
        Dim FileHasFiles1 As FileInfo() = DirInfo.GetFiles()
        Dim dirHasFiles1 As DirectoryInfo() = DirInfo.GetDirectories()
        Dim index As Integer
        Dim fInfo As FileInfo
        Dim nFolders As Integer
        Dim nFiles As Integer
        Dim nImageIndex As Integer

        If (FileHasFiles1.Length > 0) Then

            For index = 0 To FileHasFiles1.Length - 1 ' Files
                fInfo = FileHasFiles1.GetValue(index)
                nImageIndex = -1
                ' Read-only files are skipped, as are files whose extension is not listed; the
                ' extension is lowercased first, so ".PDF" matches ".pdf".
                If fInfo.IsReadOnly = False Then
                    ' Each extension maps to an index into ImageList3; -1 left in place means the
                    ' file gets no node.
                    Select Case Path.GetExtension(fInfo.FullName).ToLower()
                        Case ".htm", ".html", ".url"
                            nImageIndex = 11
                        Case ".pdf"
                            nImageIndex = 9
                        Case ".doc", ".docx", ".rtf"
                            nImageIndex = 0
                        Case ".xls", ".xlsx"
                            nImageIndex = 2
                        Case ".ppt", ".pptx"
                            nImageIndex = 10
                        Case ".wmv"
                            nImageIndex = 8
                        Case ".exe"
                            nImageIndex = 14
                        Case ".swf"
                            nImageIndex = 15
                    End Select
                End If

                If nImageIndex <> -1 Then
                    nFiles += 1
                    childNode = New Node(Path.GetFileNameWithoutExtension(fInfo.Name))
                    childNode.Image = ImageList3.Images(nImageIndex)
                    ' The FileInfo in Tag is what module handlers find on the selected node of the
                    ' tree passed with LaunchModuleForm.
                    childNode.Tag = fInfo
                    If ParentNode Is Nothing Then
                        TreeCtrl.Nodes.Add(childNode)
                    Else
                        ParentNode.Nodes.Add(childNode)
                    End If
                End If

            Next
        End If


        For II As Integer = 0 To dirHasFiles1.Length - 1 ' Folders
            DirInfo = dirHasFiles1.GetValue(II)
            ' Folders with "_file" anywhere in the name, such as "notes_files", are left out with
            ' all their contents.
            If DirInfo.Name.Contains("_file") = False Then
                nFolders += 1
                QuickLaunchNode = New Node(DirInfo.Name)
                QuickLaunchNode.Image = ImageList3.Images(4)
                If ParentNode Is Nothing Then
                    TreeCtrl.Nodes.Add(QuickLaunchNode)
                Else
                    ParentNode.Nodes.Add(QuickLaunchNode)
                End If
                AddChildNodes(TreeCtrl, DirInfo, QuickLaunchNode)
            End If
        Next

    End Sub
   
    ''' <summary>
    ''' Lays the bars out in the same four-column grid as Panel1_Resize, shifted up by the new
    ''' scroll value, and stores that value in eOldValue so a later resize keeps the offset. Sizes
    ''' come from the last resize pass.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        Dim Row As Integer
        Dim nVertical As Integer

        Dim intCTR As Integer
        Dim SlidingTitleBar1 As SlidingTitleBar

        Try
            If Me.m_ArrSlidTitleBar IsNot Nothing Then
                eOldValue = e.NewValue
                For intCTR = 0 To m_ArrSlidTitleBar.Length - 1
                    ' Column cycles 0, 1, 2, 3 and the row grows at every fourth bar. Example: bar
                    ' index 5 lands in column 1 of row 1.
                    If intCTR Mod 4 = 0 Then
                        nVertical = 0
                    Else
                        nVertical += 1
                    End If
                    If (intCTR Mod 4) = 0 And intCTR <> 0 Then
                        Row += 1
                    End If

                    SlidingTitleBar1 = m_ArrSlidTitleBar(intCTR)
                    SlidingTitleBar1.Location = New Point(20 + (nVertical * (Me.SlidTitleBarWidth + 20)), m_TopMargin + (Row * (Me.SlidTitleBarHeight + 20)) - e.NewValue)


                    If SlidingTitleBar1.Open = True Then
                        SlidingTitleBar1.Size = New Size(Me.SlidTitleBarWidth, Me.SlidTitleBarHeight)
                    Else
                        SlidingTitleBar1.Size = New Size(Me.SlidTitleBarWidth, SlidingTitleBar1.Size.Height)
                    End If

                Next intCTR

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Panel1_Resize", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' One shot per activation: makes sure AllSampleText exists with a row holding -1, and when the
    ''' row had to be created, asks non-MP users whether to switch automatic sample text on, storing
    ''' 1 on Yes. Later activations find the row and ask nothing.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        Dim blFirstTime As Boolean = False

        If Not m_IMDFileInst.DatabaseInst.CheckIfTableExists("AllSampleText") Then
            blFirstTime = True
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [AllSampleText] ([sOption] INT)")
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("INSERT INTO AllSampleText VALUES (-1)")

        Else
            Dim DT As DataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM AllSampleText")
            If (DT.Rows.Count = 0) Then
                blFirstTime = True
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("INSERT INTO AllSampleText VALUES (-1)")
            End If
        End If

        ' MP products get the table and row but are never asked.
        If gbProdType <> ProductType.MP Then
            If blFirstTime Then
                Dim strMsg As String
                strMsg = "This software will help you create a plan by prompting you section by section." & vbCrLf
                strMsg &= "When you navigate to each section you will be presented with a question and a blank area to enter details about your company." & vbCrLf & vbCrLf
                strMsg &= "If you want some pre-developed text then you can click the INSERT SAMPLE TEXT button in each section or you can set SAMPLE TEXT inserted automatically." & vbCrLf & vbCrLf
                strMsg &= "Do you wish to automate sample text in all sections NOW?"
                If MessageBox.Show(strMsg, m_MDIParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE AllSampleText SET sOption = 1")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the bar grid by one row, bar height plus the 20-pixel gap, per wheel event, clamped,
    ''' then applies it through VScrollBar1_Scroll. Acts only once the scroll bar exists, that is
    ''' with more than 12 bars.
    ''' </summary>
    Private Sub Panel1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseWheel
        If VScrollBar1 IsNot Nothing Then

            Dim nTempValue As Integer

            If e.Delta < 0 Then
                ' Scroll down.
                nTempValue = VScrollBar1.Value + (Me.SlidTitleBarHeight + 20)

                ' Scrolling down stops one step short of Maximum. Example: 13 bars on a 1014 by
                ' 532 panel give bar height 151, step 171 and Maximum 342, so the value never
                ' passes 171. If Maximum is below one step, the value becomes Maximum.
                If nTempValue > (VScrollBar1.Maximum - (Me.SlidTitleBarHeight + 20)) Then
                    Dim nTemp As Integer = VScrollBar1.Maximum - (Me.SlidTitleBarHeight + 20)
                    nTempValue = nTemp
                    If nTempValue < 0 Then
                        nTempValue = VScrollBar1.Maximum
                    End If
                End If
            Else
                ' Scroll up.
                nTempValue = VScrollBar1.Value - (Me.SlidTitleBarHeight + 20)
                ' Scrolling up stops at Minimum.
                If VScrollBar1.Minimum > nTempValue Then
                    nTempValue = VScrollBar1.Minimum
                End If
            End If

            ' Setting Value in code does not raise Scroll, so the handler is called by hand with
            ' the new value.
            VScrollBar1.Value = nTempValue

            Dim NewST As New ScrollEventArgs(ScrollEventType.SmallIncrement, nTempValue, ScrollOrientation.VerticalScroll)
            Me.VScrollBar1_Scroll(VScrollBar1, NewST)

        End If
    End Sub

    ''' <summary>
    ''' Lays out Panel1 for the current mode: centres the CN profile bar, sizes and centres the
    ''' non-CN profile bar with its picture and tree, centres the tile panel, or arranges section
    ''' and module bars in a four-column grid and sizes the scroll bar. UpdateEasyInterface also
    ''' calls it directly after every rebuild.
    ''' </summary>
    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize
        Dim Row As Integer
        Dim nVertical As Integer

        Dim nColumns As Integer
        Dim nRows As Integer
        Dim intCTR As Integer
        Dim SlidingTitleBar1 As SlidingTitleBar
        Dim w2 As Integer

        Try
            If m_ProfileMode And Not m_NavigationMode Then
                If gbProdType = ProductType.CN Then
                    If Me.m_ArrSlidTitleBar IsNot Nothing Then

                        SlidingTitleBar1 = m_ArrSlidTitleBar(0)

                        ' Only the position changes; the bar keeps the size given at creation, and
                        ' the method exits before any grid or scroll work.
                        SlidingTitleBar1.Location = New Point((Panel1.Width - SlidingTitleBar1.Width) / 2, (Panel1.Height - SlidingTitleBar1.Height) / 2)


                    End If

                    Exit Sub
                End If

                If Me.m_ArrSlidTitleBar IsNot Nothing Then
                    If Me.m_ArrSlidTitleBar.Length > 0 Then
                        Dim treeCtrl As TreeControl
                        Dim textBox As PictureBox
                        SlidingTitleBar1 = m_ArrSlidTitleBar(0)
                        ' The profile bar takes a fixed share of the panel. Example: a 1014 by 532
                        ' panel gives 422 by 213, the Double results rounded to Integer, placed at
                        ' 296, 160.
                        SlidTitleBarWidth = Panel1.Width / 2.4
                        SlidTitleBarHeight = Panel1.Height / 2.5

                        SlidingTitleBar1.Location = New Point((Panel1.Width - SlidTitleBarWidth) / 2, (Panel1.Height - SlidTitleBarHeight) / 2)
                        SlidingTitleBar1.Size = New Size(SlidTitleBarWidth, SlidTitleBarHeight)
                        textBox = SlidingTitleBar1.Panel.Controls("PictureBox1")
                        ' Picture and tree take 30 and 50 percent of the panel width and 80
                        ' percent of its height; the remaining 20 percent of width is split into
                        ' three equal gaps before, between and after them. Example: a 400-pixel
                        ' panel puts a 120-wide picture at x 27 and a 200-wide tree at x 173.
                        textBox.Size = New Size(SlidingTitleBar1.Panel.Width * 0.3, SlidingTitleBar1.Panel.Height * 0.8)
                        treeCtrl = SlidingTitleBar1.Panel.Controls("TreeControl")
                        treeCtrl.Size = New Size(SlidingTitleBar1.Panel.Width * 0.5, SlidingTitleBar1.Panel.Height * 0.8)
                        textBox.Location = New Point((SlidingTitleBar1.Panel.Width - textBox.Size.Width - treeCtrl.Size.Width) / 3, ((SlidingTitleBar1.Panel.Height - textBox.Height) / 2))
                        treeCtrl.Location = New Point(((SlidingTitleBar1.Panel.Width - textBox.Size.Width - treeCtrl.Size.Width) / 3 * 2) + textBox.Size.Width, (SlidingTitleBar1.Panel.Height - treeCtrl.Height) / 2)
                    End If

                End If
            ElseIf Not m_ProfileMode And m_NavigationMode Then
                ' Tiles mode only centres FrontPanel; its size comes from the designer or from
                ' PopulateImages.
                FrontPanel.Location = New Point((Panel1.Width - FrontPanel.Width) / 2, (Panel1.Height - FrontPanel.Height) / 2)
            ElseIf Not m_ProfileMode And Not m_NavigationMode Then

                If Me.m_ArrSlidTitleBar IsNot Nothing Then

                    ' nRows holds Panel1's width less 100 and nColumns its height less 80; width
                    ' is split into four columns and height into two rows, or three when there are
                    ' more than 8 bars. Example: 1014 by 532 gives 914 and 452, so bars are 228
                    ' wide and 226 high, or 151 high with 9 or more bars.
                    nRows = Me.Panel1.Width - 100
                    nColumns = Me.Panel1.Height - 80
                    If Me.m_ArrSlidTitleBar.Length > 8 Then
                        w2 = 3
                    Else
                        w2 = 2
                    End If

                    Me.SlidTitleBarWidth = nRows / 4
                    Me.SlidTitleBarHeight = nColumns / w2

                    For intCTR = 0 To Me.m_ArrSlidTitleBar.Length - 1
                        If intCTR Mod 4 = 0 Then
                            nVertical = 0
                        Else
                            nVertical += 1
                        End If

                        If (intCTR Mod 4) = 0 And intCTR <> 0 Then
                            Row += 1
                        End If

                        SlidingTitleBar1 = m_ArrSlidTitleBar(intCTR)
                        ' Each cell step adds the 20-pixel gap. Example with 228 by 226 bars: bar
                        ' 5, in column 1 of row 1, goes to 268, 266.
                        SlidingTitleBar1.Location = New Point(20 + (nVertical * (Me.SlidTitleBarWidth + 20)), m_TopMargin + (Row * (Me.SlidTitleBarHeight + 20)))

                        ' Open bars fill the cell height; closed bars keep their collapsed height
                        ' but still take the column width.
                        If SlidingTitleBar1.Open = True Then
                            SlidingTitleBar1.Size = New Size(Me.SlidTitleBarWidth, Me.SlidTitleBarHeight)
                        Else
                            SlidingTitleBar1.Size = New Size(Me.SlidTitleBarWidth, SlidingTitleBar1.Size.Height)
                        End If

                    Next intCTR

                    If VScrollBar1 IsNot Nothing Then
                        ' Maximum is one row step times the last row index less one. Example: 13
                        ' bars end on row 3, so with a 171-pixel step Maximum is 342.
                        VScrollBar1.Maximum = ((Me.SlidTitleBarHeight + 20) * (Row - 2 + 1))
                        If (Me.SlidTitleBarHeight + 20) > 0 Then
                            VScrollBar1.LargeChange = (Me.SlidTitleBarHeight + 20)
                            VScrollBar1.SmallChange = (Me.SlidTitleBarHeight + 20)
                        End If

                        ' The second pass repeats the layout shifted by the stored scroll offset,
                        ' so a resize does not snap the grid back to the top while the scroll bar
                        ' stays scrolled.
                        nVertical = 0
                        Row = 0

                        For intCTR = 0 To Me.m_ArrSlidTitleBar.Length - 1
                            If intCTR Mod 4 = 0 Then
                                nVertical = 0
                            Else
                                nVertical += 1
                            End If

                            If (intCTR Mod 4) = 0 And intCTR <> 0 Then
                                Row += 1
                            End If

                            SlidingTitleBar1 = m_ArrSlidTitleBar(intCTR)
                            SlidingTitleBar1.Location = New Point(20 + (nVertical * (Me.SlidTitleBarWidth + 20)), m_TopMargin + (Row * (Me.SlidTitleBarHeight + 20)) - eOldValue)
                            If SlidingTitleBar1.Open = True Then
                                SlidingTitleBar1.Size = New Size(Me.SlidTitleBarWidth, Me.SlidTitleBarHeight)
                            Else
                                SlidingTitleBar1.Size = New Size(Me.SlidTitleBarWidth, SlidingTitleBar1.Size.Height)
                            End If

                        Next intCTR

                        ' The old offset is put back on the scroll bar only when it lies inside
                        ' the new range.
                        If Me.eOldValue >= VScrollBar1.Minimum And Me.eOldValue <= VScrollBar1.Maximum Then
                            VScrollBar1.Value = Me.eOldValue
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Panel1_Resize", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Panel1 for the current ProfileMode and NavigationMode, then runs Panel1_Resize to
    ''' lay it out. The subscription menu item is hidden first and shown again only in CN profile
    ''' mode.
    ''' </summary>
    Public Sub UpdateEasyInterface()
        ' called by: 1) Open File menu item (AppCode) 2) frmEasyInterface_Activated 


        m_MDIParent1Form.MultiModuleSubscriptionToolStripMenuItem.Visible = False
        If m_ProfileMode And Not m_NavigationMode Then
            FrontPanel.Visible = False
            If gbProdType = ProductType.CN Then
                m_MDIParent1Form.MultiModuleSubscriptionToolStripMenuItem.Visible = True
                Me.m_ArrSlidTitleBar = CreateProfileSlidTitleBarForCN()
            Else
                Me.m_ArrSlidTitleBar = CreateProfileSlidTitleBar()
            End If

        ElseIf Not m_ProfileMode And m_NavigationMode Then
            ClearControlsinPanel1()
            FrontPanel.Visible = True

        ElseIf Not m_ProfileMode And Not m_NavigationMode Then
            FrontPanel.Visible = False
            Me.m_ArrSlidTitleBar = CreateSlidTitleBars() ' Extended titlebar i.e. Easy GUI

        End If
        Panel1_Resize(Nothing, EventArgs.Empty)

        ' Focus on Panel1 outside profile mode lets its MouseWheel handler receive wheel input.
        If Not m_ProfileMode Then Panel1.Focus()
    End Sub

    ''' <summary>
    ''' Removes controls one at a time until one is left; since GetNonFrontPanelControl passes over
    ''' FrontPanel, the survivor is FrontPanel, while the scroll bar and all bars go.
    ''' </summary>
    Private Sub ClearControlsinPanel1()
        While Panel1.Controls.Count > 1
            Dim removedControl As Control = GetNonFrontPanelControl()
            Panel1.Controls.Remove(removedControl)
            removedControl.Dispose()
        End While
        VScrollBar1 = Nothing
    End Sub

    ''' <summary>
    ''' Returns the first child of Panel1 whose Name is not "FrontPanel".
    ''' </summary>
    Private Function GetNonFrontPanelControl() As Control
        Dim resultantControl As Control = Nothing
        For index As Integer = 0 To Me.Panel1.Controls.Count - 1
            resultantControl = Panel1.Controls.Item(index)
            If resultantControl.Name <> "FrontPanel" Then
                Exit For
            End If

        Next
        Return resultantControl
    End Function

#Region "Tiles"

    ''' <summary>
    ''' Tile clicks ask the host for a named form with NodeID 0. The hover handlers swap between
    ''' images PopulateImages loaded, so these tiles rely on it having run.
    ''' </summary>
    Private Sub PicPanel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel2.Click
        RaiseEvent LaunchChildForm("BusinessPlan", 0)
    End Sub

    Private Sub PicPanel2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel2.MouseLeave
        ' Leaving restores the normal image and the panel size that goes with it.
        PicPanel2.Size = m_img2.Size
        PicPanel2.BackgroundImage = m_img2
    End Sub

    ''' <summary>
    ''' The panel resizes to the hover image, and the hand cursor is set again on every move.
    ''' </summary>
    Private Sub PicPanel2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicPanel2.MouseMove
        PicPanel2.Size = m_img2a.Size
        PicPanel2.BackgroundImage = m_img2a
        Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub PicPanel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel3.Click
        RaiseEvent LaunchChildForm("Milestones", 0)
    End Sub

    Private Sub PicPanel3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel3.MouseLeave
        PicPanel3.Size = m_img3.Size
        PicPanel3.BackgroundImage = m_img3
    End Sub

    Private Sub PicPanel3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicPanel3.MouseMove
        PicPanel3.Size = m_img3a.Size
        PicPanel3.BackgroundImage = m_img3a
        Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub PicPanel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel4.Click
        RaiseEvent LaunchChildForm("Financials", 0)
    End Sub

    Private Sub PicPanel4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel4.MouseLeave
        PicPanel4.Size = m_img4.Size
        PicPanel4.BackgroundImage = m_img4
    End Sub

    Private Sub PicPanel4_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicPanel4.MouseMove
        PicPanel4.Size = m_img4a.Size
        PicPanel4.BackgroundImage = m_img4a
        Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub PicPanel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel5.Click
        RaiseEvent LaunchChildForm("StrategicOverview", 0)
    End Sub

    Private Sub PicPanel5_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel5.MouseLeave
        PicPanel5.Size = m_img5.Size
        PicPanel5.BackgroundImage = m_img5
    End Sub

    Private Sub PicPanel5_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicPanel5.MouseMove
        PicPanel5.Size = m_img5a.Size
        PicPanel5.BackgroundImage = m_img5a
        Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub PicPanel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel6.Click
        RaiseEvent LaunchChildForm("OpenNewPlan", 0)
    End Sub

    Private Sub PicPanel6_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicPanel6.MouseLeave
        PicPanel6.Size = m_img6.Size
        PicPanel6.BackgroundImage = m_img6
    End Sub

    Private Sub PicPanel6_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicPanel6.MouseMove
        PicPanel6.Size = m_img6a.Size
        PicPanel6.BackgroundImage = m_img6a
        Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub

#End Region

End Class
