Imports SpreadsheetGear

''' <summary>
''' Ties one project file's database to its spreadsheet and tree view helpers. Construct it with the
''' path, then set GrpFilterID, then set ParentForm, and only after that call Load. Load works
''' through the worksheet and tree view objects that the ParentForm setter creates.
''' </summary>
Public Class clsIMDFile
    Private m_DatabaseInst As clsDatabase
    Private m_WorkSheetInst As clsWorkSheet
    Private m_TreeViewInst As clsTreeView
    Private m_IMDFilePath As String
    Private m_ParentForm As frmMain
    Private m_imageList As ImageList
    Private m_SelProfileID As Integer
    Private _selProfileName As String
    Private m_GrpFilterID As Integer
    ''' <summary>
    ''' Becomes True only when SetProfileUniqueId gets through every profile row without an
    ''' exception; nothing in this class sets it back to False.
    ''' </summary>
    Private _profileUniqueIdSet As Boolean
    Public ReadOnly Property ProfileUniqueIdSet() As Boolean
        Get
            Return _profileUniqueIdSet
        End Get
    End Property

    ''' <summary>
    ''' Only the ParentForm setter reads this value, copying it into the new tree view, so a value
    ''' set after ParentForm never reaches that tree view.
    ''' </summary>
    Public WriteOnly Property GrpFilterID() As Integer
        Set(ByVal value As Integer)
            m_GrpFilterID = value
        End Set
    End Property
    ''' <summary>
    ''' Declared without a type, so it takes and returns Object, though the value is stored as an
    ''' Integer. Load treats -1 as the full master tree and any positive value as a profile ID. For
    ''' any other value, including the default 0, Load picks no query and passes an empty string to
    ''' ExecuteReader.
    ''' </summary>
    Public Property SelProfileID()
        Get
            Return m_SelProfileID
        End Get
        Set(ByVal value)
            m_SelProfileID = value
        End Set
    End Property
    Public Property SelProfileName() As String
        Get
            Return _selProfileName
        End Get
        Set(ByVal value As String)
            _selProfileName = value
        End Set
    End Property

    ''' <summary>
    ''' Each time this is set, new worksheet and tree view helpers replace any earlier ones, so any
    ''' state held in the old helpers is lost. The tree view gets the image list from the
    ''' constructor, which is Nothing when the one-argument constructor was used.
    ''' </summary>
    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal value As frmMain)
            m_ParentForm = value
            m_WorkSheetInst = New clsWorkSheet()
            m_WorkSheetInst.ParentForm = m_ParentForm
            m_TreeViewInst = New clsTreeView(m_imageList)
            m_TreeViewInst.ParentForm = m_ParentForm
            m_TreeViewInst.GrpFilterID = m_GrpFilterID
        End Set
    End Property

    Public ReadOnly Property DatabaseInst() As clsDatabase
        Get
            Return m_DatabaseInst
        End Get
    End Property
    Public ReadOnly Property WorkSheetInst() As clsWorkSheet
        Get
            Return m_WorkSheetInst
        End Get
    End Property
    Public ReadOnly Property TreeViewInst() As clsTreeView
        Get
            Return m_TreeViewInst
        End Get
    End Property
    Public ReadOnly Property IMDFilePath() As String
        Get
            Return m_IMDFilePath
        End Get
    End Property

    ''' <summary>
    ''' Makes the TreeNodes table match the workbook's visible sheets. It makes sure a top-level
    ''' 'Available Sheets' group exists, removes WS nodes whose sheet is no longer visible, and adds
    ''' a WS node under that group for each visible sheet that has none. Errors are shown in a
    ''' message box and not rethrown, so Load carries on afterwards.
    ''' </summary>
    Private Sub SynchroniseTreeTableWithWSList()
        Dim availableSheetsNodeID As Integer, _
            wsheetList As IWorksheets, lstView1 As ListView, lstView2 As ListView, insertCmd As String, _
            ttdRow As DataRow
        Dim ttdTable As DataTable, aData() As DataRow, listViewItemInst As ListViewItem
        Dim nextNodeID As Integer, nodeOrder As Integer, i As Integer, j As Integer
        Try
            wsheetList = m_WorkSheetInst.GetWorksheetList

            ' Stops the sync before the tree table is read or changed.
            If wsheetList Is Nothing Then
                Throw New Exception("No worksheet is found in Spreadsheet file.")
            End If

            ttdTable = m_DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")

            ' First check whether the table contains any records or not.
            ' If it doesnot, then we should add 'Available Sheets' node in it.
            If ttdTable.Rows.Count = 0 Then
                ' The table was just found empty, so the MAX query below returns null and the
                ' group gets NodeOrder 1; PNodeID 0 and Depth 0 make it a top-level node.
                nextNodeID = m_DatabaseInst.GetNextNodeIDInTreeNodes
                ttdTable = m_DatabaseInst.ExecuteReader("SELECT MAX(NodeOrder) AS MaxOrder FROM TreeNodes WHERE PNodeID = 0")
                ttdRow = ttdTable.Rows(0)
                If ttdRow.IsNull(0) Then
                    nodeOrder = 1
                Else
                    nodeOrder = CInt(ttdRow.Item(0)) + 1
                End If
                insertCmd = "INSERT INTO TreeNodes(NodeID, NodeName, Depth, NodeOrder, PNodeID, NodeType) VALUES (" & nextNodeID & ", 'Available Sheets', 0, " & nodeOrder & ", 0, 'Group')"
                m_DatabaseInst.ExecuteNonQuery(insertCmd)
                ' Read again so the Select below can find the group row just inserted.
                ttdTable = m_DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")
            End If

            ' If a non-empty table has no row with this name, aData(0) throws and the Catch ends
            ' the whole sync after showing the message.
            aData = ttdTable.Select("NodeName = 'Available Sheets'")
            ttdRow = aData(0)
            availableSheetsNodeID = CInt(ttdRow.Item("NodeID"))
            ' NodeID 0 is refused because 0 is the PNodeID that marks top-level nodes, so new
            ' sheet nodes would be placed at the root instead of under the group.
            If availableSheetsNodeID = 0 Then
                Throw New Exception("Available Sheets node has not been found in the Table.")
            End If
            ' Both checks read the same snapshot, taken before any delete or insert, so neither
            ' result is affected by the changes made below.
            lstView1 = VerifyWSheetsAgainstTable(wsheetList, ttdTable)
            lstView2 = VerifyTableAgainstWSheets(ttdTable, wsheetList)
            ' Each verifier shows its own error and returns Nothing, which ends the sync here.
            If lstView1 Is Nothing Or lstView2 Is Nothing Then
                Throw New Exception("Error in Verifying procedure.")
            End If

            ' Each item's text is a NodeID. The stale node's children are deleted first, then the
            ' node itself; only one level below the node is removed.
            For i = 0 To lstView2.Items.Count - 1
                listViewItemInst = lstView2.Items.Item(i)
                ' Only items tagged UnChecked are deleted, and the tag comparison ignores case.
                If listViewItemInst.Tag.ToString.ToUpper = "UNCHECKED" Then
                    m_DatabaseInst.ExecuteNonQuery("DELETE FROM TreeNodes WHERE PNodeID = " & listViewItemInst.Text)
                    m_DatabaseInst.ExecuteNonQuery("DELETE FROM TreeNodes WHERE NodeID = " & listViewItemInst.Text)
                End If
            Next

            ' Names are compared without regard to case, so a sheet renamed only in case keeps its
            ' node. Any other rename deletes the old node in the loop above and adds a new one
            ' here.
            For j = 0 To lstView1.Items.Count - 1
                listViewItemInst = lstView1.Items.Item(j)
                If listViewItemInst.Tag.ToString.ToUpper = "NONEXIST" Then
                    ' The ID and the order are fetched again for every sheet, so consecutive
                    ' inserts follow each other: if the group's children have a highest NodeOrder
                    ' of 3, two new sheets get 4 and 5.
                    nextNodeID = m_DatabaseInst.GetNextNodeIDInTreeNodes
                    ttdTable = m_DatabaseInst.ExecuteReader("SELECT MAX(NodeOrder) AS MaxOrder FROM TreeNodes WHERE PNodeID = " & availableSheetsNodeID)
                    ttdRow = ttdTable.Rows(0)
                    If ttdRow.IsNull(0) Then
                        nodeOrder = 1
                    Else
                        nodeOrder = CInt(ttdRow.Item(0)) + 1
                    End If
                    ' Single quotes in the sheet name are doubled so the name stays one SQL string
                    ' literal; the node gets Depth 1 and type WS under the group.
                    insertCmd = "INSERT INTO TreeNodes(NodeID, NodeName, Depth, NodeOrder, PNodeID, NodeType) VALUES (" & nextNodeID & ", '" & listViewItemInst.Text.Replace("'", "''") & "', 1, " & nodeOrder & ", " & availableSheetsNodeID & ", 'WS')"
                    m_DatabaseInst.ExecuteNonQuery(insertCmd)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SynchroniseTreeTableWithWSList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        ' release resources
        ttdTable = Nothing
        ttdRow = Nothing
        lstView1 = Nothing
        lstView2 = Nothing
        listViewItemInst = Nothing
        aData = Nothing
    End Sub
    ''' <summary>
    ''' Returns a ListView used only as a list of name and tag pairs, with one item per visible
    ''' sheet. An item is tagged Exist when the table has a WS row with the same name in any case,
    ''' and NonExist otherwise. Hidden sheets are skipped, so they never get a node.
    ''' </summary>
    Private Function VerifyWSheetsAgainstTable(ByVal WSheets As IWorksheets, _
                                            ByVal dtTable As DataTable) As ListView

        ' Checks if all the worksheets exist in the table or not.
        ' It returns a listview. Each listview item consists of the name of the worksheet.
        ' in its text property and it is constructed as follows:
        ' If the worksheet exists in the table, then the tag propery of the corresponding listview 
        ' is set to Exist, otherwise it set to NonExist. 
        Dim wsheetName As String, lstView As ListView, listViewItemInst As ListViewItem
        Dim bFoundWS As Boolean, ttdDataRow As DataRow, nodeType As String
        Dim i As Integer, j As Integer
        ' The workbook view lock is held for the whole walk over the sheets and is released in
        ' Finally even when an error occurs.
        m_WorkSheetInst.WorkbookView.GetLock()
        Try
            lstView = New ListView

            For i = 0 To WSheets.Count - 1
                If WSheets.Item(i).Visible = SheetVisibility.Visible Then
                    wsheetName = WSheets.Item(i).Name
                    bFoundWS = False
                    For j = 0 To dtTable.Rows.Count - 1
                        ttdDataRow = dtTable.Rows(j)
                        nodeType = CStr(ttdDataRow.Item("NodeType"))
                        If nodeType.ToUpper = "WS" Then
                            ' ToString is used here rather than CStr, so a null NodeName reads as
                            ' an empty string and simply fails to match.
                            If ttdDataRow.Item("NodeName").ToString.ToUpper = wsheetName.ToUpper Then
                                bFoundWS = True
                                Exit For
                            End If
                        End If
                    Next
                    If bFoundWS Then
                        listViewItemInst = lstView.Items.Add(wsheetName)
                        listViewItemInst.Tag = "Exist"
                    Else
                        listViewItemInst = lstView.Items.Add(wsheetName)
                        listViewItemInst.Tag = "NonExist"
                    End If
                End If
            Next
            VerifyWSheetsAgainstTable = lstView

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in VerifyWSheetsAgainstTable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Nothing tells the caller to stop the sync.
            VerifyWSheetsAgainstTable = Nothing
        Finally
            m_WorkSheetInst.WorkbookView.ReleaseLock()
        End Try
    End Function

    ''' <summary>
    ''' Does the reverse check, starting from the table. Each WS row becomes an item whose text is
    ''' its NodeID, tagged Checked when a visible sheet has the same name in any case and UnChecked
    ''' otherwise. A sheet that still exists but is hidden counts as missing, so hiding a sheet
    ''' removes its node on the next load.
    ''' </summary>
    Private Function VerifyTableAgainstWSheets(ByVal dtTable As DataTable, _
                                               ByVal WSheets As IWorksheets) As ListView


        ' Checks whether all the worksheets in the table exists in the workbook or not.
        ' If it doesnt, then it adds them in the listbox for further operations
        Dim ttdDataRow As DataRow, nodeID As Integer, nodeName As String, nodeType As String
        Dim i As Integer, bFoundWS As Boolean, j As Integer
        Dim lstView As ListView, wsheetName As String, listViewItemInst As ListViewItem
        m_WorkSheetInst.WorkbookView.GetLock()
        Try
            lstView = New ListView

            For i = 0 To dtTable.Rows.Count - 1
                ttdDataRow = dtTable.Rows(i)
                nodeType = CStr(ttdDataRow.Item("NodeType"))
                If nodeType.ToUpper = "WS" Then
                    nodeID = CInt(ttdDataRow.Item("NodeID"))
                    nodeName = CStr(ttdDataRow.Item("NodeName"))

                    bFoundWS = False

                    For j = 0 To WSheets.Count - 1
                        If WSheets.Item(j).Visible = SheetVisibility.Visible Then
                            wsheetName = WSheets.Item(j).Name
                            If wsheetName.ToUpper = nodeName.ToUpper Then
                                bFoundWS = True
                                Exit For
                            End If
                        End If
                    Next
                    If bFoundWS Then
                        ' The item text holds the NodeID, which the caller puts directly into its
                        ' DELETE commands.
                        listViewItemInst = lstView.Items.Add(CStr(nodeID))
                        listViewItemInst.Tag = "Checked"
                    Else
                        listViewItemInst = lstView.Items.Add(CStr(nodeID))
                        listViewItemInst.Tag = "UnChecked"
                    End If
                End If
            Next

            VerifyTableAgainstWSheets = lstView
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in VerifyTableAgainstWSheets", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            VerifyTableAgainstWSheets = Nothing
        Finally
            m_WorkSheetInst.WorkbookView.ReleaseLock()
        End Try
    End Function

    ''' <summary>
    ''' Opens the spreadsheet and then, in this order, repairs TreeNodes, fills in TreeNodesInst,
    ''' seeds the header and footer data and fills the tree view. Returns False when the spreadsheet
    ''' does not open or any step throws; exceptions that reach this Catch are dropped without a
    ''' message.
    ''' </summary>
    Public Function Load() As Boolean
        ' This function is responsible to open the IMD file
        Dim sqlSelect As String = String.Empty
        Try

            ' The database is handed to the worksheet helper before the spreadsheet is opened. If
            ' ParentForm was never set, the helper is Nothing, this line throws and Load returns
            ' False.
            m_WorkSheetInst.DatabaseInst = m_DatabaseInst

            '' IMD file is loaded here. All it does is to read the content of the IMD file.
            '' If the IMD is opened properly, then the SpreadsheetGear object is valid
            '' and it verifies it by checking whether a Worksheet object is available or not.
            If m_WorkSheetInst.OpenSpreadsheetFile Then

                ' First synchronise the treenodes and the worksheets available in spreadsheetgear
                ' object.
                SynchroniseTreeTableWithWSList()

                ' 1. The SynchroniseTreeTableWithWSList function might insert new ws node in treenodes table in IMD file.
                '    But TreeNodesInst table is not aware of the insertion. So the new node won't be visible in the treeview when
                '    TreeViewInst is further called to refresh the treeview in below.
                ' 2. There are some situations, during which, the treenodesinst is found empty although treenodes has records.
                '    So to resolve the above, first it is checked whether treenodesinst and profile table exists in the
                '    imd file. If it doesnt, then we simply grab the contents of treenodes. Otherwise we 
                '    iterate over each record of treenodes and with each record the profile table
                '    and make sure each record in treenodes is also in treenodesinst for each profileid

                SyncTreeNodesWithTreeNodesInst()

                ' Checks whether the HDRFTRPgNum Table contains any information or not.
                ' If not, then a default set of data is inserted with the first time.
                Call SetHDRFTRPgNumInfo()

                ' -1 loads every master node in its own NodeOrder. A positive profile ID loads
                ' that profile's TreeNodesInst rows joined to TreeNodes, so order and Hidden come
                ' from the profile while name, type and parent come from the master row.
                If m_SelProfileID = -1 Then
                    sqlSelect = "SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"
                ElseIf m_SelProfileID > 0 Then
                    sqlSelect = "SELECT TreeNodesInst.NodeID AS NodeID, TreeNodesInst.NodeOrder AS NodeOrder, TreeNodesInst.Hidden AS Hidden, TreeNodes.NodeName AS NodeName, TreeNodes.NodeType AS NodeType, " & _
                                "TreeNodes.PNodeID AS PNodeID, TreeNodes.AllowSampTx AS AllowSampTx, TreeNodes.GrpFilterID AS GrpFilterID, TreeNodes.ReadOnlyTx AS ReadOnlyTx, TreeNodes.NodeNameInst AS NodeNameInst FROM " & _
                                "TreeNodesInst INNER JOIN TreeNodes ON TreeNodesInst.NodeID = TreeNodes.NodeID WHERE TreeNodesInst.ProfileID = " & CStr(m_SelProfileID) & " ORDER BY TreeNodesInst.NodeOrder"


                End If
                ' Now parse the nodes and insert them into the treeview
                m_TreeViewInst.RefreshTreeView(m_DatabaseInst.ExecuteReader(sqlSelect))

                ' Returned even when SynchroniseTreeTableWithWSList or SetHDRFTRPgNumInfo showed
                ' an error, because both catch their own exceptions.
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gives every profile a TreeNodesInst row for every TreeNodes row, copying the master
    ''' NodeOrder into each new row. For example, 3 nodes and 2 profiles with one pair already
    ''' present give 5 inserts. It runs after SynchroniseTreeTableWithWSList so that newly added
    ''' sheet nodes get rows too. It has no Try, so a database error goes up to Load, which then
    ''' returns False.
    ''' </summary>
    Private Sub SyncTreeNodesWithTreeNodesInst()

        ' Check whether the TreeNodesInst table and Profile table exists in the imd file or not.
        ' This is not a check for a particular imd file. Therefore it is done here rather than
        ' in opendatabase procedure.
        ' In any case it searches the database for any necessary tables. 
        Dim treeNodesDBTable As DataTable
        Dim treeNodesInstDBTable As DataTable
        Dim profileTable As DataTable
        Dim adataRow As DataRow
        Dim arrayData() As DataRow
        ' Both tables must exist; otherwise nothing is checked or inserted.
        If m_DatabaseInst.CheckIfTableExists("TreeNodesInst") And m_DatabaseInst.CheckIfTableExists("Profile") Then
            treeNodesDBTable = m_DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes")
            ' TreeNodesInst is read only once, and each node and profile pair is checked only
            ' once, so working from this snapshot cannot cause a duplicate insert. Rows for nodes
            ' already deleted from TreeNodes stay in place, and Load's inner join skips them.
            treeNodesInstDBTable = m_DatabaseInst.ExecuteReader("SELECT * FROM TreeNodesInst")

            profileTable = m_DatabaseInst.ExecuteReader("SELECT * FROM Profile")
            ' Now check for each record in TreeNodes if that record is available in the TreeNodesInst for
            ' for each Profile ID.

            Dim i As Integer
            Dim j As Integer
            Dim sqlCommand As String

            For i = 0 To treeNodesDBTable.Rows.Count - 1
                adataRow = treeNodesDBTable.Rows(i)

                For j = 0 To profileTable.Rows.Count - 1
                    arrayData = treeNodesInstDBTable.Select("NodeID = " & adataRow.Item("NodeID") & " AND ProfileID = " & profileTable.Rows(j).Item("ProfileID"))
                    If arrayData.GetLength(0) = 0 Then
                        sqlCommand = "INSERT INTO TreeNodesInst (NodeID, NodeOrder, ProfileID) VALUES (" & adataRow.Item("NodeID") & ", " & adataRow.Item("NodeOrder") & ", " & profileTable.Rows(j).Item("ProfileID") & ")"
                        m_DatabaseInst.ExecuteNonQuery(sqlCommand)
                    End If
                Next
            Next
        End If
        ' Free up resources
        treeNodesDBTable = Nothing
        treeNodesInstDBTable = Nothing
        profileTable = Nothing
        adataRow = Nothing
        arrayData = Nothing

    End Sub

    ''' <summary>
    ''' The ImageList is kept only so it can be passed to the tree view when ParentForm is set.
    ''' </summary>
    Public Sub New(ByVal IMDFilePath As String, ByVal ImageList As ImageList)
        ' Initializes the database class and tries to open it.
        m_IMDFilePath = IMDFilePath
        m_DatabaseInst = New clsDatabase(m_IMDFilePath, String.Empty, String.Empty)
        m_imageList = ImageList
    End Sub

    ''' <summary>
    ''' No image list is stored, so a tree view built later by ParentForm gets Nothing.
    ''' </summary>
    Public Sub New(ByVal IMDFilePath As String)
        ' Initializes the database class and tries to open it.
        m_IMDFilePath = IMDFilePath
        m_DatabaseInst = New clsDatabase(m_IMDFilePath, String.Empty, String.Empty)
    End Sub

    ''' <summary>
    ''' Returns the database's IsSpreadSheetTableLatest result unchanged.
    ''' </summary>
    Public Function CheckIfXLSExists() As Boolean
        ' To check if the Spreadsheet file exists and the times matches to be same.
        If m_DatabaseInst.IsSpreadSheetTableLatest Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Counts top-level rows and needs more than one, because the 'Available Sheets' group is
    ''' itself top-level. With only that group the count is 1 and the result is False.
    ''' </summary>
    Public Function CheckIfAnyGroupExists() As Boolean
        Dim tTable As DataTable
        CheckIfAnyGroupExists = False
        tTable = m_DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE PNodeID = 0")
        If tTable.Rows.Count > 1 Then
            CheckIfAnyGroupExists = True
        End If
        tTable = Nothing
    End Function

    ''' <summary>
    ''' Seeds rows 1 to 3 (header, footer and page number) only when the table is completely empty.
    ''' A table with any row at all, even a partial set, is left untouched. Errors are shown and not
    ''' rethrown.
    ''' </summary>
    Private Sub SetHDRFTRPgNumInfo()
        ' Checks whether the HDRFTRPgNum Table contains any information or not.
        ' If not, then a default set of data is inserted with the first time.
        Dim tTable As DataTable

        Try
            tTable = m_DatabaseInst.ExecuteReader("SELECT * FROM HDRFTRPgNum")
            If tTable.Rows.Count = 0 Then

                m_DatabaseInst.ExecuteNonQuery("INSERT INTO HDRFTRPgNum(ID, Item, InsChecked, InsText, CompanyFormat) VALUES (1, 'Header', 1, 'Information Memorandum Prepared For:', 1)")
                m_DatabaseInst.ExecuteNonQuery("INSERT INTO HDRFTRPgNum(ID, Item, InsChecked, InsText, CompanyFormat) VALUES (2, 'Footer', 1, 'Copyright. All Rights Reserved.', 4)")
                m_DatabaseInst.ExecuteNonQuery("INSERT INTO HDRFTRPgNum(ID, Item, InsChecked) VALUES (3, 'PageNum', 1)")


            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetHDRFTRPgNumInfo", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        tTable = Nothing
    End Sub

    ''' <summary>
    ''' Gives a new key to every profile whose UniqueID is null, empty or only whitespace, and
    ''' leaves existing keys alone. Each key comes from GetUniqueKey and is drawn again while
    ''' Subscription.UniqueIDExists reports it as taken. The flag is set only after every row is
    ''' handled; on an error the message is shown and the flag keeps its old value. Load does not
    ''' call this method.
    ''' </summary>
    Public Sub SetProfileUniqueId()
        Dim profileDBTable As DataTable
        Dim strCommand As String
        Dim valueExists As Boolean
        Dim i As Integer
        Dim id As String
        Try
            strCommand = "SELECT * FROM Profile ORDER BY ProfileID ASC"
            profileDBTable = m_DatabaseInst.ExecuteReader(strCommand)


            For i = 0 To profileDBTable.Rows.Count - 1

                valueExists = True

                If IsDBNull(profileDBTable.Rows(i).Item("UniqueID")) Then
                    valueExists = False
                Else
                    If String.IsNullOrEmpty(profileDBTable.Rows(i).Item("UniqueID").ToString.Trim) Then
                        valueExists = False

                    End If


                End If


                If Not valueExists Then
                    Do
                        id = GetUniqueKey()
                    Loop While Subscription.UniqueIDExists(id)
                    ' Rows are updated one at a time, in ProfileID order, from the snapshot read
                    ' above.
                    strCommand = "UPDATE Profile SET UniqueID = '" & id & "' WHERE ProfileID = " & profileDBTable.Rows(i).Item("ProfileID")
                    m_DatabaseInst.ExecuteNonQuery(strCommand)

                End If

            Next
            _profileUniqueIdSet = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetProfileUniqueId", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    ''' <summary>
    ''' Returns True when dataTable1 holds at least one row whose UniqueID equals uniqueId. Any
    ''' filter error is shown in a message box and reported as False.
    ''' </summary>
    Private Function UniqueIdExists(ByVal dataTable1 As DataTable, ByVal uniqueId As String) As Boolean
        Try
            Dim dataRow1() As DataRow = dataTable1.Select("UniqueID = '" + uniqueId + "'")
            Dim profileRows As Integer = dataRow1.GetLength(0)

            If profileRows > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UniqueIdExists", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try


    End Function

End Class
