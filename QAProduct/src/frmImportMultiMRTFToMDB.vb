Option Explicit On

Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

''' <summary>
''' Manages the MasterRTFContent table through an in-memory DataTable. On load, any missing columns
''' are added to the table, its rows are read with an OleDbDataAdapter and command builder, and the
''' list view is built from them. Each list item's Tag holds the row's FileID, which is how every
''' handler finds the matching DataRow. Add, remove, reorder, regroup and hide only change that
''' DataTable and the list. OK pushes every pending change back through the adapter, closes the
''' connection and, when a profile is selected and an add or remove has been flagged, refreshes the
''' profiles. Cancel and Edit close the form without calling Update.
''' </summary>
Public Class frmImportMultiMRTFToMDB

#Region "Variable Declaration"
    ''' <summary>
    ''' Folder under the application's startup path; handed to the clsRTF instance created at load.
    ''' </summary>
    Private m_MRTFTemplPath As String = Application.StartupPath + "\MRTF Template"
    Private m_ImageList As ImageList
    Private m_IMDFileInst As clsIMDFile
    ''' <summary>
    ''' Taken from the database instance and opened in LoadMRTFList; only OKButton_Click closes it,
    ''' so it stays open while the dialog is shown.
    ''' </summary>
    Private m_AccessConnection As OleDbConnection
    ''' <summary>
    ''' Reads with "SELECT * FROM MasterRTFContent"; the command builder attached in LoadMRTFList
    ''' generates its insert, update and delete commands, which need a primary key or unique column
    ''' in the schema.
    ''' </summary>
    Private m_MRTFConAdapter As OleDbDataAdapter
    Private m_dtSet As DataSet
    ''' <summary>
    ''' The working copy of MasterRTFContent that every handler reads and edits; rows are looked up
    ''' by FileID, and FileOrder is kept as 1..n.
    ''' </summary>
    Private m_dtMRTFConTable As DataTable
    Private m_RTFInst As clsRTF
    ''' <summary>
    ''' Raised by EditButton_Click with the selected file name and True, just before the dialog
    ''' closes.
    ''' </summary>
    Public Event OpenEditMRTF(ByVal MRTFFileName As String, ByVal IsFromImportMaster As Boolean)
    Private m_MDIParent1Form As MDIParent1
    ''' <summary>
    ''' FileID of the row picked in the list, set on selection and used when the VeryHidden box is
    ''' clicked.
    ''' </summary>
    Private m_SelRTFFileID As Integer
    ''' <summary>
    ''' Set only by Timer1_Tick after an add or remove; OKButton_Click reads it to decide whether to
    ''' refresh the profiles.
    ''' </summary>
    Private m_MRTFUpdated As Boolean
#End Region

#Region "Property Region"
    ''' <summary>
    ''' Read back by clsProfile, which receives this form in OKButton_Click.
    ''' </summary>
    Public ReadOnly Property IMDFileInst() As clsIMDFile
        Get
            Return m_IMDFileInst
        End Get
    End Property
    Public WriteOnly Property ImageList() As ImageList
        Set(ByVal value As ImageList)
            m_ImageList = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the user acts on the dialog, since the validation and result messages
    ''' read its ProdTitle.
    ''' </summary>
    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property
#End Region
 
#Region "Form New and Load Region"
    ''' <summary>
    ''' The IMDFile instance supplies the database wrapper and the selected profile ID used by the
    ''' rest of the form.
    ''' </summary>
    Public Sub New(ByVal IMDFileInst As clsIMDFile)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_IMDFileInst = IMDFileInst

    End Sub

    ''' <summary>
    ''' Sets up a two-column details view with one selectable row at a time. The VeryHidden box and
    ''' Edit &amp; Save stay disabled until a row is selected. LoadMRTFList catches its own errors,
    ''' so m_RTFInst is still created even if loading fails.
    ''' </summary>
    Private Sub frmImportMultiMRTFToMDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Import Master RTF files"
            FNameTextBox.ReadOnly = True
            MasterRTFListView.View = View.Details
            MasterRTFListView.MultiSelect = False
            MasterRTFListView.FullRowSelect = True
            MasterRTFListView.Columns.Add("Group", 206, HorizontalAlignment.Left)
            MasterRTFListView.Columns.Add("File Name", 206, HorizontalAlignment.Left)
            MasterRTFListView.HeaderStyle = ColumnHeaderStyle.Nonclickable
            VeryHiddenCheckBox.Enabled = False
            EditSaveButton.Enabled = False

            LoadMRTFList()
            m_RTFInst = New clsRTF(m_MRTFTemplPath)

            GrpTextBox.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in frmImportMultiMRTFToMDB_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Upgrades the table's schema if needed, then fills the DataSet and list. The two ALTER TABLE
    ''' calls run straight against the database before the adapter reads the schema, so the new
    ''' columns are part of the filled table.
    ''' </summary>
    Private Sub LoadMRTFList()
        Dim setupCB As OleDbCommandBuilder
        Dim dtTemp As DataTable
        Dim bAddedGrpField As Boolean
        Dim iCount As Integer
        Dim i As Integer

        Try
            ' Older databases lack SecGroup; the flag records that it was just added so that the
            ' existing rows can be backfilled.
            If m_IMDFileInst.DatabaseInst.DoesFieldExist("MasterRTFContent", "SecGroup") = False Then
                bAddedGrpField = True
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE MasterRTFContent ADD SecGroup text(100)")
            End If
            ' Hidden is added without a backfill, so existing rows hold null, which the selection
            ' handler treats as not very hidden.
            If m_IMDFileInst.DatabaseInst.DoesFieldExist("MasterRTFContent", "Hidden") = False Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE MasterRTFContent ADD Hidden integer")
            End If

            ' Each existing row gets its own group, numbered in the order the reader returns them;
            ' three rows become "Group 1", "Group 2" and "Group 3". This runs only on the load
            ' that adds the column.
            If bAddedGrpField = True Then
                dtTemp = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent")
                For i = 0 To dtTemp.Rows.Count - 1
                    m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE MasterRTFContent SET SecGroup = 'Group " & (i + 1).ToString & "' WHERE FileID = " & dtTemp.Rows(i).Item("FileID"))
                Next
            End If

            m_dtSet = New DataSet
            m_AccessConnection = m_IMDFileInst.DatabaseInst.Connection
            ' The connection is opened here rather than left to Fill, so it stays open after Fill
            ' returns.
            m_AccessConnection.Open()
            m_MRTFConAdapter = New OleDbDataAdapter("SELECT * FROM MasterRTFContent", m_AccessConnection)
            ' Only constructed for its side effect: it registers with the adapter so that Update
            ' in OKButton_Click has commands to run.
            setupCB = New OleDbCommandBuilder(m_MRTFConAdapter)
            ' FillSchema without a table name creates a table called "Table" with the source's
            ' keys and constraints. It is renamed so that the following Fill with
            ' "MasterRTFContent" loads the rows into that same schema-bearing table.
            m_MRTFConAdapter.FillSchema(m_dtSet, SchemaType.Source)
            m_dtMRTFConTable = m_dtSet.Tables("Table")
            m_dtMRTFConTable.TableName = "MasterRTFContent"
            m_MRTFConAdapter.Fill(m_dtSet, "MasterRTFContent")
            ReloadMRTFListView()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadMRTFList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the DataTable sorted by FileOrder. Select skips rows marked deleted,
    ''' so removed files drop out. Group goes in the first column, file name in the second, and
    ''' FileID in the Tag.
    ''' </summary>
    Private Sub ReloadMRTFListView()
        Dim drMRTFConRow As DataRow
        Dim drMRTFConRows() As DataRow
        Dim aryListItem As ListViewItem
        Dim i As Integer

        Try
            MasterRTFListView.Items.Clear()
            drMRTFConRows = m_dtMRTFConTable.Select("", "FileOrder ASC")
            For i = 0 To drMRTFConRows.GetUpperBound(0)
                drMRTFConRow = drMRTFConRows(i)
                aryListItem = MasterRTFListView.Items.Add(drMRTFConRow.Item("SecGroup"))
                aryListItem.Tag = drMRTFConRow.Item("FileID")

                aryListItem.SubItems.Add(drMRTFConRow.Item("FileName"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ReloadMRTFListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Rebuilding clears the selection, so the selection-dependent controls go back to
            ' disabled whether or not the rebuild succeeded.
            VeryHiddenCheckBox.Enabled = False
            EditSaveButton.Enabled = False
        End Try
    End Sub

#End Region

#Region "OK, Cancel Button Selection Event Handler"
    Private Sub CancellButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes added, changed and deleted rows with one adapter Update. If that throws, the error is
    ''' shown and the dialog stays open with the changes still pending.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim clsProf As clsProfile

        Try
            m_MRTFConAdapter.Update(m_dtSet, "MasterRTFContent")

            If m_AccessConnection.State <> ConnectionState.Closed Then
                m_AccessConnection.Close()
            End If

            ' Profiles are refreshed only when a profile is selected and an add or remove has
            ' started the timer and it has ticked; reordering, regrouping and hiding alone do not
            ' set the flag.
            If m_IMDFileInst.SelProfileID > 0 And m_MRTFUpdated = True Then
                clsProf = New clsProfile

                clsProf.ImportMultiMRTFToMDBForm = Me
                clsProf.UpdateProfilesWithChangeInMRTFContent()
            End If

            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

#End Region

#Region "RemoveButton, AddButton Selection Event Handler"
    ''' <summary>
    ''' Both a group name and a browsed file are required. The new file is placed after the current
    ''' last one in FileOrder, and clsRTF adds it to the table together with the rows already in
    ''' that group. The list is then rebuilt and the new entry selected by FileID.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim drMRTFConRow As DataRow
        Dim ASecGroup As String
        Dim iFileOrder As Integer
        Dim iFileID As Integer
        Dim i As Integer
        Dim seleItem As ListViewItem = Nothing
        Dim drMRTFConRows() As DataRow
        Dim sFNameText As String

        Try
            ASecGroup = Trim(GrpTextBox.Text)
            If String.IsNullOrEmpty(ASecGroup) Then
                MessageBox.Show("Please type group name.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            sFNameText = Trim(FNameTextBox.Text)
            If String.IsNullOrEmpty(sFNameText) Then
                MessageBox.Show("Please choose rtf file.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Starts the one-shot timer whose tick marks the content as updated for
            ' OKButton_Click.
            Timer1.Enabled = True


            drMRTFConRows = m_dtMRTFConTable.Select("", "FileOrder ASC")
            ' Next order is the highest existing FileOrder plus one; with orders 1, 2 and 3 the
            ' new file gets 4, and an empty table gives 1.
            If drMRTFConRows.GetLength(0) > 0 Then
                drMRTFConRow = drMRTFConRows(drMRTFConRows.GetUpperBound(0))
                iFileOrder = CInt(drMRTFConRow.Item("FileOrder") + 1)
            Else
                iFileOrder = 1
            End If

            ' Single quotes are doubled for the DataTable filter syntax, so a group named O'Neil
            ' becomes 'O''Neil'.
            drMRTFConRows = m_dtMRTFConTable.Select("SecGroup = '" & Replace(ASecGroup, "'", "''") & "'")
            ' FNameTextBox.Tag holds the full path chosen in Browse, while the box itself shows
            ' only the file name.
            m_RTFInst.AddMRTFToMRTFConTable(m_IMDFileInst, m_dtMRTFConTable, ASecGroup, CStr(FNameTextBox.Tag), iFileOrder, drMRTFConRows, iFileID)

            ReloadMRTFListView()
            ' If no item's Tag matches iFileID, the loop ends with the last item, and that item is
            ' selected instead.
            For i = 0 To MasterRTFListView.Items.Count - 1
                seleItem = MasterRTFListView.Items.Item(i)
                If seleItem.Tag = iFileID Then
                    Exit For
                End If
            Next
            seleItem.Selected = True
            GrpTextBox.Text = String.Empty
            FNameTextBox.Text = String.Empty
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            MasterRTFListView.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Shows only the file name in the read-only box and keeps the full path in its Tag for
    ''' AddButton_Click.
    ''' </summary>
    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        OpenFileDialog1.Filter = "Rich Text Format (*.rtf)|*.rtf | Microsoft Word (*.docx)|*.docx"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FNameTextBox.Text = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            FNameTextBox.Tag = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected file's row, then renumbers the remaining rows so FileOrder stays
    ''' contiguous; with orders 1 to 4 and the second removed, the rest become 1, 2 and 3. The list
    ''' item is removed directly rather than through a rebuild.
    ''' </summary>
    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        Dim drMRTFConRow As DataRow
        Dim drMRTFConRows() As DataRow
        Dim iFileID As Integer
        Dim i As Integer

        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                Timer1.Enabled = True

                iFileID = CInt(MasterRTFListView.SelectedItems(0).Tag)
                drMRTFConRows = m_dtMRTFConTable.Select("FileID = " & iFileID)
                drMRTFConRow = drMRTFConRows(0)
                ' A row loaded from the database is only marked deleted here; the delete reaches
                ' the database in OKButton_Click.
                drMRTFConRow.Delete()

                drMRTFConRows = m_dtMRTFConTable.Select("", "FileOrder ASC")
                For i = 0 To drMRTFConRows.GetUpperBound(0)
                    drMRTFConRow = drMRTFConRows(i)
                    drMRTFConRow.Item("FileOrder") = i + 1
                Next

                MasterRTFListView.SelectedItems(0).Remove()
                GrpTextBox.Text = String.Empty
                FNameTextBox.Text = String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RemoveButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


#End Region

#Region "Up, Down Button Selection Event Handler"
    ''' <summary>
    ''' Moves the selected entry up one place; the top entry is left alone. The list is then treated
    ''' as the true order, and every row's FileOrder is rewritten from list positions.
    ''' </summary>
    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        Dim seleIndex As Integer
        Dim seleItem As ListViewItem
        Dim drMRTFConRow As DataRow
        Dim iFileID As Integer
        Dim drMRTFConRows() As DataRow
        Dim aItem As ListViewItem
        Dim iNewIndex As Integer
        Dim i As Integer

        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                seleItem = MasterRTFListView.SelectedItems(0)
                seleIndex = MasterRTFListView.SelectedIndices(0)

                iNewIndex = seleIndex - 1
                If iNewIndex < 0 Then
                    Exit Sub
                End If
                MasterRTFListView.Items.RemoveAt(seleIndex)
                seleItem = MasterRTFListView.Items.Insert(iNewIndex, seleItem)
                seleItem.Selected = True

                For i = 0 To MasterRTFListView.Items.Count - 1
                    aItem = MasterRTFListView.Items(i)
                    iFileID = CInt(aItem.Tag)
                    drMRTFConRows = m_dtMRTFConTable.Select("FileID = " & iFileID)
                    drMRTFConRow = drMRTFConRows(0)
                    ' For example, moving the third item up swaps it with the second, and the pair
                    ' get FileOrder 2 and 3 in their new positions.
                    drMRTFConRow.Item("FileOrder") = (i + 1)
                Next
                MasterRTFListView.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of UpButton_Click: moves the entry down one place, does nothing for the last entry,
    ''' then rewrites every FileOrder from list positions.
    ''' </summary>
    Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click
        Dim seleIndex As Integer
        Dim seleItem As ListViewItem
        Dim drMRTFConRow As DataRow
        Dim iFileID As Integer
        Dim drMRTFConRows() As DataRow
        Dim aItem As ListViewItem
        Dim iNewIndex As Integer
        Dim i As Integer

        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                seleItem = MasterRTFListView.SelectedItems(0)
                seleIndex = MasterRTFListView.SelectedIndices(0)

                iNewIndex = seleIndex + 1
                If iNewIndex > (MasterRTFListView.Items.Count - 1) Then
                    Exit Sub
                End If
                MasterRTFListView.Items.RemoveAt(seleIndex)
                seleItem = MasterRTFListView.Items.Insert(iNewIndex, seleItem)
                seleItem.Selected = True

                For i = 0 To MasterRTFListView.Items.Count - 1
                    aItem = MasterRTFListView.Items(i)
                    iFileID = CInt(aItem.Tag)
                    drMRTFConRows = m_dtMRTFConTable.Select("FileID = " & iFileID)
                    drMRTFConRow = drMRTFConRows(0)
                    drMRTFConRow.Item("FileOrder") = (i + 1)
                Next
                MasterRTFListView.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DownButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the selected file name to whoever handles OpenEditMRTF, then closes the dialog without
    ''' calling the adapter's Update.
    ''' </summary>
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        Dim sRTFFName As String
        Dim listItem As ListViewItem

        If MasterRTFListView.SelectedItems.Count > 0 Then
            listItem = MasterRTFListView.SelectedItems(0)
            sRTFFName = listItem.SubItems(1).Text
            RaiseEvent OpenEditMRTF(sRTFFName, True)
            Me.Close()
        Else
            MessageBox.Show("Please, choose one in Master RTF List in the above.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

#End Region

#Region "MRTF List Changed Event Handler"
    ''' <summary>
    ''' Copies the row's group into GrpTextBox so that Edit &amp; Save can rename it. The box is
    ''' ticked only when Hidden is 2, and a null or any other value leaves it clear. iHidden starts
    ''' at 0 on each call, so a null Hidden reads as not hidden.
    ''' </summary>
    Private Sub MasterRTFListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterRTFListView.SelectedIndexChanged
        Dim drMRTFConRow As DataRow
        Dim drMRTFConRows() As DataRow
        Dim iHidden As Integer

        If MasterRTFListView.SelectedItems.Count > 0 Then
            GrpTextBox.Text = MasterRTFListView.SelectedItems(0).Text
            m_SelRTFFileID = CInt(MasterRTFListView.SelectedItems(0).Tag)
            drMRTFConRows = m_dtMRTFConTable.Select("FileID = " & m_SelRTFFileID)
            drMRTFConRow = drMRTFConRows(0)
            If IsDBNull(drMRTFConRow.Item("Hidden")) = False Then
                iHidden = CInt(drMRTFConRow.Item("Hidden"))
            End If
            If iHidden = 2 Then
                VeryHiddenCheckBox.Checked = True
            Else
                VeryHiddenCheckBox.Checked = False
            End If
            VeryHiddenCheckBox.Enabled = True

            EditSaveButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checked already holds the new state when Click fires. Ticking sets Hidden to 2 and Included
    ''' to 0; clearing sets Hidden back to null and Included to 1. The row comes from
    ''' m_SelRTFFileID, which the selection handler set.
    ''' </summary>
    Private Sub VeryHiddenCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VeryHiddenCheckBox.Click
        Dim drMRTFConRow As DataRow
        Dim drMRTFConRows() As DataRow

        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                drMRTFConRows = m_dtMRTFConTable.Select("FileID = " & m_SelRTFFileID)
                drMRTFConRow = drMRTFConRows(0)
                If VeryHiddenCheckBox.Checked = True Then
                    drMRTFConRow.Item("Hidden") = 2
                    drMRTFConRow.Item("Included") = 0
                Else
                    drMRTFConRow.Item("Hidden") = DBNull.Value
                    drMRTFConRow.Item("Included") = 1
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in VeryHiddenCheckBox_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            MasterRTFListView.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Offers the stored file name as the default save name, then asks clsRTF to write the row's
    ''' content to the chosen path. An empty returned string is reported as failure, and anything
    ''' else as success.
    ''' </summary>
    Private Sub ExtractButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractButton.Click
        Dim drMRTFConRow As DataRow
        Dim drMRTFConRows() As DataRow
        Dim iFileID As Integer
     
        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                iFileID = CInt(MasterRTFListView.SelectedItems(0).Tag)
                drMRTFConRows = m_dtMRTFConTable.Select("FileID = " & iFileID)
                drMRTFConRow = drMRTFConRows(0)
                SaveFileDialog1.FileName = CStr(drMRTFConRow.Item("FileName"))
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If String.IsNullOrEmpty(m_RTFInst.WriteMRTFToTempDir(drMRTFConRow, SaveFileDialog1.FileName)) = True Then
                        MessageBox.Show("Error occurred!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show("Extracted successfully!", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            MasterRTFListView.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Works as a one-shot delay: the first tick turns the timer off and records that the content
    ''' has changed.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        m_MRTFUpdated = True
    End Sub
#End Region

    ''' <summary>
    ''' Renames the group of the selected row to the trimmed text in GrpTextBox, then rebuilds the
    ''' list, which clears the selection. With a blank group, both boxes are cleared and the user is
    ''' asked for a name.
    ''' </summary>
    Private Sub EditSaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSaveButton.Click
        Dim drMRTFConRow As DataRow
        Dim drMRTFConRows() As DataRow
        Dim iFileID As Integer

        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                If String.IsNullOrEmpty(Trim(GrpTextBox.Text)) = False Then
                    iFileID = CInt(MasterRTFListView.SelectedItems(0).Tag)
                    drMRTFConRows = m_dtMRTFConTable.Select("FileID = " & iFileID)
                    drMRTFConRow = drMRTFConRows(0)
                    drMRTFConRow.Item("SecGroup") = Trim(GrpTextBox.Text)
                    GrpTextBox.Text = String.Empty
                    FNameTextBox.Text = String.Empty
                    ReloadMRTFListView()
                Else
                    GrpTextBox.Text = String.Empty
                    FNameTextBox.Text = String.Empty
                    MessageBox.Show("Please, type group name first.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    MasterRTFListView.Focus()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EditSaveButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
