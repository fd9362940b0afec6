''' <summary>
''' Holds no data of its own: every method reads and writes the database through whichever form was
''' assigned to it, so the matching property must be set before that method runs. Profile-manager
''' methods use m_ProfileManagerForm, category methods use _catMngForm, tree sync uses
''' m_CustTreeForm, and content sync uses m_ImportMultiMRTFToMDBForm.
''' </summary>
Public Class clsProfile

    ''' <summary>
    ''' Used by the list, combo, add, rename and remove methods, always through its pForm database
    ''' instance.
    ''' </summary>
    Private m_ProfileManagerForm As frmProfileManager
    ''' <summary>
    ''' Only the tree-node synchronisation and its recursive sort read this form, for the database,
    ''' ProgressBar1 and Label1.
    ''' </summary>
    Private m_CustTreeForm As frmCustTree
    ''' <summary>
    ''' Only the content synchronisation and its two sort helpers read this form.
    ''' </summary>
    Private m_ImportMultiMRTFToMDBForm As frmImportMultiMRTFToMDB

    ''' <summary>
    ''' Only the category tree methods read this form, reaching the database through its MainForm.
    ''' </summary>
    Private _catMngForm As CategoryManagerForm

    ''' <summary>
    ''' Write-only, so the class can never hand the form back; callers must keep their own
    ''' reference.
    ''' </summary>
    Public WriteOnly Property CatMngForm() As CategoryManagerForm
        Set(ByVal value As CategoryManagerForm)
            _catMngForm = value
        End Set
    End Property

    Public WriteOnly Property ProfileManagerForm() As frmProfileManager
        Set(ByVal value As frmProfileManager)
            m_ProfileManagerForm = value
        End Set
    End Property

    Public WriteOnly Property CustTreeForm() As frmCustTree
        Set(ByVal value As frmCustTree)
            m_CustTreeForm = value
        End Set
    End Property

    Public WriteOnly Property ImportMultiMRTFToMDBForm() As frmImportMultiMRTFToMDB
        Set(ByVal value As frmImportMultiMRTFToMDB)
            m_ImportMultiMRTFToMDBForm = value
        End Set
    End Property


    ''' <summary>
    ''' Each call adds another column, so calling it once per form keeps the list to a single
    ''' column. With the header hidden and full-row selection on, the list looks like a plain
    ''' single-column list.
    ''' </summary>
    Public Sub InitProfileListView()
        With m_ProfileManagerForm.ProfileListView
            .View = View.Details
            .MultiSelect = False
            .FullRowSelect = True
            .HideSelection = False
            ' The empty header text is never seen, because the header style is set to None below.
            .Columns.Add("", 202, HorizontalAlignment.Left)
            .HeaderStyle = ColumnHeaderStyle.None
        End With
    End Sub

    ''' <summary>
    ''' Sets up the category tree so that each profile node is shown with a check box.
    ''' RefreshProfileTreeControlInCategory sets those check boxes to show which profiles belong to
    ''' the category.
    ''' </summary>
    Public Sub InitProfileTreeControlInCategory()
        Try
            With _catMngForm.TreeControl2
                'TreeView - All tree control nodes are displayed initially in a Treeview format, with 
                'Node Expander buttons shown as Plus or Minus signs
                .SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.TreeView)

                'Line drawn between all nodes and Expander buttons shown
                .LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Visible

                'Avoids editing the node label
                .AutoEdit = False

                'Only single node selection for category profile 
                ' Nodes selection are done only thru click on check box  
                ' Nodes can not be  dragged and dropped by mouse.
                .SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.Single

                'Disable right border NodeSelectionBox
                .IgnoreEnsureDisplayedH = True

                ' Node names are never scrolled sideways; long names are clipped to the control
                ' width.
                .HorizontalScrollbar = Crownwood.DotNetMagic.Controls.ScrollVisibility.Never
                ' Check boxes are drawn and can be toggled; the refresh method presets them from
                ' the association table.
                .CheckStates = Crownwood.DotNetMagic.Controls.CheckStates.Active

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "InitProfileListViewInCategory", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the profile list from the Profile table in ProfileOrder order, then the combo box.
    ''' Whether or not that succeeds, the Finally block clears any edit in progress, so afterwards
    ''' no profile counts as selected.
    ''' </summary>
    Public Sub RefreshProfileListView()
        Dim prodDt As DataTable
        Dim prodRow As DataRow
        Dim listViewItem As ListViewItem
        Dim intI As Integer

        Try
            ' Hidden profiles are included here, unlike in the category tree, because this list
            ' manages every profile.
            prodDt = m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder")
            With m_ProfileManagerForm
                .ProfileListView.Items.Clear()
                For intI = 0 To prodDt.Rows.Count - 1
                    prodRow = prodDt.Rows(intI)
                    listViewItem = .ProfileListView.Items.Add(prodRow.Item("ProfileName").ToString)
                    ' The Tag holds the ProfileID; SelectProfileInListView, UpdateExistingProfile
                    ' and RemoveProfile all find the database row through it.
                    listViewItem.Tag = prodRow.Item("ProfileID")

                    ' Display the default profile in italics
                    If CBool(prodRow.Item("DefaultProfile")) Then
                        listViewItem.Font = New System.Drawing.Font(.ProfileListView.Font, FontStyle.Italic)
                    End If
                Next

                ' Called inside the Try, so a failure while filling the list skips the combo
                ' refresh, but the combo's own Finally reset does not run either.
                RefreshProfileComboBox()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "RefreshProfileListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Puts the rename box back into read-only "Edit" mode and sets SelProfileID to 0, so a
            ' rename cannot apply to a stale selection after the list was rebuilt.
            With m_ProfileManagerForm
                .ExistingProfTextBox.Text = String.Empty
                .ExistingProfTextBox.ReadOnly = True
                .EditNewProfButton.Text = "Edit"
                .SelProfileID = 0
                .SelProfileText = String.Empty
                .DefaultCheckBox.Enabled = False
                .profileHiddenCheckBox.Enabled = False
            End With


        End Try


    End Sub


    ''' <summary>
    ''' Lists every non-hidden profile as a node and checks the ones linked to the category. A
    ''' categoryId of -1 takes the links from InitialClientAssessment instead of ProfileCategory.
    ''' For example, if category 3 links profiles 2 and 5 and the visible profiles are 1, 2, 5 and
    ''' 7, then nodes 2 and 5 come out checked.
    ''' </summary>
    Public Sub RefreshProfileTreeControlInCategory(ByVal categoryId As Integer)
        Try

            Dim assocProdDt As DataTable
            Dim prodDt As DataTable
            Dim strSQL As String
            Dim assocProdRow() As DataRow
            Dim node As Crownwood.DotNetMagic.Controls.Node
            Dim intI As Integer

            ' -1 is the only value that switches tables; any other id, even one with no rows,
            ' reads ProfileCategory and leaves every node unchecked.
            If categoryId = -1 Then
                strSQL = "SELECT * FROM InitialClientAssessment"
                assocProdDt = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            Else
                strSQL = "SELECT * FROM ProfileCategory WHERE CategoryID = " & categoryId
                assocProdDt = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            End If

            ' Hidden profiles never get a node, so their category links can neither be seen nor
            ' changed here.
            strSQL = "SELECT * FROM Profile WHERE Hidden = False ORDER BY ProfileOrder ASC"
            prodDt = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            With _catMngForm
                .TreeControl2.Nodes.Clear()
                For intI = 0 To prodDt.Rows.Count - 1
                    ' Filters the association rows already in memory rather than querying once per
                    ' profile; any matching row counts as a link, and duplicates make no
                    ' difference.
                    assocProdRow = assocProdDt.Select("ProfileID = " & prodDt.Rows(intI).Item("ProfileID")) ' Profile is associated with the category

                    node = New Crownwood.DotNetMagic.Controls.Node()
                    node.Text = prodDt.Rows(intI).Item("ProfileName").ToString
                    node.Tag = prodDt.Rows(intI).Item("ProfileID")
                    ' Nodes start unchecked, so only a match needs handling.
                    If assocProdRow.GetLength(0) > 0 Then
                        node.Checked = True
                    End If
                    .TreeControl2.Nodes.Add(node)
                Next

            End With



        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "RefreshProfileTreeControlInCategory", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    ''' <summary>
    ''' Only the first SkipEasyInterface row is read. An empty table leaves the box unchecked, and
    ''' so does a False Skip value.
    ''' </summary>
    Public Sub InitSkipEzyIntCheckBox()
        Dim skipEzyIntDt As DataTable
        Dim skipRow As DataRow

        Try
            skipEzyIntDt = m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM SkipEasyInterface")
            If skipEzyIntDt.Rows.Count > 0 Then
                skipRow = skipEzyIntDt.Rows(0)
                If CBool(skipRow.Item("Skip")) Then
                    m_ProfileManagerForm.skipEzyIntCheckBox.Checked = True
                Else
                    m_ProfileManagerForm.skipEzyIntCheckBox.Checked = False
                End If
            Else
                m_ProfileManagerForm.skipEzyIntCheckBox.Checked = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "InitSkipEzyIntCheckBox", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the combo in the same ProfileOrder as the list view. The combo holds bare names with
    ''' no IDs, so index i here matches row i of that query. The Finally block always clears and
    ''' disables the header, footer, group and node detail controls, and sets SelProfileIDByComboBox
    ''' to 0, so nothing shown still refers to the old selection.
    ''' </summary>
    Public Sub RefreshProfileComboBox()
        Dim profileDt As DataTable
        Dim profileRow As DataRow
        Dim intI As Integer

        Try
            profileDt = m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder")
            With m_ProfileManagerForm
                .ProfileComboBox.Items.Clear()
                For intI = 0 To profileDt.Rows.Count - 1
                    profileRow = profileDt.Rows(intI)
                    .ProfileComboBox.Items.Add(profileRow.Item("ProfileName").ToString)
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "RefreshProfileComboBox", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            With m_ProfileManagerForm
                ' Cleared even when the reload fails, so the group and node lists never show data
                ' for a profile that is no longer selected.
                .GroupListView.Items.Clear()
                .NodesListView.Items.Clear()
                .GrpVeryHiddenCheckBox.Checked = False
                .GrpVeryHiddenCheckBox.Enabled = False
                .NdVeryHiddenCheckBox.Checked = False
                .NdVeryHiddenCheckBox.Enabled = False
                .MRTFVeryHiddenCheckBox.Checked = False
                .MRTFVeryHiddenCheckBox.Enabled = False
                .HDRCheckBox.Checked = False
                .HDRCheckBox.Enabled = False
                .HDRTextBox.Text = String.Empty
                .HDRTextBox.Enabled = False
                .HeaderComboBox.Items.Clear()
                .HeaderComboBox.Enabled = False
                .FTRCheckBox.Checked = False
                .FTRCheckBox.Enabled = False
                .FTRTextBox.Text = String.Empty
                .FTRTextBox.Enabled = False
                .FooterComboBox.Items.Clear()
                .FooterComboBox.Enabled = False
                .PgNumCheckBox.Checked = False
                .PgNumCheckBox.Enabled = False
                .SelProfileIDByComboBox = 0
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first item whose Tag equals the given ID and stops there. If no item matches,
    ''' nothing changes, including any selection already made.
    ''' </summary>
    Public Sub SelectProfileInListView(ByVal SelProfileID As Integer)
        Dim intI As Integer
        Dim listViewItm As ListViewItem

        With m_ProfileManagerForm
            For intI = 0 To .ProfileListView.Items.Count - 1
                listViewItm = .ProfileListView.Items(intI)
                ' The Tag is an Object holding the database ProfileID, so this equality check is
                ' resolved late at run time.
                If SelProfileID = listViewItm.Tag Then
                    listViewItm.Selected = True
                    Exit For
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Inserts a profile named from NewProfTextBox at the end of the ordering and returns the new
    ''' ID through ProfileID. It returns True on success; on failure it shows the error and returns
    ''' False, and ProfileID may already have been set by then.
    ''' </summary>
    Public Function AddNewProfile(ByRef ProfileID As Integer) As Boolean
        Dim prodDt As DataTable
        Dim prodRow As DataRow
        Dim intProfileOrder As Integer
        Dim strUniqueID As String

        Try
            ' Get MaxNodeID and increment it by 1 for new profile
            prodDt = m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder")
            ' The new ID comes from GetNextNodeIDFromDtTable over the profile rows just loaded, so
            ' it depends on this table being read right before the insert.
            ProfileID = m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.GetNextNodeIDFromDtTable(prodDt, "ProfileID")

            ' The rows are sorted by ProfileOrder, so the last row holds the highest order. For
            ' example, if the last order is 5 the new profile gets 6; with no profiles the first
            ' one gets 1.
            If prodDt.Rows.Count > 0 Then
                prodRow = prodDt.Rows(prodDt.Rows.Count - 1)
                intProfileOrder = prodRow.Item("ProfileOrder") + 1
            Else
                intProfileOrder = 1
            End If

            ' The loop runs at least once and asks Subscription.UniqueIDExists again after each
            ' new key, leaving only when the key is not already known.
            Do
                ' Generate a unique id for the record based on the current server time
                strUniqueID = QAProduct.Module1.GetUniqueKey
            Loop While Subscription.UniqueIDExists(strUniqueID) ' In very rare cases it is possible to get duplicate keys, if this happens then regenerate the key


            ' Add new record to Profile
            m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("INSERT INTO Profile " & _
                                                          "(ProfileID, ProfileName, ProfileOrder, UniqueID) " & _
                                                          "VALUES (" & ProfileID & ", " & _
                                                          "'" & Replace(Trim(m_ProfileManagerForm.NewProfTextBox.Text), "'", "''") & "', " & _
                                                          intProfileOrder & ", " & _
                                                          "'" & strUniqueID & "')") ' Added unique id so an actual guid is saved with the record so it can be syncronised with live
            ' Registration happens only after the insert succeeded, because an insert failure
            ' jumps to the catch first. A registration failure still reports False, even though
            ' the profile row already exists.
            m_ProfileManagerForm.pForm.SubsDbFileInst.RegisterModuleToSubsInfo(strUniqueID, "Profile")


            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "AddNewProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Searches the given in-memory table for a matching UniqueID value. If the filter raises, it
    ''' shows the error and reports False, the same as "not found".
    ''' </summary>
    Private Function UniqueIdExists(ByVal dataTable1 As DataTable, ByVal uniqueId As String) As Boolean

        Try

            Dim resultDataRows() As DataRow

            resultDataRows = dataTable1.Select("UniqueID = '" & uniqueId & "'")

            If resultDataRows.GetLength(0) > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "UniqueIdExists", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Renames the selected list item's profile to the trimmed text in ExistingProfTextBox. Names
    ''' are compared after trimming, so " Audit " clashes with an existing "Audit". With no selected
    ''' item, SelectedItems(0) raises and the catch returns False.
    ''' </summary>
    Public Function UpdateExistingProfile() As Boolean
        Dim prodDt As DataTable

        Try
            ' Leaving out the profile's own ID lets a profile be saved under its current name
            ' without a false clash.
            prodDt = m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile " & _
                                     "WHERE ProfileName = '" & Replace(Trim(m_ProfileManagerForm.ExistingProfTextBox.Text), "'", "''") & "' AND " & _
                                     "ProfileID <> " & CInt(m_ProfileManagerForm.ProfileListView.SelectedItems(0).Tag))
            ' On a clash the text is selected and focused so the user can type over it; nothing is
            ' written.
            If prodDt.Rows.Count > 0 Then
                MessageBox.Show(Trim(m_ProfileManagerForm.ExistingProfTextBox.Text) & " already exists.", m_ProfileManagerForm.MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                m_ProfileManagerForm.ExistingProfTextBox.SelectAll()
                m_ProfileManagerForm.ExistingProfTextBox.Focus()
                Return False
            Else
                ' Single quotes are doubled so that names such as O'Brien stay inside the SQL
                ' string literal.
                m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE Profile " & _
                                                             "SET ProfileName = '" & Replace(Trim(m_ProfileManagerForm.ExistingProfTextBox.Text), "'", "''") & "' " & _
                                                             "WHERE ProfileID = " & CInt(m_ProfileManagerForm.ProfileListView.SelectedItems(0).Tag))
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "UpdateExistingProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Deletes the selected profile, then renumbers every remaining profile from 1 upward in its
    ''' old relative order. For example, orders 1, 2, 3, 4 with 2 removed become 1, 2, 3, so
    ''' AddNewProfile's "last order + 1" stays next to the others.
    ''' </summary>
    Public Sub RemoveProfile()
        Dim prodDt As DataTable
        Dim prodRow As DataRow
        Dim intCntI As Integer

        Try
            ' Requires a selected list item; with none, the exception is shown and nothing is
            ' deleted.
            m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("DELETE FROM Profile " & _
                                           "WHERE ProfileID = " & m_ProfileManagerForm.ProfileListView.SelectedItems(0).Tag)

            ' to make profile order as sequential number after removing the selected profile
            prodDt = m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder")
            ' Each remaining row is written back with its position plus one, one UPDATE per
            ' profile, whether or not its order changed.
            For intCntI = 0 To prodDt.Rows.Count - 1
                prodRow = prodDt.Rows(intCntI)
                m_ProfileManagerForm.pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE Profile " & _
                                               "SET ProfileOrder = " & intCntI + 1 & " WHERE " & _
                                               "ProfileID = " & prodRow.Item("ProfileID"))

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "RemoveProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try


    End Sub

    ''' <summary>
    ''' Brings every profile's node instances into line with the master TreeNodes table, then
    ''' renumbers sibling orders in each profile. It returns the top-level instance rows, or Nothing
    ''' after an error. The first profile in ProfileOrder is the reference for spotting deleted
    ''' master nodes, so the Profile table must have at least one row; otherwise Rows(0) raises and
    ''' the catch returns Nothing.
    ''' </summary>
    Public Function UpdateProfilesWithChangeInTreeNodes() As DataTable
        Dim prodDt As DataTable
        Dim tvTmplDt As DataTable
        Dim tvTmplDt2 As DataTable
        Dim prodRow As DataRow
        Dim tvTmplRow As DataRow
        Dim intCntI As Integer
        Dim intCntJ As Integer
        Dim intCntK As Integer
        Dim strSQL As String
        Dim intNodeOrder As Integer


        Try
            strSQL = "SELECT * FROM Profile ORDER BY ProfileOrder"
            prodDt = m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            ' The first half finds instances in the reference profile whose master node is gone.
            ' The second half finds master nodes that no profile instance points to. A row
            ' therefore has nulls on one side only, and the loop below uses that to tell a
            ' deletion from an addition.
            strSQL = "SELECT * FROM TreeNodesInst LEFT JOIN TreeNodes " & _
                     "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                     "WHERE TreeNodesInst.ProfileID = " & prodDt.Rows(0).Item("ProfileID") & " AND " & _
                     "TreeNodes.NodeID IS NULL " & _
                     "UNION " & _
                     "SELECT * " & _
                     "FROM TreeNodesInst " & _
                     "RIGHT JOIN TreeNodes " & _
                     "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                     "WHERE TreeNodesInst.NodeID IS NULL"

            tvTmplDt = m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            ' The bar counts one step per changed node, whatever the number of profiles that node
            ' touches.
            With m_CustTreeForm.ProgressBar1
                .Style = ProgressBarStyle.Continuous
                .Value = 0
                .Step = 1
                .Maximum = tvTmplDt.Rows.Count
                .Visible = True
            End With
            m_CustTreeForm.Label1.Text = "Updating profiles..."
            m_CustTreeForm.Label1.Visible = True
            m_CustTreeForm.Label1.Refresh()

            For intCntI = 0 To tvTmplDt.Rows.Count - 1
                tvTmplRow = tvTmplDt.Rows(intCntI)

                ' If a new node has been inserted into the master tree then insert it into each profile 
                If IsDBNull(tvTmplRow.Item(0)) Then
                    For intCntJ = 0 To prodDt.Rows.Count - 1
                        prodRow = prodDt.Rows(intCntJ)
                        ' Looks up the new node's siblings in this profile, through the parent ID
                        ' taken from Item(8), ordered so that the last row has the highest
                        ' NodeOrder.
                        strSQL = "SELECT TreeNodesInst.NodeID AS NodeID, " & _
                                        "TreeNodesInst.NodeOrder AS NodeOrder, " & _
                                        "TreeNodesInst.Hidden AS Hidden, " & _
                                        "TreeNodes.NodeName AS NodeName, " & _
                                        "TreeNodes.NodeType AS NodeType, " & _
                                        "TreeNodes.PNodeID AS PNodeID, " & _
                                        "TreeNodes.AllowSampTx AS AllowSampTx " & _
                                 "FROM TreeNodesInst INNER JOIN TreeNodes " & _
                                 "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                                 "WHERE TreeNodes.PNodeID = " & tvTmplRow.Item(8) & " AND " & _
                                 "TreeNodesInst.ProfileID = " & prodRow.Item("ProfileID") & " " & _
                                 "ORDER BY TreeNodesInst.NodeOrder"
                        tvTmplDt2 = m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
                        ' The new node goes after its existing siblings; for example, siblings
                        ' ordered 1 to 3 give it 4, and a parent with no children in this profile
                        ' gives it 1.
                        If tvTmplDt2.Rows.Count > 0 Then
                            intNodeOrder = tvTmplDt2.Rows(tvTmplDt2.Rows.Count - 1).Item("NodeOrder") + 1
                        Else
                            intNodeOrder = 1
                        End If
                        ' Item(4) is the master node's ID. The row is added to every profile, so
                        ' each profile gets its own instance.
                        strSQL = "INSERT INTO TreeNodesInst (NodeID, NodeOrder, Hidden, ProfileID) " & _
                                 "VALUES (" & tvTmplRow.Item(4) & ", " & _
                                             intNodeOrder & ", " & _
                                             "2, " & _
                                             prodRow.Item("ProfileID") & ")"
                        m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                    Next
                ElseIf IsDBNull(tvTmplRow.Item(4)) Then     ' if a node has been deleted from the master tree then delete it from each profile
                    ' The delete is not limited by ProfileID, so an orphan found in the reference
                    ' profile is removed from every profile in one statement.
                    strSQL = "DELETE FROM TreeNodesInst " & _
                                "WHERE NodeID = " & tvTmplRow.Item(0)
                    m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                End If
                m_CustTreeForm.ProgressBar1.Value = m_CustTreeForm.ProgressBar1.Value + 1
            Next

            ' Top-level instances across all profiles; its row count is the total number of
            ' top-level steps the sort loop below will report.
            strSQL = "SELECT TreeNodesInst.NodeID AS NodeID, " & _
                            "TreeNodesInst.NodeOrder AS NodeOrder, " & _
                            "TreeNodesInst.Hidden AS Hidden, " & _
                            "TreeNodes.NodeName AS NodeName, " & _
                            "TreeNodes.NodeType AS NodeType, " & _
                            "TreeNodes.PNodeID AS PNodeID, " & _
                            "TreeNodes.AllowSampTx AS AllowSampTx " & _
                     "FROM TreeNodesInst INNER JOIN TreeNodes " & _
                     "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                     "WHERE TreeNodes.PNodeID = " & 0

            tvTmplDt = m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            With m_CustTreeForm.ProgressBar1
                .Style = ProgressBarStyle.Continuous
                .Value = 0
                .Step = 1
                .Maximum = tvTmplDt.Rows.Count
                .Visible = True
            End With
            m_CustTreeForm.Label1.Text = "Sorting tree ndoes..."
            m_CustTreeForm.Label1.Refresh()
            ' Renumbers each profile separately, starting at the root (parent 0) and working down
            ' the whole tree.
            For intCntK = 0 To prodDt.Rows.Count - 1

                tvTmplRow = prodDt.Rows(intCntK)
                Call SortNodeOrderInTreeNodesInst(0, tvTmplRow.Item("ProfileID"))
            Next

            Return tvTmplDt


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "UpdateProfilesWithChangeInTreeNodes", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return Nothing

        Finally
            ' Runs on success and failure alike, so the progress controls never stay on screen
            ' after the method returns.
            m_CustTreeForm.ProgressBar1.Visible = False
            m_CustTreeForm.Label1.Visible = False

        End Try

    End Function

    ''' <summary>
    ''' Renumbers one parent's children in a profile to 1, 2, 3… in their current order, then
    ''' recurses into each child, so the whole subtree below PNodeID gets contiguous orders. For
    ''' example, siblings ordered 1, 4, 9 become 1, 2, 3. It has no error handling of its own;
    ''' exceptions rise to the caller's catch.
    ''' </summary>
    Private Sub SortNodeOrderInTreeNodesInst(ByVal PNodeID As Integer, ByVal ProfileID As Integer)
        Dim prodDt As DataTable
        Dim prodRow As DataRow
        Dim strSQL As String
        Dim intCntL As Integer


        strSQL = "SELECT TreeNodesInst.NodeID AS NodeID, " & _
                        "TreeNodesInst.NodeOrder AS NodeOrder, " & _
                        "TreeNodesInst.Hidden AS Hidden, " & _
                        "TreeNodes.NodeName AS NodeName, " & _
                        "TreeNodes.NodeType AS NodeType, " & _
                        "TreeNodes.PNodeID AS PNodeID, " & _
                        "TreeNodes.AllowSampTx AS AllowSampTx " & _
                 "FROM TreeNodesInst INNER JOIN TreeNodes " & _
                 "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                 "WHERE TreeNodes.PNodeID = " & PNodeID & " AND " & _
                 "TreeNodesInst.ProfileID = " & ProfileID & " " & _
                 "ORDER BY TreeNodesInst.NodeOrder"

        prodDt = m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
        For intCntL = 0 To prodDt.Rows.Count - 1
            prodRow = prodDt.Rows(intCntL)
            ' The ProfileID condition keeps the update inside one profile, because the same NodeID
            ' has an instance in every profile.
            strSQL = "UPDATE TreeNodesInst SET NodeOrder = " & intCntL + 1 & " " & _
                     "WHERE NodeID = " & prodRow.Item("NodeID") & " " & _
                     "AND ProfileID = " & ProfileID
            m_CustTreeForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            ' Depth-first: a child's own children are renumbered before its next sibling is
            ' handled.
            Call SortNodeOrderInTreeNodesInst(prodRow.Item("NodeID"), ProfileID)
            ' Only top-level children advance the bar, matching the maximum set from the top-level
            ' instance count.
            If PNodeID = 0 Then m_CustTreeForm.ProgressBar1.Value = m_CustTreeForm.ProgressBar1.Value + 1
        Next

    End Sub

    ''' <summary>
    ''' Brings each profile's content instances into line with MasterRTFContent. It first deletes
    ''' instances whose master file is gone, then gives each master file that has no instance a new
    ''' row in every profile, and finally renumbers file orders. The first profile in ProfileOrder
    ''' is the reference for spotting deleted files.
    ''' </summary>
    Public Sub UpdateProfilesWithChangeInMRTFContent()
        Dim prodDt As DataTable
        Dim tvTmplDt As DataTable
        Dim fileOrderDt As DataTable
        Dim combiTmplDt As DataTable
        Dim prodRow As DataRow
        Dim tvTmplRow As DataRow
        Dim intCntI As Integer
        Dim intCntJ As Integer
        Dim intCntK As Integer
        Dim strSQL As String
        Dim intFileOrder As Integer
        Dim intCntL As Integer
        Dim intCntM As Integer
        Dim noChange As Boolean

        Try
            strSQL = "SELECT * FROM Profile ORDER BY ProfileOrder"
            prodDt = m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            ' Finds instances in the reference profile whose master file no longer exists; Item(0)
            ' is the instance's FileID.
            strSQL = "SELECT * FROM MasterRTFContentInst LEFT JOIN MasterRTFContent " & _
                     "ON MasterRTFContentInst.FileID = MasterRTFContent.FileID " & _
                     "WHERE MasterRTFContentInst.ProfileID = " & prodDt.Rows(0).Item("ProfileID") & " AND " & _
                     "MasterRTFContent.FileID IS NULL"
            tvTmplDt = m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            ' noChange is set only inside this loop, so the renumbering further down runs only
            ' when at least one deleted file was found.
            For intCntI = 0 To tvTmplDt.Rows.Count - 1
                noChange = True
                tvTmplRow = tvTmplDt.Rows(intCntI)

                ' Delete all deleted MRTF from MasterRTFContentInst and MRTFCombiTempInst
                strSQL = "DELETE FROM MasterRTFContentInst " & _
                         "WHERE FileID = " & tvTmplRow.Item(0)
                m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

                strSQL = "DELETE FROM MRTFCombiTempInst " & _
                         "WHERE FileID = " & tvTmplRow.Item(0)
                m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

            Next

            ' Add all new added MRTF from MasterRTFContentInst
            strSQL = "SELECT * FROM MasterRTFContentInst RIGHT JOIN MasterRTFContent " & _
                     "ON MasterRTFContentInst.FileID = MasterRTFContent.FileID " & _
                     "WHERE MasterRTFContentInst.FileID IS NULL"
            tvTmplDt = m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            For intCntJ = 0 To tvTmplDt.Rows.Count - 1

                tvTmplRow = tvTmplDt.Rows(intCntJ)
                For intCntK = 0 To prodDt.Rows.Count - 1
                    prodRow = prodDt.Rows(intCntK)
                    strSQL = "SELECT * FROM MasterRTFContentInst " & _
                             "WHERE ProfileID = " & prodRow.Item("ProfileID") & " " & _
                             "ORDER BY MasterRTFContentInst.FileOrder"
                    ' Queried again for every insert, so two new files added to one profile get
                    ' consecutive orders; for example, a last order of 7 gives 8 and then 9.
                    fileOrderDt = m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
                    If fileOrderDt.Rows.Count > 0 Then
                        intFileOrder = fileOrderDt.Rows(fileOrderDt.Rows.Count - 1).Item("FileOrder") + 1
                    Else
                        intFileOrder = 1
                    End If
                    ' New files are added with Included set to 0, so they start out of the
                    ' document until someone includes them.
                    strSQL = "INSERT INTO MasterRTFContentInst (FileID, FileOrder, Included, Hidden, ProfileID) " & _
                             "VALUES (" & tvTmplRow.Item(5) & ", " & _
                                         intFileOrder & ", " & _
                                         "0, " & _
                                         "2, " & _
                                         prodRow.Item("ProfileID") & ")"
                    m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                Next


            Next

            If noChange Then

                ' Sort file order in MasterRTFContentInst
                For intCntL = 0 To prodDt.Rows.Count - 1
                    tvTmplRow = prodDt.Rows(intCntL)
                    Call SortFileOrderInMasterRTFContentInst(tvTmplRow.Item("ProfileID"))
                Next

                ' Each combination template's file list is renumbered separately, since
                ' MRTFCombiTempInst rows were deleted as well.
                strSQL = "SELECT * FROM MRTFCombiTemplate ORDER BY TemplateOrder"
                combiTmplDt = m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)

                ' Sort file order in MRTFCombiTempInst
                For intCntM = 0 To combiTmplDt.Rows.Count - 1

                    tvTmplRow = combiTmplDt.Rows(intCntM)
                    Call SortFileOrderInMRTFCombiTemplate(tvTmplRow.Item("TemplateID"))
                Next


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in " & "UpdateProfilesWithChangeInMRTFContent", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers one profile's content rows to 1, 2, 3… in their current FileOrder; for example, 2,
    ''' 5, 6 become 1, 2, 3. Errors rise to the caller's catch.
    ''' </summary>
    Private Sub SortFileOrderInMasterRTFContentInst(ByVal ProfileID As Integer)
        Dim tvTmplRow As DataRow
        Dim tvTmplDt As DataTable
        Dim intCntJ As Integer
        Dim strSQL As String

        strSQL = "SELECT * FROM MasterRTFContentInst " & _
                         "WHERE ProfileID = " & ProfileID & " " & _
                         "ORDER BY FileOrder"
        tvTmplDt = m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
        For intCntJ = 0 To tvTmplDt.Rows.Count - 1
            tvTmplRow = tvTmplDt.Rows(intCntJ)
            ' The ProfileID condition keeps the update inside one profile, because each FileID has
            ' a row in every profile.
            strSQL = "UPDATE MasterRTFContentInst SET FileOrder = " & intCntJ + 1 & " " & _
                     "WHERE FileID = " & tvTmplRow.Item("FileID") & " " & _
                     "AND ProfileID = " & ProfileID
            m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
        Next

    End Sub

    ''' <summary>
    ''' Renumbers one combination template's files to 1, 2, 3… in their current FileOrder, keyed by
    ''' FileID and TemplateID together. Errors rise to the caller's catch.
    ''' </summary>
    Private Sub SortFileOrderInMRTFCombiTemplate(ByVal TemplateID As Integer)
        Dim tvTmplRow As DataRow
        Dim tvTmplDt As DataTable
        Dim intCntJ As Integer
        Dim strSQL As String

        strSQL = "SELECT * FROM MRTFCombiTempInst " & _
                         "WHERE TemplateID = " & TemplateID & " " & _
                         "ORDER BY FileOrder"
        tvTmplDt = m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
        For intCntJ = 0 To tvTmplDt.Rows.Count - 1
            tvTmplRow = tvTmplDt.Rows(intCntJ)
            strSQL = "UPDATE MRTFCombiTempInst SET FileOrder = " & intCntJ + 1 & " " & _
                     "WHERE FileID = " & tvTmplRow.Item("FileID") & " " & _
                     "AND TemplateID = " & TemplateID
            m_ImportMultiMRTFToMDBForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
        Next

    End Sub

End Class
