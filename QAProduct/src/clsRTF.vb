Imports SubSystems.TE
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports QAProduct.Module1
Public Class clsRTF

    ''' <summary>
    ''' Folder that holds the template RTF files. Only the path constructor sets it, so the
    ''' folder-based methods (listing, syncing, group add/remove, writing blobs out, reading files
    ''' into the content table) need an instance built with that constructor.
    ''' </summary>
    Private m_RTFTemplPath As String
    ''' <summary>
    ''' Database wrapper used by the methods that read or write tables without taking a clsIMDFile
    ''' argument. Only the clsIMDFile constructor sets it, so an instance built from a path leaves
    ''' it unset.
    ''' </summary>
    Private m_IMDFileInst As clsIMDFile

    ''' <summary>
    ''' Main form whose QTern (question), MTern (answer) and TempTern editors are read and written
    ''' here. It must be assigned through ParentForm before any editor-based method runs.
    ''' </summary>
    Private m_ParentForm As frmMain
    ''' <summary>
    ''' Scratch editor created on first use in RemoveRTFFromGroup and then reused. It is cleared
    ''' before each use so text from an earlier node never leaks into the next file.
    ''' </summary>
    Private m_TempTern As Tern
    ''' <summary>
    ''' Cached when ParentForm is assigned. Here it only supplies the title of the overwrite prompt
    ''' in RemoveMRTFFromMRTFConTable.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    ''' <summary>
    ''' Assigning the form also captures its current MdiParent. Assign it after the form has been
    ''' placed in its MDI parent, or the cached parent keeps whatever MdiParent was at that moment.
    ''' </summary>
    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal aForm As frmMain)
            m_ParentForm = aForm
            m_MDIParent1Form = m_ParentForm.MdiParent
        End Set
    End Property

    ''' <summary>
    ''' Exposes the wrapper passed to the clsIMDFile constructor; it is unset for instances built
    ''' from a template path.
    ''' </summary>
    Public ReadOnly Property IMDFileInst() As clsIMDFile
        Get
            Return m_IMDFileInst
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the list box from the template folder each time it is called. The box is cleared
    ''' first, so repeated calls do not duplicate entries, and only files whose extension is .rtf in
    ''' any letter case are added. Pass WithoutExtesion = True when the list will later be checked
    ''' by SynchRTFSubFolder, which compares bare names.
    ''' </summary>
    Public Sub Populate_RTFListBox(ByVal RTFListBox As ListBox, Optional ByVal WithoutExtesion As Boolean = False)
        Dim RTFFileInfo As IO.FileInfo
        ' Creating a missing folder keeps GetFiles from throwing DirectoryNotFoundException on
        ' first use; the result is simply an empty list.
        If Not System.IO.Directory.Exists(m_RTFTemplPath) Then
            System.IO.Directory.CreateDirectory(m_RTFTemplPath)
        End If
        Dim RTFDirInfo As New System.IO.DirectoryInfo(m_RTFTemplPath)
        Dim RTFFiles As IO.FileInfo() = RTFDirInfo.GetFiles

        RTFListBox.Items.Clear()
        For i As Integer = 0 To RTFFiles.Length - 1
            RTFFileInfo = RTFFiles.GetValue(i)
            ' The extension is upper-cased before comparing, so "a.rtf" and "B.Rtf" are both
            ' listed while "c.docx" is skipped.
            If (System.IO.Path.GetExtension(RTFFileInfo.FullName).ToUpper() = ".RTF") Then
                If WithoutExtesion Then
                    RTFListBox.Items.Add(System.IO.Path.GetFileNameWithoutExtension(RTFFileInfo.Name))
                Else
                    RTFListBox.Items.Add(System.IO.Path.GetFileName(RTFFileInfo.Name))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds or refreshes one RTF worksheet in the caller's in-memory tables; nothing is written to
    ''' the database here, so the caller must push the tables through its adapters afterwards. A
    ''' non-empty foundRows means the name is already in the group: its NodeID is reused and both
    ''' text rows are refilled from the template file. Otherwise a new TreeNodes row plus matching
    ''' UserText and DefaultText rows are added. NodeID is returned by reference in both cases.
    ''' Failures are shown in a message box and not rethrown.
    ''' </summary>
    Public Sub AddRTFToGroup(ByVal IMDFileInst As clsIMDFile, ByVal dtTable As DataTable, ByVal dtDefaultTxTable As DataTable, ByVal dtUserTxTable As DataTable, ByVal WSNameFromAvail As String, ByVal NodeOrder As Integer, ByVal PNodeID As Integer, ByVal foundRows As DataRow(), ByRef NodeID As Integer)
        Dim strDefaultQuesRTF, strDefaultAnsRTF As String
        strDefaultQuesRTF = String.Empty
        strDefaultAnsRTF = String.Empty

        Try
            ' foundRows is the caller's lookup of WSNameFromAvail in the tree table. An empty
            ' array selects the add branch.
            If (foundRows.GetLength(0) > 0) Then
                'WSNameFromAvail exists in the Group
                Dim ModifyDataRow As DataRow = foundRows(0)
                NodeID = ModifyDataRow("NodeID")
                'Extract Question and Answer Tern from the RTF
                Dim dbConverter As New clsDBConversion(IMDFileInst.IMDFilePath)
                ' The template file is read from the template folder as WSNameFromAvail + ".rtf"
                ' and split into question and answer RTF strings returned by reference. A False
                ' result becomes an exception, so the catch reports it and no row is changed.
                If Not dbConverter.SplitRTFToTempTerns(m_RTFTemplPath + "\" + WSNameFromAvail + ".rtf", strDefaultQuesRTF, strDefaultAnsRTF) Then
                    Throw New System.Exception
                End If
                'Update UserText Table
                foundRows = dtUserTxTable.Select("NodeID = " & NodeID)
                ModifyDataRow = foundRows(0)
                ModifyDataRow("Question") = strDefaultQuesRTF
                ' Refreshing an existing node clears the user's own answer. Only the template's
                ' sample answer is kept, and it goes into DefaultText below.
                ModifyDataRow("Answer") = String.Empty

                'Update DefaultText Table
                foundRows = dtDefaultTxTable.Select("NodeID = " & NodeID)
                ModifyDataRow = foundRows(0)
                ModifyDataRow("Question") = strDefaultQuesRTF
                ModifyDataRow("Answer") = strDefaultAnsRTF

            Else
                'Add a New Record to TreeNodes Table
                Dim TNodesDataRow As DataRow = dtTable.NewRow
                ' The new ID comes from the rows already in dtTable, as computed by the database
                ' wrapper, rather than from the database.
                TNodesDataRow("NodeID") = IMDFileInst.DatabaseInst.GetNextNodeIDFromDtTable(dtTable, "NodeID")
                TNodesDataRow("NodeName") = WSNameFromAvail
                ' New RTF nodes are always created at depth 1, placed under PNodeID at position
                ' NodeOrder.
                TNodesDataRow("Depth") = 1
                TNodesDataRow("NodeOrder") = NodeOrder
                TNodesDataRow("PNodeID") = PNodeID
                TNodesDataRow("NodeType") = "RTF"
                ' The tree row is added before the child rows are created, so NodeID is known and
                ' SetParentRow can attach the children to a row that already belongs to the table.
                dtTable.Rows.Add(TNodesDataRow)
                NodeID = TNodesDataRow("NodeID") 'Temp

                'Extract Question and Answer Tern from the RTF
                Dim dbConverter As New clsDBConversion(IMDFileInst.IMDFilePath)
                ' The same split as in the modify branch. If it fails here, the new tree row is
                ' taken back out of dtTable before the error is reported.
                If Not dbConverter.SplitRTFToTempTerns(m_RTFTemplPath + "\" + WSNameFromAvail + ".rtf", strDefaultQuesRTF, strDefaultAnsRTF) Then
                    dtTable.Rows.Remove(TNodesDataRow)
                    Throw New System.Exception
                End If

                'ADD a new record to UserText table
                Dim UserTextDataRow As DataRow = dtUserTxTable.NewRow
                UserTextDataRow("NodeID") = NodeID
                UserTextDataRow("Question") = strDefaultQuesRTF
                UserTextDataRow("Answer") = ""
                ' SetParentRow uses the relation between the caller's tables. The caller's DataSet
                ' must hold exactly one relation between TreeNodes and UserText, or this call
                ' throws.
                UserTextDataRow.SetParentRow(TNodesDataRow)
                dtUserTxTable.Rows.Add(UserTextDataRow)

                'ADD a new record to DefaultText table
                Dim DefaultTextDataRow As DataRow = dtDefaultTxTable.NewRow
                DefaultTextDataRow("NodeID") = NodeID
                DefaultTextDataRow("Question") = strDefaultQuesRTF
                DefaultTextDataRow("Answer") = strDefaultAnsRTF
                ' Same parent link as for UserText, through the caller's TreeNodes-to-DefaultText
                ' relation.
                DefaultTextDataRow.SetParentRow(TNodesDataRow)
                dtDefaultTxTable.Rows.Add(DefaultTextDataRow)
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in AddRTFToGroup", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Adds an empty RTF node straight to the database. It opens the wrapper's connection, loads
    ''' TreeNodes, UserText and DefaultText into a new DataSet, adds the tree row and two text rows
    ''' with empty Question and Answer, and saves all three tables. NewNodeID returns the new ID.
    ''' Errors are reported in a message box, and the connection is closed in Finally.
    ''' </summary>
    Public Sub AddRTFNewNodeToGroup(ByVal IMDFileInst As clsIMDFile, ByVal NewNodeName As String, ByVal NodeOrder As Integer, ByVal PNodeID As Integer, ByRef NewNodeID As Integer)
        Dim Connection As OleDbConnection = Nothing
        'Exception Thrown Instance
        Try
            'Initialize the ADO.net related objects
            Dim DataSet As DataSet
            Dim dbTNodesDataAdapter, dbUserTextDataAdapter, dbDefaultTextDataAdapter As OleDbDataAdapter
            Dim dbTNodesDataBuilder, dbUserTextDataBuilder, dbDefaultTextDataBuilder As OleDbCommandBuilder
            Dim dbTNodesDataTable, dbUserTxtDataTable, dbDefaultTxtDataTable As DataTable
            Dim dbUserAddDataRow, dbDefaultAddDataRow, dbRootDataRow As DataRow
            ' The connection belongs to the database wrapper. It is opened here and closed in
            ' Finally, so it must be closed on entry.
            Connection = IMDFileInst.DatabaseInst.Connection
            'Open Connection to the MS Access database (Interrogate Master File).
            Connection.Open()

            'OleDbDataAdapter for Table:TreeNodes
            DataSet = New DataSet()
            ' Each command builder generates the INSERT, UPDATE and DELETE commands for its
            ' adapter from that adapter's single-table SELECT.
            dbTNodesDataAdapter = New OleDbDataAdapter("SELECT * FROM TreeNodes ORDER BY NodeID", Connection)
            dbTNodesDataBuilder = New OleDbCommandBuilder(dbTNodesDataAdapter)
            ' FillSchema before Fill gives the table its primary key and column rules, so Fill
            ' merges rows by key and Select sees typed columns.
            dbTNodesDataAdapter.FillSchema(DataSet, SchemaType.Source)
            'Must do following W/A in order to force DataTable name TreeNodes to anything other than "Table"
            dbTNodesDataTable = DataSet.Tables("Table")
            dbTNodesDataTable.TableName = "TreeNodes"
            ' Filling by the new name targets the renamed table, because the table name now
            ' matches.
            dbTNodesDataAdapter.Fill(DataSet, "TreeNodes")

            'OleDbDataAdapter for Table:UserText
            dbUserTextDataAdapter = New OleDbDataAdapter("SELECT * FROM UserText", Connection)
            dbUserTextDataBuilder = New OleDbCommandBuilder(dbUserTextDataAdapter)
            dbUserTextDataAdapter.FillSchema(DataSet, SchemaType.Source)
            'Must do following W/A in order to force DataTable name UserText to any other than "Table"
            dbUserTxtDataTable = DataSet.Tables("Table")
            dbUserTxtDataTable.TableName = "UserText"
            dbUserTextDataAdapter.Fill(DataSet, "UserText")

            'Build the Parent/Child Data Relation        
            DataSet.Relations.Add(New DataRelation("ParentChild", _
                                                    DataSet.Tables("TreeNodes").Columns("NodeID"), _
                                                    DataSet.Tables("UserText").Columns("NodeID")))

            'OleDbDataAdapter for Table:DefaultText
            dbDefaultTextDataAdapter = New OleDbDataAdapter("SELECT * FROM DefaultText", Connection)
            dbDefaultTextDataBuilder = New OleDbCommandBuilder(dbDefaultTextDataAdapter)
            dbDefaultTextDataAdapter.FillSchema(DataSet, SchemaType.Source)
            'Must do following W/A in order to force DataTable name DefaultText to any other than "Table"
            dbDefaultTxtDataTable = DataSet.Tables("Table")
            dbDefaultTxtDataTable.TableName = "DefaultText"
            dbDefaultTextDataAdapter.Fill(DataSet, "DefaultText")
            'Build the Parent/Child Data Relation
            DataSet.Relations.Add(New DataRelation("ParentChild2", _
                                                    DataSet.Tables("TreeNodes").Columns("NodeID"), _
                                                    DataSet.Tables("DefaultText").Columns("NodeID")))

            'Add a New Record to TreeNodes Table
            dbRootDataRow = dbTNodesDataTable.NewRow
            ' The ID is computed from the TreeNodes rows just loaded from the database.
            NewNodeID = IMDFileInst.DatabaseInst.GetNextNodeIDFromDtTable(dbTNodesDataTable, "NodeID")
            dbRootDataRow("NodeID") = NewNodeID
            dbRootDataRow("NodeName") = NewNodeName
            dbRootDataRow("Depth") = 1
            dbRootDataRow("NodeOrder") = NodeOrder
            dbRootDataRow("PNodeID") = PNodeID
            dbRootDataRow("NodeType") = "RTF"
            dbTNodesDataTable.Rows.Add(dbRootDataRow)

            'ADD a new record to UserText table
            dbUserAddDataRow = dbUserTxtDataTable.NewRow
            ' The new text rows start with empty Question and Answer. Content is filled later when
            ' the editors are saved with SaveRTFFromTernToString.
            dbUserAddDataRow("NodeID") = NewNodeID
            dbUserAddDataRow("Question") = ""
            dbUserAddDataRow("Answer") = ""
            dbUserAddDataRow.SetParentRow(dbRootDataRow)
            dbUserTxtDataTable.Rows.Add(dbUserAddDataRow)

            'ADD a new record to DefaultText table
            dbDefaultAddDataRow = dbDefaultTxtDataTable.NewRow
            dbDefaultAddDataRow("NodeID") = NewNodeID
            dbDefaultAddDataRow("Question") = ""
            dbDefaultAddDataRow("Answer") = ""
            dbDefaultAddDataRow.SetParentRow(dbRootDataRow)
            dbDefaultTxtDataTable.Rows.Add(dbDefaultAddDataRow)

            'Update Changes
            dbTNodesDataAdapter.Update(DataSet, "TreeNodes")
            dbUserTextDataAdapter.Update(DataSet, "UserText")
            dbDefaultTextDataAdapter.Update(DataSet, "DefaultText")

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in AddRTFNewNodeToGroup", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
        Finally
            'Close the connection if not already done so.
            If (Connection.State <> ConnectionState.Closed) Then
                Connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one tree node and its text rows from the database, then renumbers the remaining
    ''' siblings under the same parent. It loads the same three tables and relations as
    ''' AddRTFNewNodeToGroup. Deleting the TreeNodes row cascades through the relation constraints,
    ''' which default to cascading deletes, so the matching UserText and DefaultText rows are marked
    ''' deleted too and are removed when those adapters update.
    ''' </summary>
    Public Sub DeleteRTFNodeFromTreeView(ByVal IMDFileInst As clsIMDFile, ByVal NodeID As Integer)
        Dim Connection As OleDbConnection = Nothing

        Try
            'Initialize the ADO.net related objects
            Dim DataSet As DataSet
            Dim dbTNodesDataAdapter, dbUserTextDataAdapter, dbDefaultTextDataAdapter As OleDbDataAdapter
            Dim dbTNodesDataBuilder, dbUserTextDataBuilder, dbDefaultTextDataBuilder As OleDbCommandBuilder
            Dim dbTNodesDataTable, dbUserTxtDataTable, dbDefaultTxtDataTable As DataTable
            Dim dbTableDataRow As DataRow
            Dim removeDataRows As DataRow()
            Dim PNodeID As Integer
            ' This uses the same wrapper connection and the same open and close pattern as
            ' AddRTFNewNodeToGroup.
            Connection = IMDFileInst.DatabaseInst.Connection
            'Open Connection to the MS Access database (Interrogate Master File).
            Connection.Open()

            'OleDbDataAdapter for Table:TreeNodes
            DataSet = New DataSet()
            dbTNodesDataAdapter = New OleDbDataAdapter("SELECT * FROM TreeNodes ORDER BY NodeID", Connection)
            dbTNodesDataBuilder = New OleDbCommandBuilder(dbTNodesDataAdapter)
            dbTNodesDataAdapter.FillSchema(DataSet, SchemaType.Source)
            'Must do following W/A in order to force DataTable name TreeNodes to anything other than "Table"
            dbTNodesDataTable = DataSet.Tables("Table")
            dbTNodesDataTable.TableName = "TreeNodes"
            dbTNodesDataAdapter.Fill(DataSet, "TreeNodes")

            'OleDbDataAdapter for Table:UserText
            dbUserTextDataAdapter = New OleDbDataAdapter("SELECT * FROM UserText", Connection)
            dbUserTextDataBuilder = New OleDbCommandBuilder(dbUserTextDataAdapter)
            dbUserTextDataAdapter.FillSchema(DataSet, SchemaType.Source)
            'Must do following W/A in order to force DataTable name UserText to any other than "Table"
            dbUserTxtDataTable = DataSet.Tables("Table")
            dbUserTxtDataTable.TableName = "UserText"
            dbUserTextDataAdapter.Fill(DataSet, "UserText")

            'Build the Parent/Child Data Relation        
            DataSet.Relations.Add(New DataRelation("ParentChild", _
                                                    DataSet.Tables("TreeNodes").Columns("NodeID"), _
                                                    DataSet.Tables("UserText").Columns("NodeID")))

            'OleDbDataAdapter for Table:DefaultText
            dbDefaultTextDataAdapter = New OleDbDataAdapter("SELECT * FROM DefaultText", Connection)
            dbDefaultTextDataBuilder = New OleDbCommandBuilder(dbDefaultTextDataAdapter)
            dbDefaultTextDataAdapter.FillSchema(DataSet, SchemaType.Source)
            'Must do following W/A in order to force DataTable name DefaultText to any other than "Table"
            dbDefaultTxtDataTable = DataSet.Tables("Table")
            dbDefaultTxtDataTable.TableName = "DefaultText"
            dbDefaultTextDataAdapter.Fill(DataSet, "DefaultText")
            'Build the Parent/Child Data Relation
            DataSet.Relations.Add(New DataRelation("ParentChild2", _
                                                    DataSet.Tables("TreeNodes").Columns("NodeID"), _
                                                    DataSet.Tables("DefaultText").Columns("NodeID")))

            'Delete all Data Rows with NodeType = RTF of WS Name when the corresponding record is removed from the Group
            removeDataRows = dbTNodesDataTable.Select("NodeID = " & NodeID)
            dbTableDataRow = removeDataRows(0)
            ' PNodeID is read before Delete, because a row marked deleted can no longer be read
            ' through its current values.
            PNodeID = dbTableDataRow("PNodeID")
            ' Delete only marks the row and, by cascade, its child rows. The database changes when
            ' the adapters update.
            dbTableDataRow.Delete()

            'Update NodeOrder field with dbTableDataRow whith same PNodeID
            removeDataRows = dbTNodesDataTable.Select("PNodeID = " & PNodeID, "NodeOrder ASC")
            ' For a parent with no remaining children, GetUpperBound(0) is -1 and the loop body
            ' never runs.
            For i As Integer = 0 To removeDataRows.GetUpperBound(0)
                dbTableDataRow = removeDataRows(i)
                dbTableDataRow("NodeOrder") = i + 1
            Next
            'Update Changes
            dbTNodesDataAdapter.Update(DataSet, "TreeNodes")
            dbUserTextDataAdapter.Update(DataSet, "UserText")
            dbDefaultTextDataAdapter.Update(DataSet, "DefaultText")

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in AddRTFNewNodeToGroup", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
        Finally
            'Close the connection if not already done so.
            If (Connection.State <> ConnectionState.Closed) Then
                Connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turns a group entry back into a template file and drops it from the group. The node's
    ''' DefaultText question and answer are written to the template folder as WSNameFromGroup +
    ''' ".rtf", separated by a page break, which is the same first-page and remaining-pages split
    ''' SplitRTFToLayers reads back. The tree row is then marked deleted in the caller's table,
    ''' which the caller must save. Errors appear in a message box.
    ''' </summary>
    Public Sub RemoveRTFFromGroup(ByVal dtTable As DataTable, ByVal dtDefaultTxTable As DataTable, ByVal SelectedItemNodeID As Integer, ByVal WSNameFromGroup As String)
        Try
            Dim removeDataRows As DataRow()
            Dim removeDataRow As DataRow
            'Check whether the RTFName already exists in directory
            If (System.IO.File.Exists(m_RTFTemplPath + "\" + WSNameFromGroup + ".rtf")) Then
                ' An existing file of that name is deleted first, so the saved file holds only the
                ' current DefaultText content. Apart from this step, both branches do the same
                ' work.
                Kill(m_RTFTemplPath + "\" + WSNameFromGroup + ".rtf")
                ' The DefaultText row for the node is expected to exist; an empty result throws
                ' into the catch before any file is written.
                removeDataRows = dtDefaultTxTable.Select("NodeID = " & SelectedItemNodeID)
                removeDataRow = removeDataRows(0)
                If (m_TempTern Is Nothing) Then
                    m_TempTern = New Tern
                End If
                ' Clearing the reused editor keeps text from a previous call out of this file.
                m_TempTern.Data = String.Empty
                m_TempTern.InsertRtfBuf(removeDataRow("Question").ToString, _
                                        -1, -1, True)
                ' The page break after the question puts the answer on its own page.
                m_TempTern.TerPageBreak(True)
                m_TempTern.InsertRtfBuf(removeDataRow("Answer").ToString, _
                                        -1, -1, True)
                ' The output format is set before saving, the same call SaveMRTFFromTernToBLOB
                ' makes before saving MTern.
                m_TempTern.TerSetOutputFormat(2)
                m_TempTern.SaveTerFile(m_RTFTemplPath + "\" + WSNameFromGroup + ".rtf")
            Else
                removeDataRows = dtDefaultTxTable.Select("NodeID = " & SelectedItemNodeID)
                removeDataRow = removeDataRows(0)
                If (m_TempTern Is Nothing) Then
                    m_TempTern = New Tern
                End If
                m_TempTern.Data = String.Empty
                m_TempTern.InsertRtfBuf(removeDataRow("Question").ToString, _
                                        -1, -1, True)
                m_TempTern.TerPageBreak(True)
                m_TempTern.InsertRtfBuf(removeDataRow("Answer").ToString, _
                                        -1, -1, True)
                m_TempTern.TerSetOutputFormat(2)
                m_TempTern.SaveTerFile(m_RTFTemplPath + "\" + WSNameFromGroup + ".rtf")
            End If
            'Delete the Item out of DataTable
            removeDataRows = dtTable.Select("NodeID = " & SelectedItemNodeID)
            removeDataRow = removeDataRows(0)
            removeDataRow.Delete()

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in RemoveRTFFromGroup", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes from disk every file in the template folder, of any extension, whose name without
    ''' extension matches no list entry, ignoring case. The list must therefore hold bare names: an
    ''' entry "a.rtf" never equals the file name "a", so a.rtf would be deleted. Files sharing a
    ''' listed base name, such as a.docx when "a" is listed, are kept. There is no error handling
    ''' here, so a missing folder or a locked file throws to the caller.
    ''' </summary>
    Public Sub SynchRTFSubFolder(ByVal RTFListBox As ListBox)
        Dim RTFFileInfo As IO.FileInfo
        Dim ItemStr, FileName As String
        Dim ExistInSubFolderList As Boolean

        Dim RTFDirInfo As New System.IO.DirectoryInfo(m_RTFTemplPath)
        Dim RTFFiles As IO.FileInfo() = RTFDirInfo.GetFiles

        ' Every file in the folder is checked against every list entry, so the work grows with
        ' files times entries.
        For i As Integer = 0 To RTFFiles.Length - 1
            RTFFileInfo = RTFFiles.GetValue(i)
            FileName = System.IO.Path.GetFileNameWithoutExtension(RTFFileInfo.Name)
            ExistInSubFolderList = False
            'Search in RTFSubFolder to see whether files exist in the folder.
            For j As Integer = 0 To RTFListBox.Items.Count - 1
                ' Each list item is converted to a String for the comparison, so the list must
                ' hold text items.
                ItemStr = RTFListBox.Items.Item(j)
                If (FileName.ToUpper = ItemStr.ToUpper) Then
                    ExistInSubFolderList = True
                    Exit For
                End If
            Next
            ' If RTF file does not exist in subfolder, remove it from the Directory
            If ExistInSubFolderList = False Then
                ' FileInfo.Delete removes the file permanently; it does not go to the recycle bin.
                RTFFileInfo.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves the current editor contents for one node and picks the target columns by mode. In
    ''' authoring mode (author mode, template editing checked, or the sample-text button reading
    ''' "Exit Sample Text"), QTern and MTern go to DefaultText and QTern also goes to
    ''' UserText.Question. Otherwise only MTern goes to UserText.Answer. LoadRTFFromStringToTern
    ''' uses the same test, so a save writes the table the last load read from.
    ''' </summary>
    Public Sub SaveRTFFromTernToString(ByVal RTFNodeID As Integer)
        Dim dbDefaultDataAdpt As OleDbDataAdapter
        Dim dbDefaultCmd As OleDbCommand
        Dim dbDefaultDtTable As System.Data.DataTable
        Dim dbUserDataAdpt As OleDbDataAdapter
        Dim dbUserCmd As OleDbCommand
        Dim dbUserDtTable As System.Data.DataTable
        Dim Connection As OleDbConnection = Nothing
        'Exception Thrown Instance
        Try
            Connection = m_IMDFileInst.DatabaseInst.Connection
            'Open Connection to the MS Access database (Interrogate Master File).
            Connection.Open()
            ' The counts are taken once, before any writes. An editor whose TerGetWordCount result
            ' is 0 is stored as an empty string rather than as its RTF buffer.
            Dim PrvQuesTernLines As Integer = m_ParentForm.QTern.TerGetWordCount(1)
            Dim PrvAnsTernLines As Integer = m_ParentForm.MTern.TerGetWordCount(1)

            'Default Text
            If m_ParentForm.IsAuthorMode Or m_ParentForm.EditTemplateToolStripMenuItem.Checked Or _
               m_ParentForm.ModifySampleTxButton.Text = "Exit Sample Text" Then
                dbDefaultCmd = Connection.CreateCommand
                ' One row per NodeID is assumed. An unknown node leaves the table empty, and
                ' Rows(0) then throws into the catch.
                dbDefaultDataAdpt = New OleDbDataAdapter("SELECT * FROM DefaultText WHERE NodeID = " & RTFNodeID, Connection)
                dbDefaultDtTable = New System.Data.DataTable
                dbDefaultDataAdpt.Fill(dbDefaultDtTable)

                If PrvQuesTernLines > 0 Then
                    ' Assigning the cell marks the row Modified. Update sends only rows in that
                    ' state, so this row is sent through the custom UpdateCommand.
                    dbDefaultDtTable.Rows(0)("Question") = m_ParentForm.QTern.GetTerBuffer
                Else
                    dbDefaultDtTable.Rows(0)("Question") = String.Empty
                End If
                If PrvAnsTernLines > 0 Then
                    dbDefaultDtTable.Rows(0)("Answer") = m_ParentForm.MTern.GetTerBuffer
                Else
                    dbDefaultDtTable.Rows(0)("Answer") = String.Empty
                End If

                ' OLE DB binds parameters by position, not by name, so the Parameters.Add order
                ' (Question, then Answer) must match their order in the SQL text.
                dbDefaultCmd.CommandText = "UPDATE DefaultText SET Question = @Question, Answer = @Answer WHERE NodeID = " & RTFNodeID
                ' SourceColumn makes Update take each parameter's value from the changed row's
                ' column.
                dbDefaultCmd.Parameters.Add("@Question", OleDbType.Char).SourceColumn = "Question"
                dbDefaultCmd.Parameters.Add("@Answer", OleDbType.Char).SourceColumn = "Answer"
                dbDefaultDataAdpt.UpdateCommand = dbDefaultCmd
                dbDefaultDataAdpt.Update(dbDefaultDtTable)

                'User Text
                dbUserCmd = Connection.CreateCommand
                dbUserDataAdpt = New OleDbDataAdapter("SELECT * FROM UserText WHERE NodeID = " & RTFNodeID, Connection)
                dbUserDtTable = New System.Data.DataTable
                dbUserDataAdpt.Fill(dbUserDtTable)

                If PrvQuesTernLines > 0 Then
                    dbUserDtTable.Rows(0)("Question") = m_ParentForm.QTern.GetTerBuffer
                Else
                    dbUserDtTable.Rows(0)("Question") = String.Empty
                End If

                ' UserText gets only the question here, so the user's existing answer is left
                ' unchanged when an author edits the template.
                dbUserCmd.CommandText = "UPDATE UserText SET Question = @Question WHERE NodeID = " & RTFNodeID
                dbUserCmd.Parameters.Add("@Question", OleDbType.Char).SourceColumn = "Question"
                dbUserDataAdpt.UpdateCommand = dbUserCmd
                dbUserDataAdpt.Update(dbUserDtTable)
            Else
                'User Text
                dbUserCmd = Connection.CreateCommand
                dbUserDataAdpt = New OleDbDataAdapter("SELECT * FROM UserText WHERE NodeID = " & RTFNodeID, Connection)
                dbUserDtTable = New System.Data.DataTable
                dbUserDataAdpt.Fill(dbUserDtTable)
                If PrvAnsTernLines > 0 Then
                    dbUserDtTable.Rows(0)("Answer") = m_ParentForm.MTern.GetTerBuffer
                Else
                    dbUserDtTable.Rows(0)("Answer") = String.Empty
                End If

                ' In user mode only the answer column is written, so the question text in UserText
                ' cannot change from here.
                dbUserCmd.CommandText = "UPDATE UserText SET Answer = @Answer WHERE NodeID = " & RTFNodeID
                dbUserCmd.Parameters.Add("@Answer", OleDbType.Char).SourceColumn = "Answer"
                dbUserDataAdpt.UpdateCommand = dbUserCmd
                dbUserDataAdpt.Update(dbUserDtTable)
            End If
            ' Once stored, the editors hold no unsaved change.
            m_ParentForm.QTern.TerSetModify(False)
            m_ParentForm.MTern.TerSetModify(False)

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in SaveRTFFromTernToString", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
        Finally
            'Close the connection if not already done so.
            If (Connection.State <> ConnectionState.Closed) Then
                Connection.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes one node's UserText.Answer from MainForm.TempTern, or an empty string when
    ''' IsFromRemoveAll is True. The True or False result lets the batch methods show "Completed" or
    ''' "Failed" per item. It uses the form passed in for the editor but m_IMDFileInst for the
    ''' connection, so the instance must come from the clsIMDFile constructor.
    ''' </summary>
    Private Function SaveInsSampTxtFromTernToString(ByVal RTFNodeID As Integer, ByVal MainForm As frmMain, Optional ByVal IsFromRemoveAll As Boolean = False) As Boolean
        Dim dbUserDataAdpt As OleDbDataAdapter
        Dim dbUserCmd As OleDbCommand
        Dim dbUserDtTable As System.Data.DataTable
        Dim Connection As OleDbConnection = Nothing
        'Exception Thrown Instance
        Try
            Connection = m_IMDFileInst.DatabaseInst.Connection
            'Open Connection to the MS Access database (Interrogate Master File).
            Connection.Open()

            'User Text
            dbUserCmd = Connection.CreateCommand
            dbUserDataAdpt = New OleDbDataAdapter("SELECT * FROM UserText WHERE NodeID = " & RTFNodeID, Connection)
            dbUserDtTable = New System.Data.DataTable
            dbUserDataAdpt.Fill(dbUserDtTable)
            If IsFromRemoveAll Then
                ' The clear path never touches TempTern, so RemoveAllSampleText can call this
                ' without loading any text.
                dbUserDtTable.Rows(0)("Answer") = String.Empty
            Else
                dbUserDtTable.Rows(0)("Answer") = MainForm.TempTern.GetTerBuffer
            End If

            ' There is a single positional parameter, bound from the Answer column of the modified
            ' row.
            dbUserCmd.CommandText = "UPDATE UserText SET Answer = @Answer WHERE NodeID = " & RTFNodeID
            dbUserCmd.Parameters.Add("@Answer", OleDbType.Char).SourceColumn = "Answer"
            dbUserDataAdpt.UpdateCommand = dbUserCmd
            dbUserDataAdpt.Update(dbUserDtTable)

            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in SaveInsSampTxtFromTernToString", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
            Return False
        Finally
            'Close the connection if not already done so.
            If (Connection.State <> ConnectionState.Closed) Then
                Connection.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Loads one node's stored RTF into the editors. In authoring mode it reads DefaultText;
    ''' otherwise it reads UserText. The question goes to QTern, and the answer goes to MTern only
    ''' when authoring or when the node's TreeNodeInfo.ReadOnlyTx is False. Columns that are null or
    ''' empty are not assigned, so the editor keeps its previous content in that case, and the
    ''' caller must clear it beforehand if needed.
    ''' </summary>
    Public Sub LoadRTFFromStringToTern(ByVal RTFNodeID As Integer)
        Dim dtRows As DataTable
        Dim dtRow As DataRow
        'Exception Thrown Instance
        Try
            If (m_ParentForm.IsAuthorMode Or m_ParentForm.EditTemplateToolStripMenuItem.Checked Or _
                 m_ParentForm.ModifySampleTxButton.Text = "Exit Sample Text") Then
                ' ExecuteReader on the wrapper returns a DataTable here, and its first row is
                ' used. No row for the node throws into the catch.
                dtRows = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM DefaultText WHERE NodeID = " & RTFNodeID)
            Else
                dtRows = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM UserText WHERE NodeID = " & RTFNodeID)
            End If

            dtRow = dtRows.Rows(0)
            ' DBNull is checked first because passing DBNull to String.IsNullOrEmpty requires a
            ' conversion to String, which throws.
            If Not IsDBNull(dtRow("Question")) Then
                If Not String.IsNullOrEmpty(dtRow("Question")) Then
                    m_ParentForm.QTern.Data = dtRow("Question")
                End If
            End If
            ' Margins are applied even when no question was loaded, so an empty editor also gets
            ' the standard margins.
            SetMarginsOfAllSections(m_ParentForm.QTern)
            m_ParentForm.QTern.SetTerCursorPos(0, 0, True)

            'Mark the Question up so that it is not marked as modified when it is cleared as the result of loading the rtf
            m_ParentForm.QTern.TerSetModify(False)

            If Not (m_ParentForm.IsAuthorMode Or m_ParentForm.EditTemplateToolStripMenuItem.Checked Or _
                    m_ParentForm.ModifySampleTxButton.Text = "Exit Sample Text") Then
                ' This only ever sets read-only. Nothing here switches QTern back to editable, so
                ' a caller entering authoring mode must reset it.
                m_ParentForm.QTern.ReadOnlyMode = True
            End If

            Dim pass As Boolean = m_ParentForm.IsAuthorMode Or m_ParentForm.EditTemplateToolStripMenuItem.Checked Or _
                  m_ParentForm.ModifySampleTxButton.Text = "Exit Sample Text"
            ' In user mode a node flagged ReadOnlyTx leaves MTern untouched: no text, no margins
            ' and no modified-flag reset.
            If (pass Or Not m_ParentForm.TreeNodeInfo.ReadOnlyTx) Then
                If Not IsDBNull(dtRow("Answer")) Then
                    If Not String.IsNullOrEmpty(dtRow("Answer")) Then
                        m_ParentForm.MTern.Data = dtRow("Answer")
                    End If
                End If
                SetMarginsOfAllSections(m_ParentForm.MTern)
                ' The answer editor is scrolled to its first page rather than having a cursor
                ' placed, unlike QTern above.
                m_ParentForm.MTern.TerPosPage(0)
                ' Mark the Answer as not modified so that when it is enabled at some point it only 
                ' becomes modified when the user types something into it
                m_ParentForm.MTern.TerSetModify(False)
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in LoadRTFFromStringToTern", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Both editors receive the same left and right margins, converted from the pixel settings to
    ''' twips. For example, with 15 twips per pixel and a 20-pixel margin, the value passed is 300.
    ''' CInt rounds any fractional result.
    ''' </summary>
    Private Sub SetMarginsOfAllSections(ByVal Tern1 As Tern)
        Tern1.TerSetMarginEx(-1, CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * LeftMarginPixels), CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsPerPixelX * RightMarginPixels), -1, -1, -1, -1, True)
    End Sub

    ''' <summary>
    ''' Merges the node's default sample answer into MTern. If MTern already has words, the sample
    ''' is staged in TempTern and appended, with a section added at its end when any page is
    ''' landscape. If MTern is empty, the sample replaces its content. MTern is then flagged
    ''' modified and clsTMerge.StartMerge runs for the node. MTern is hidden behind a centred
    ''' progress label during the work and is always shown and focused again in Finally, even after
    ''' an error.
    ''' </summary>
    Public Sub InsertSampleText(ByVal RTFNodeID As Integer)
        Dim dtRows As DataTable
        Dim dtRow As DataRow
        Try
            dtRows = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM DefaultText WHERE NodeID = " & RTFNodeID)
            dtRow = dtRows.Rows(0)
            ' A null sample answer skips the insert and the merge, but the margins and page
            ' position below still apply.
            If Not IsDBNull(dtRow("Answer")) Then
                m_ParentForm.MTern.Visible = False
                If (Not m_ParentForm.ProgLabel Is Nothing) Then
                    ' The label is centred in the answer panel. For example, a 400 by 300 panel
                    ' and a 100 by 20 label put it at (150, 140).
                    m_ParentForm.ProgLabel.Location = New Point((m_ParentForm.APanel.Width - m_ParentForm.ProgLabel.Width) / 2, _
                                                                (m_ParentForm.APanel.Height - m_ParentForm.ProgLabel.Height) / 2)
                    m_ParentForm.ProgLabel.Visible = True
                    ' Refresh paints the label now, before the insert work keeps the form busy.
                    m_ParentForm.ProgLabel.Refresh()
                End If


                Dim TotalLines As Integer = 0
                ' The word count decides between appending to existing text and replacing an empty
                ' editor.
                TotalLines = m_ParentForm.MTern.TerGetWordCount(1)
                If (TotalLines > 0) Then
                    'Transfer the answer text into the main tern
                    m_ParentForm.TempTern.Data = dtRow("Answer")
                    If (LandscapeExists(m_ParentForm.TempTern)) Then
                        Dim CurrFields As tc.StrTerField
                        m_ParentForm.TempTern.GetTerFields(CurrFields)
                        Dim LastLineIdx As Integer = CurrFields.TotalLines - 1
                        Dim ActLineNum As Integer
                        Dim LineStr As String
                        Dim TernLevelArry() As Integer
                        ' TerGetLine on the last line gives the column used to place the cursor
                        ' after the final character, so the new section goes at the very end of
                        ' the staged answer.
                        ActLineNum = m_ParentForm.TempTern.TerGetLine(LastLineIdx, LineStr, TernLevelArry)
                        m_ParentForm.TempTern.SetTerCursorPos(LastLineIdx, ActLineNum - 1, True)
                        ' This shared setting is changed before SectionInsertion and is left at
                        ' Sec afterwards.
                        Comments2NotesPrefix = What_Comments2Notes_Prefix.Sec
                        ' A False result aborts the insert: the exception skips the merge and the
                        ' modified flag, and MTern keeps its previous text.
                        If Not SectionInsertion(m_ParentForm.TempTern) Then
                            Throw New Exception("Error while setting a new section at the end of the Answer tern")
                        End If
                    End If

                    ' The whole staged document is inserted into MTern as RTF, adding to its
                    ' existing text rather than replacing it.
                    m_ParentForm.MTern.InsertRtfBuf(m_ParentForm.TempTern.Data, -1, -1, True)
                Else
                    m_ParentForm.MTern.Data = dtRow("Answer")
                End If
                ' The modified flag is set even though nothing was typed, so the inserted text is
                ' treated as a change.
                m_ParentForm.MTern.TerSetModify(True)
                'If system is insert the default sample text with master RTF, delete the pre existing RTF
                Dim PrevailMergeObj As New clsTMerge
                PrevailMergeObj.ParentForm = m_ParentForm
                PrevailMergeObj.StartMerge(RTFNodeID, True)
            End If
            SetMarginsOfAllSections(m_ParentForm.MTern)
            m_ParentForm.MTern.TerPosPage(0)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in InsertSampleText", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
        Finally
            m_ParentForm.MTern.Visible = True
            If (Not m_ParentForm.ProgLabel Is Nothing) Then
                m_ParentForm.ProgLabel.Visible = False
            End If
            m_ParentForm.MTern.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Reads an RTF file into TempTern and, when the page count indicates more than one page,
    ''' appends everything from the second page onward to MTern, deletes the file and returns True.
    ''' With a single page it returns False, leaves MTern alone and leaves the file on disk.
    ''' TempTern is overwritten, so any staged content in it is lost.
    ''' </summary>
    Public Function SplitRTF_CopyAndPastePage2(ByVal TempRTFFilePath As String) As Boolean
        Dim TotalPages As Integer
        Dim CurrFields As tc.StrTerField
        Dim ActLineNum As Integer
        Dim LineStr As String
        Dim TernLevelArry() As Integer
        Dim tmpStartPageIndex As Integer
        Dim EndPageLineIdx As Integer
        m_ParentForm.TempTern.ReadTerFile(TempRTFFilePath)
        m_ParentForm.TempTern.TerGetPageCount(tmpStartPageIndex, TotalPages)
        m_ParentForm.TempTern.GetTerFields(CurrFields)
        If (tmpStartPageIndex > 1) Then
            'Second Page 1st line is the section start line
            EndPageLineIdx = m_ParentForm.TempTern.TerGetPageFirstLine(1)

            ' Leading lines of the second page are skipped while TerGetLine returns less than 2.
            ' The copy starts at the first line that returns 2 or more.
            While m_ParentForm.TempTern.TerGetLine(EndPageLineIdx, LineStr, TernLevelArry) < 2
                If (CurrFields.TotalLines - 1 <= EndPageLineIdx) Then Exit While
                EndPageLineIdx = EndPageLineIdx + 1
            End While
            ' The last line's TerGetLine result supplies the end column of the selection, so the
            ' copy runs to the end of the document.
            ActLineNum = m_ParentForm.TempTern.TerGetLine(CurrFields.TotalLines - 1, LineStr, TernLevelArry)
            m_ParentForm.TempTern.SelectTerText(EndPageLineIdx, 0, _
                                                CurrFields.TotalLines - 1, _
                                                ActLineNum - 1, True)
            'Copy and paste the Second Page to m_MTern
            m_ParentForm.MTern.InsertRtfBuf(m_ParentForm.TempTern.TerGetRtfSel, -1, -1, True)
            If System.IO.File.Exists(TempRTFFilePath) Then Kill(TempRTFFilePath)
            Return True
        End If
        Return False
    End Function

    Private Sub SplitRTFToLayers(ByVal TempRTFFilePath As String, Optional ByVal IsFromDefaultRTFCon As Boolean = False)
        'Start Split the ms word document with multiple level single level
        Dim TotalPages As Integer
        Dim CurrFields As tc.StrTerField
        Dim ActLineNum As Integer
        Dim LineStr As String
        Dim TernLevelArry() As Integer
        Dim tmpStartPageIndex, EndPageLineIdx As Integer
        m_ParentForm.TempTern.ReadTerFile(TempRTFFilePath)
        m_ParentForm.TempTern.TerGetPageCount(TotalPages, tmpStartPageIndex)
        m_ParentForm.TempTern.GetTerFields(CurrFields)
        'Transfer the First Page to m_QTern and posit the cursor to the beginning of doc.
        If (TotalPages > 1) Then
            'Posit the cursor to the second Page
            tmpStartPageIndex = m_ParentForm.TempTern.TerGetPageFirstLine(1)
            ' The first page ends on the line just before the second page's first line.
            ' tmpStartPageIndex is reused here to hold that line index for the copy below.
            EndPageLineIdx = tmpStartPageIndex - 1
        Else
            EndPageLineIdx = CurrFields.TotalLines - 1
        End If
        ActLineNum = m_ParentForm.TempTern.TerGetLine(EndPageLineIdx, LineStr, TernLevelArry)
        ' The copy is skipped only when the first page is a single line whose TerGetLine result is
        ' 1 or less, so an empty question page leaves QTern unchanged.
        If (EndPageLineIdx > 0 Or ActLineNum > 1) Then
            m_ParentForm.TempTern.SelectTerText(0, 0, EndPageLineIdx, ActLineNum - 1, True)
            m_ParentForm.QTern.InsertRtfBuf(m_ParentForm.TempTern.TerGetRtfSel, -1, -1, True)
            'Open Issue: Initially the 1st line of m_QTern automatically selected if insert the rtf without setting the cursor position
            m_ParentForm.QTern.SetTerCursorPos(0, 0, True)
        End If
        ' Resetting the flag means the inserted question does not count as a user edit.
        m_ParentForm.QTern.TerSetModify(False)

        If Not (m_ParentForm.IsAuthorMode Or m_ParentForm.EditTemplateToolStripMenuItem.Checked) Then
            m_ParentForm.QTern.ReadOnlyMode = True
        End If

        If (TotalPages > 1) Then
            'Second Page 1st line is the section start line
            While m_ParentForm.TempTern.TerGetLine(tmpStartPageIndex, LineStr, TernLevelArry) < 2
                ' The scan stops at the last line, so the start index can never pass the end of
                ' the document.
                If (CurrFields.TotalLines - 1 <= tmpStartPageIndex) Then Exit While
                tmpStartPageIndex = tmpStartPageIndex + 1
            End While
            ActLineNum = m_ParentForm.TempTern.TerGetLine(CurrFields.TotalLines - 1, LineStr, TernLevelArry)
            m_ParentForm.TempTern.SelectTerText(tmpStartPageIndex, 0, _
                                                CurrFields.TotalLines - 1, _
                                                ActLineNum - 1, True)
            'Copy and paste the Second Page to m_MTern
            m_ParentForm.MTern.InsertRtfBuf(m_ParentForm.TempTern.TerGetRtfSel, -1, -1, True)
            ' The cursor is placed at the start, and the flag is reset, so the loaded answer
            ' begins unmodified.
            m_ParentForm.MTern.SetTerCursorPos(0, 0, True)
            m_ParentForm.MTern.TerSetModify(False)
        End If
        'End of Splitting the ms word document with multiple level into single level
    End Sub

    ''' <summary>
    ''' For folder-based work: only the template path is set, and both m_IMDFileInst and IMDFileInst
    ''' stay empty.
    ''' </summary>
    Public Sub New(ByVal RTFTemplPath As String)
        m_RTFTemplPath = RTFTemplPath
    End Sub

    ''' <summary>
    ''' For database-based work: only the wrapper is set, and the template path stays unset.
    ''' </summary>
    Public Sub New(ByVal IMDFileInst As clsIMDFile)
        m_IMDFileInst = IMDFileInst
    End Sub

    ''' <summary>
    ''' Copies a template file's bytes into the caller's in-memory master content table; the caller
    ''' must save the table. When foundRows has a row, only its Content is replaced and its FileID
    ''' is returned. Otherwise a new row is added with the next FileID, the file name, FileOrder and
    ''' Included = 1. The file is read from the template folder as RTFFileName.
    ''' </summary>
    Public Sub AddMRTFToMRTFConTable(ByVal IMDFileInst As clsIMDFile, ByVal dtMRTFConTable As DataTable, ByVal RTFFileName As String, ByVal FileOrder As Integer, ByVal foundRows As DataRow(), ByRef FileID As Integer)
        If (foundRows.GetLength(0) > 0) Then
            'Modify Content field of RTFFileName record in MasterRTFContent table with the latest file
            Dim ModifyDataRow As DataRow = foundRows(0)
            FileID = ModifyDataRow("FileID")

            Dim fsReader As FileStream
            fsReader = New FileStream(m_RTFTemplPath + "\" + RTFFileName, FileMode.Open, System.IO.FileAccess.Read)

            ' The array is declared with upper bound Length, so it holds one more element than the
            ' file. A 1000-byte file gives 1001 elements, the last left at zero, and that extra
            ' byte is stored. The writers later use UBound as the count, so they write back
            ' exactly 1000 bytes.
            Dim rtfByteArr(fsReader.Length) As Byte

            fsReader.Read(rtfByteArr, 0, fsReader.Length)
            fsReader.Close()
            ModifyDataRow("Content") = rtfByteArr
        Else
            'Add a New Record to MasterRTFContent Table
            Dim fsReader As FileStream
            fsReader = New FileStream(m_RTFTemplPath + "\" + RTFFileName, FileMode.Open, System.IO.FileAccess.Read)

            Dim rtfByteArr(fsReader.Length) As Byte
            fsReader.Read(rtfByteArr, 0, fsReader.Length)
            fsReader.Close()

            Dim AddDataRow As DataRow = dtMRTFConTable.NewRow
            ' The FileID is computed from the in-memory table by the wrapper, so it takes into
            ' account rows the caller has not yet saved.
            FileID = IMDFileInst.DatabaseInst.GetNextNodeIDFromDtTable(dtMRTFConTable, "FileID")
            AddDataRow("FileID") = FileID
            AddDataRow("FileName") = RTFFileName
            AddDataRow("FileOrder") = FileOrder
            AddDataRow("Content") = rtfByteArr
            ' New files always start included.
            AddDataRow("Included") = 1
            dtMRTFConTable.Rows.Add(AddDataRow)
        End If
    End Sub

    ''' <summary>
    ''' The same as the other overload, but it takes a full path and a group name. An existing row
    ''' also has its FileName refreshed to the path's file name. A new row also records GrpName as
    ''' SecGroup. An existing row's SecGroup is never changed here.
    ''' </summary>
    Public Sub AddMRTFToMRTFConTable(ByVal IMDFileInst As clsIMDFile, _
                          ByVal dtMRTFConTable As DataTable, _
                          ByVal GrpName As String, _
                          ByVal RTFFilePath As String, _
                          ByVal FileOrder As Integer, _
                          ByVal foundRows As DataRow(), _
                          ByRef FileID As Integer)
        If (foundRows.GetLength(0) > 0) Then
            'Modify Content field of RTFFileName record in MasterRTFContent table with the latest file
            Dim ModifyDataRow As DataRow = foundRows(0)
            FileID = ModifyDataRow("FileID")

            Dim fsReader As FileStream
            fsReader = New FileStream(RTFFilePath, _
                                      FileMode.Open, System.IO.FileAccess.Read)

            ' This gets the same extra trailing byte as the other overload.
            Dim rtfByteArr(fsReader.Length) As Byte

            fsReader.Read(rtfByteArr, 0, fsReader.Length)
            fsReader.Close()

            ModifyDataRow("FileName") = System.IO.Path.GetFileName(RTFFilePath)
            ModifyDataRow("Content") = rtfByteArr
        Else
            'Add a New Record to MasterRTFContent Table
            Dim fsReader As FileStream
            fsReader = New FileStream(RTFFilePath, _
                                      FileMode.Open, System.IO.FileAccess.Read)

            Dim rtfByteArr(fsReader.Length) As Byte
            fsReader.Read(rtfByteArr, 0, fsReader.Length)
            fsReader.Close()

            Dim AddDataRow As DataRow = dtMRTFConTable.NewRow
            FileID = IMDFileInst.DatabaseInst.GetNextNodeIDFromDtTable(dtMRTFConTable, "FileID")
            AddDataRow("FileID") = FileID
            AddDataRow("FileName") = System.IO.Path.GetFileName(RTFFilePath)
            AddDataRow("FileOrder") = FileOrder
            AddDataRow("Content") = rtfByteArr
            AddDataRow("Included") = 1
            AddDataRow("SecGroup") = GrpName
            dtMRTFConTable.Rows.Add(AddDataRow)
        End If
    End Sub

    ''' <summary>
    ''' Writes a content row back to the template folder and marks the row deleted in the caller's
    ''' table. If a file of that name exists, the user is asked before it is overwritten. Answering
    ''' No keeps the old file, but the row is still deleted. A FileID with no row throws before any
    ''' prompt, because removeDataRows(0) is empty.
    ''' </summary>
    Public Sub RemoveMRTFFromMRTFConTable(ByVal dtMRTFConTable As DataTable, ByVal SelectedItemFileID As Integer, ByVal RTFFileName As String)
        Dim removeDataRows As DataRow()
        Dim removeDataRow As DataRow
        removeDataRows = dtMRTFConTable.Select("FileID = " & SelectedItemFileID)
        removeDataRow = removeDataRows(0)
        If (System.IO.File.Exists(m_RTFTemplPath + "\" + RTFFileName)) Then
            If System.Windows.Forms.MessageBox.Show(RTFFileName + " already exists in target directory." + vbCrLf _
                                                    + "Would you like to overwrite?", _
                                                    m_MDIParent1Form.ProdTitle, _
                                                    MessageBoxButtons.YesNo, _
                                                    MessageBoxIcon.Question, _
                                                    MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                Dim arrFileStream() As Byte = removeDataRow("Content")
                ' UBound of the stored array is the count written. A blob stored with the extra
                ' trailing byte, such as 1001 elements, writes its first 1000 bytes.
                Dim ByteCount As Long = UBound(arrFileStream, 1)
                ' FileMode.Create truncates an existing file before writing.
                Dim fsReader As New FileStream(m_RTFTemplPath + "\" + RTFFileName, FileMode.Create, System.IO.FileAccess.Write)
                fsReader.Write(arrFileStream, 0, ByteCount)
                fsReader.Close()
            End If
        Else
            Dim arrFileStream() As Byte = removeDataRow("Content")
            Dim ByteCount As Long = UBound(arrFileStream, 1)
            Dim fsReader As New FileStream(m_RTFTemplPath + "\" + RTFFileName, FileMode.Create, System.IO.FileAccess.Write)
            fsReader.Write(arrFileStream, 0, ByteCount)
            fsReader.Close()
        End If

        ' The row is deleted after the write. A write failure throws to the caller first and
        ' leaves the row in place.
        removeDataRow.Delete()
    End Sub

    ''' <summary>
    ''' Writes a content row to disk and returns the path written, or an empty string after any
    ''' failure. With no DesignatedPath, the target is a new GUID-named file in the template folder.
    ''' It gets .docx when the stored FileName contains ".docx" anywhere (case-sensitive, so
    ''' "Report.DOCX" gets .rtf) and .rtf otherwise.
    ''' </summary>
    Public Function WriteMRTFToTempDir(ByVal dtRow As DataRow,
                                Optional ByVal DesignatedPath As String = "") As String
        Dim Fname, DestPath, ReturnPath As String
        Dim ByteCount As Long
        Dim arrFileStream() As Byte
        Try

            arrFileStream = dtRow("Content")
            ' The byte count excludes the trailing byte added when the content was read in.
            ByteCount = UBound(arrFileStream, 1)
            If (String.IsNullOrEmpty(DesignatedPath)) Then
                Fname = System.Guid.NewGuid.ToString
                If dtRow("FileName").ToString().Contains(".docx") Then
                    DestPath = m_RTFTemplPath + "\" + Fname + ".docx"
                Else
                    DestPath = m_RTFTemplPath + "\" + Fname + ".rtf"
                End If
            Else
                ' A designated path is used as given, and FileMode.Create overwrites any file
                ' already there.
                DestPath = DesignatedPath
            End If
            Dim fsReader As New FileStream(DestPath, FileMode.Create, System.IO.FileAccess.Write)
            fsReader.Write(arrFileStream, 0, ByteCount)
            fsReader.Close()
            ReturnPath = DestPath
        Catch ex As System.Exception
            ReturnPath = String.Empty
        End Try
        Return ReturnPath
    End Function

    ''' <summary>
    ''' Reads the whole file as ASCII, so every byte above 127 is decoded as "?".
    ''' </summary>
    Public Shared Function ReadFromFile(filePath As String) As String
        Return System.IO.File.ReadAllText(filePath, Encoding.ASCII)
    End Function

    ''' <summary>
    ''' Loads a stored master document by file name. The blob is written to a GUID-named .rtf file
    ''' in the user's temp folder. For an import it is read straight into MTern; otherwise clsTMerge
    ''' runs StartMerge(0, False) on that file. The temp file is deleted afterwards. An unknown name
    ''' throws at Rows(0), which is reported in a message box.
    ''' </summary>
    Public Sub LoadMRTFFromBLOBToTern(ByVal FileName As String,
                                      ByVal IsFromImportMaster As Boolean)
        Dim dtRows As DataTable
        Dim dtRow As DataRow
        Dim ByteCount As Long
        Dim arrFileStream() As Byte
        Dim fsReader As FileStream
        Dim GuidStr, TempMRTFFilePath As String
        Dim PrevailMergeObj As clsTMerge
        Try

            dtRows = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT Content FROM MasterRTFContent" _
                        & " WHERE FileName = '" & Replace(FileName, "'", "''") & "'")
            dtRow = dtRows.Rows(0)
            ' Only Content is selected, so column 0 is the blob.
            arrFileStream = dtRow(0)
            ByteCount = UBound(arrFileStream, 1)
            GuidStr = System.Guid.NewGuid.ToString
            ' A new GUID per call keeps two loads from writing to the same temp file.
            TempMRTFFilePath = My.Computer.FileSystem.SpecialDirectories.Temp + "\" + GuidStr + ".rtf"
            fsReader = New FileStream(TempMRTFFilePath, FileMode.Create, System.IO.FileAccess.Write)
            fsReader.Write(arrFileStream, 0, ByteCount)
            fsReader.Close()
            If (IsFromImportMaster) Then
                m_ParentForm.MTern.ReadTerFile(TempMRTFFilePath)
            Else
                PrevailMergeObj = New clsTMerge
                PrevailMergeObj.ParentForm = m_ParentForm
                PrevailMergeObj.TempMRTFFilePath = TempMRTFFilePath
                PrevailMergeObj.StartMerge(0, False)
            End If

            If System.IO.File.Exists(TempMRTFFilePath) Then Kill(TempMRTFFilePath)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in LoadMRTFFromBLOBToTern", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Stores MTern's current document as the content of the master file named FileName. The editor
    ''' is saved to a GUID-named temp file, read back into a byte array, the file is deleted, and
    ''' the matching MasterRTFContent row is updated. No row is added when the name does not exist.
    ''' </summary>
    Public Sub SaveMRTFFromTernToBLOB(ByVal FileName As String)
        Dim Connection As OleDbConnection = Nothing
        'Exception Thrown Instance
        Try
            Dim fsReader As FileStream
            Dim GuidStr, TempMRTFFilePath As String
            Dim rtfByteArr() As Byte
            Dim ParamBinary As OleDbParameter
            Dim Command As OleDbCommand

            GuidStr = System.Guid.NewGuid.ToString
            TempMRTFFilePath = My.Computer.FileSystem.SpecialDirectories.Temp + "\" + GuidStr + ".rtf"
            m_ParentForm.MTern.TerSetOutputFormat(2)
            m_ParentForm.MTern.SaveTerFile(TempMRTFFilePath)
            fsReader = New FileStream(TempMRTFFilePath, FileMode.Open, System.IO.FileAccess.Read)
            ' ReDim to Length gives Length + 1 elements, so the stored blob carries one trailing
            ' zero byte that the writers later leave out.
            ReDim rtfByteArr(fsReader.Length)
            fsReader.Read(rtfByteArr, 0, fsReader.Length)
            fsReader.Close()
            If System.IO.File.Exists(TempMRTFFilePath) Then Kill(TempMRTFFilePath)
            Connection = m_IMDFileInst.DatabaseInst.Connection
            'Open Connection to the MS Access database (Interrogate Master File).
            Connection.Open()

            ' The two ? placeholders are positional: the binary parameter must be added before the
            ' file-name parameter.
            Command = New OleDbCommand("UPDATE MasterRTFContent SET Content = ? WHERE FileName = ?", Connection)
            ' The size is the array length, so the database receives all Length + 1 bytes,
            ' including the trailing zero.
            ParamBinary = New OleDbParameter("@RTF", OleDbType.LongVarBinary, rtfByteArr.Length, ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), Nothing, DataRowVersion.Current, rtfByteArr)
            Command.Parameters.Add(ParamBinary)
            ' A Nothing FileName is bound as an empty string, so the parameter is never left
            ' without a value.
            Command.Parameters.Add("@FileName", OleDbType.VarWChar).Value = If(FileName, String.Empty)
            Command.ExecuteNonQuery()
            Connection.Close()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in SaveMRTFFromTernToBLOB", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
        Finally
            'Close the connection if not already done so.
            If (Connection.State <> ConnectionState.Closed) Then
                Connection.Close()
            End If
        End Try
    End Sub
    
    ''' <summary>
    ''' Copies each RTF node's default sample answer into its user answer, one list item at a time,
    ''' and shows the progress in the item's status column. For each item, TempTern is cleared,
    ''' filled with the DefaultText answer when it is not null, run through clsTMerge.StartMerge2,
    ''' and saved to UserText.Answer. A null sample therefore saves an empty editor over the user's
    ''' answer. OK and Cancel are disabled during the run; only Cancel is re-enabled afterwards.
    ''' </summary>
    Public Function InsertAllSampleText(ByVal AllSampleTextForm As frmAllSampleText) As Boolean
        Dim dtRows As DataTable
        Dim dtRow As DataRow
        Dim mListViewItem As ListViewItem = Nothing
        Dim mNodeInfo As clsTreeView.TNodeInfo
        Try
            AllSampleTextForm.btnOk.Enabled = False     'AO 3.6.7 Mtf-AO-345
            AllSampleTextForm.btnCancel.Enabled = False     'AO 3.6.7 Mtf-AO-345
            For iIndex As Integer = 0 To AllSampleTextForm.TreeListView.Items.Count - 1
                mListViewItem = AllSampleTextForm.TreeListView.Items(iIndex)
                ' Every item's Tag must be a clsTreeView.TNodeInfo; non-RTF nodes are skipped.
                mNodeInfo = mListViewItem.Tag
                If (mNodeInfo.NodeType.ToUpper = "RTF") Then
                    mListViewItem.Selected = True
                    mListViewItem.EnsureVisible()
                    mListViewItem.SubItems(1).Text = "Inserting"
                    ' Refresh after each status change makes the text visible while the loop keeps
                    ' the form busy.
                    AllSampleTextForm.TreeListView.Refresh()
                    'code added for Default sampletxt text issue
                    dtRows = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM DefaultText WHERE NodeID = " & mNodeInfo.NodeID)
                    ' A node missing from DefaultText throws at Rows(0), which stops the whole
                    ' run. Items already saved keep their new answers.
                    dtRow = dtRows.Rows(0)
                    ' TempTern is cleared before the null check, so no earlier node's text can be
                    ' saved for this node.
                    AllSampleTextForm.pMainForm.TempTern.Data = String.Empty 'AO 3.6.7 MTF-AO-348 'AO 3.6.7 Mtf-AO-353
                    If Not IsDBNull(dtRow("Answer")) Then
                        'get the RTF content from DFC table and load in temptern
                        AllSampleTextForm.pMainForm.TempTern.Data = dtRow("Answer")
                        ' The modified flag is set before the merge runs on the freshly loaded
                        ' sample.
                        AllSampleTextForm.pMainForm.TempTern.TerSetModify(True)
                        'call function to se section intelligence
                        Dim PrevailMergeObj As New clsTMerge
                        PrevailMergeObj.ParentForm2 = AllSampleTextForm.pMainForm
                        PrevailMergeObj.StartMerge2(mNodeInfo.NodeID)
                    End If

                    ' The merged TempTern content is written to UserText.Answer; a save failure
                    ' marks only this item "Failed" and the loop continues.
                    If (SaveInsSampTxtFromTernToString(mNodeInfo.NodeID, AllSampleTextForm.pMainForm, False)) Then
                        mListViewItem.SubItems(1).Text = "Completed"
                    Else
                        mListViewItem.SubItems(1).Text = "Failed"
                    End If
                    AllSampleTextForm.TreeListView.Refresh()
                End If
            Next
            ' After the loop this is the last list item, whatever its type, so the list ends
            ' scrolled to the bottom.
            If mListViewItem IsNot Nothing Then
                mListViewItem.EnsureVisible()
            End If
            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in InsertAllSampleText", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
            Return False
        Finally
            AllSampleTextForm.btnCancel.Enabled = True     'AO 3.6.7 Mtf-AO-345
        End Try
    End Function
    ''' <summary>
    ''' Clears UserText.Answer for every RTF node in the list, with the same status column, button
    ''' handling and per-item "Completed" or "Failed" as InsertAllSampleText. No editor content is
    ''' read. An exception outside the per-item save stops the loop, and answers already cleared
    ''' stay cleared.
    ''' </summary>
    Public Function RemoveAllSampleText(ByVal AllSampleTextForm As frmAllSampleText) As Boolean
        Dim mListViewItem As ListViewItem = Nothing
        Dim mNodeInfo As clsTreeView.TNodeInfo
        Try
            AllSampleTextForm.btnOk.Enabled = False     'AO 3.6.7 Mtf-AO-345
            AllSampleTextForm.btnCancel.Enabled = False     'AO 3.6.7 Mtf-AO-345
            For iIndex As Integer = 0 To AllSampleTextForm.TreeListView.Items.Count - 1
                mListViewItem = AllSampleTextForm.TreeListView.Items(iIndex)
                mNodeInfo = mListViewItem.Tag
                If (mNodeInfo.NodeType.ToUpper = "RTF") Then
                    mListViewItem.Selected = True
                    mListViewItem.EnsureVisible()
                    mListViewItem.SubItems(1).Text = "Removing"
                    AllSampleTextForm.TreeListView.Refresh()
                    ' Passing True writes an empty answer and never touches TempTern.
                    If (SaveInsSampTxtFromTernToString(mNodeInfo.NodeID, AllSampleTextForm.pMainForm, True)) Then
                        mListViewItem.SubItems(1).Text = "Completed"
                    Else
                        mListViewItem.SubItems(1).Text = "Failed"
                    End If
                    AllSampleTextForm.TreeListView.Refresh()
                End If
            Next
            If mListViewItem IsNot Nothing Then
                mListViewItem.EnsureVisible()
            End If
            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in RemoveAllSampleText", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
            Return False
        Finally
            AllSampleTextForm.btnCancel.Enabled = True     'AO 3.6.7 Mtf-AO-345
        End Try
    End Function

    ''' <summary>
    ''' Returns True at the first page, counting from 0, for which TerGetPageOrient returns False,
    ''' and False when no page does or the document reports no pages.
    ''' </summary>
    Private Function LandscapeExists(ByVal TempTern As Tern) As Boolean
        Dim CurrFields As tc.StrTerField
        TempTern.GetTerFields(CurrFields)
        Dim i As Integer
        For i = 0 To CurrFields.TotalPages - 1
            If (TempTern.TerGetPageOrient(i) = False) Then Return True

        Next
        Return False
    End Function

    ''' <summary>
    ''' Prepares the master file list: details view, single full-row selection, and two headerless
    ''' columns. The wide first column shows the group name, and the narrow second one holds the
    ''' marker subitem added by RefreshMRTFListView. Each call adds two more columns, so it should
    ''' run once per list view.
    ''' </summary>
    Public Sub InitMRTFListView(ByVal MRTFListView As ListView)
        MRTFListView.View = View.Details
        MRTFListView.MultiSelect = False
        MRTFListView.FullRowSelect = True
        MRTFListView.HideSelection = False
        MRTFListView.Columns.Add("", 470, HorizontalAlignment.Left)
        MRTFListView.Columns.Add("", 40, HorizontalAlignment.Left)
        MRTFListView.HeaderStyle = ColumnHeaderStyle.None

    End Sub

    ''' <summary>
    ''' Adds one MasterRTFContentInst row per row of dtTable for ProfileID, copying FileID and
    ''' FileOrder and setting Included to 1. The progress bar goes up by one per row, so the caller
    ''' must set its Maximum to at least its current Value plus the row count, or setting Value
    ''' throws. Each insert runs on its own, so a failure leaves the earlier inserts in place.
    ''' </summary>
    Public Sub PopulateMasterRTFContentInstTable(ByVal dtTable As DataTable, _
                                              ByVal ProfileID As Integer, _
                                              ByVal ProgressBar1 As ProgressBar)
        Dim InsSQL As String
        Dim DataRow As DataRow
        For iIndex As Integer = 0 To dtTable.Rows.Count - 1
            DataRow = dtTable.Rows(iIndex)
            ' FileID, FileOrder and ProfileID are placed in the SQL unquoted, so they must be
            ' numeric values.
            InsSQL = "INSERT INTO MasterRTFContentInst (FileID, FileOrder, Included, ProfileID) VALUES (" & DataRow("FileID") & ", " & DataRow("FileOrder") & ", 1, " & ProfileID & ")"
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(InsSQL)
            ProgressBar1.Value = ProgressBar1.Value + 1
        Next

    End Sub

    ''' <summary>
    ''' Removes everything bound to a profile: its MasterRTFContentInst rows, then each of its
    ''' MRTFCombiTemplate rows together with their MRTFCombiTempInst rows. The template list is read
    ''' before any template is deleted. Each statement runs separately, so an error stops the work
    ''' part way and leaves earlier deletions in place. The error is shown in a message box.
    ''' </summary>
    Public Sub DeleteAllMRTFBoundToProfile(ByVal ProfileID As Integer)
        Dim SQLStr As String
        Dim dtTable As DataTable
        Dim dataRow As DataRow
        Dim CombiTempID As Integer
        Try
            SQLStr = "DELETE FROM MasterRTFContentInst WHERE ProfileID = " & ProfileID
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SQLStr)
            SQLStr = "SELECT * FROM MRTFCombiTemplate WHERE ProfileID = " & ProfileID
            dtTable = m_IMDFileInst.DatabaseInst.ExecuteReader(SQLStr)
            For i As Integer = 0 To dtTable.Rows.Count - 1
                dataRow = dtTable.Rows(i)
                CombiTempID = dataRow("TemplateID")
                ' The template's instance rows are deleted before the template row itself.
                SQLStr = "DELETE FROM MRTFCombiTempInst WHERE TemplateID = " & CombiTempID
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SQLStr)
                SQLStr = "DELETE FROM MRTFCombiTemplate WHERE TemplateID = " & CombiTempID
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SQLStr)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteAllMRTFBoundToProfile", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error, _
                                            MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Refills the list with the profile's master files in FileOrder. Each item shows the file's
    ''' SecGroup, keeps its FileID in Tag, and gets a second subitem that is "vhdn" when Hidden is 2
    ''' and blank otherwise. The list is cleared first, so an error part way leaves only the items
    ''' added before it.
    ''' </summary>
    Public Sub RefreshMRTFListView(ByVal MRTFListView As ListView, ByVal ProfileID As Integer)
        Dim MRTFDtTbl As DataTable
        Dim mDataRow As DataRow
        Dim mHidden As Integer
        Dim ListViewItem As ListViewItem
        Dim SQLStr As String
        Try
            'Load all existing MRTF record to MRTFListView with the original order.
            SQLStr = "SELECT MasterRTFContentInst.FileID AS FileID, MasterRTFContentInst.Hidden AS Hidden, MasterRTFContent.SecGroup AS SecGroup FROM MasterRTFContentInst" + _
                    " INNER JOIN MasterRTFContent ON MasterRTFContentInst.FileID = MasterRTFContent.FileID WHERE MasterRTFContentInst.ProfileID = " & ProfileID & " ORDER BY MasterRTFContentInst.FileOrder"

            'Executes a SQL Query to get a datatable containing hidden MRTFs
            MRTFDtTbl = m_IMDFileInst.DatabaseInst.ExecuteReader(SQLStr)

            'Populate MRTFListView with existing active MRTFs
            MRTFListView.Items.Clear()
            For i As Integer = 0 To MRTFDtTbl.Rows.Count - 1
                mDataRow = MRTFDtTbl.Rows(i)
                ListViewItem = MRTFListView.Items.Add(mDataRow("SecGroup"))
                ' Tag keeps the FileID, which links a selected item back to its row.
                ListViewItem.Tag = mDataRow("FileID")

                'added the code for if query returns null value will not throw message box of invalid cast exception
                If IsDBNull(mDataRow("Hidden")) Then
                    mHidden = 0
                ElseIf String.IsNullOrEmpty(mDataRow("Hidden")) Then
                    mHidden = 0
                Else
                    mHidden = mDataRow("Hidden")
                End If

                'perform following functionality on determining if the MRTF is marked as hidden
                If (mHidden = 2) Then
                    ListViewItem.SubItems.Add("vhdn")   'Adding a ListViewSubItem with an invisible comment
                Else
                    ListViewItem.SubItems.Add("")   'Adding a blank ListViewSubItem
                End If
            Next
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error in RefreshMRTFListView", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error, _
                                        MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
