Imports System.Data.OleDb
Imports System
Imports System.IO

''' <summary>
''' Loads the MasterRTFContent table into an in-memory DataTable through an OLE DB adapter and shows
''' its rows, sorted by FileOrder, in MasterRTFListView; the available template files fill
''' RTFFilesListBox through clsRTF. The arrow buttons move a file between the two lists and add or
''' remove its row in the DataTable, and Up and Down rewrite every FileOrder from list position, so
''' the database is untouched until OK calls the adapter's Update. The connection opened during Load
''' stays open until the form closes. The constructor's clsIMDFile and the ImageList must be
''' supplied before Load runs.
''' </summary>
Public Class frmImportMasterRTFToMDB
    ''' <summary>
    ''' Folder of available template files, handed to clsRTF in Load; it sits under the
    ''' application's startup directory.
    ''' </summary>
    Private m_MRTFTemplPath As String = Application.StartupPath & "\MRTF Template"
    Private m_ImageList As System.Windows.Forms.ImageList
    Private m_IMDFileInst As clsIMDFile
    ''' <summary>
    ''' Opened in LoadMRTFList and left open while the form is shown; FormClosing closes it.
    ''' </summary>
    Private m_AccessConnection As OleDb.OleDbConnection
    ''' <summary>
    ''' Kept with its command builder so btnOK_Click can write the edited DataTable back.
    ''' </summary>
    Private m_MRTFConAdapter As OleDb.OleDbDataAdapter
    Private m_dtSet As DataSet
    Private m_dtMRTFConTable As DataTable
    Private m_RTFInst As clsRTF
    ''' <summary>
    ''' Raised by EditButton_Click with the selected file name and True, just before the form
    ''' closes.
    ''' </summary>
    Public Event OpenEditMRTF(ByVal MRTFFileName As String, ByVal IsFromImportMaster As Boolean)
    Private m_MDIParent1Form As MDIParent1

    Public WriteOnly Property MDIParent1Form As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    ''' <summary>
    ''' Assigned to MasterRTFListView.SmallImageList in Load, so it must be set before the form is
    ''' shown; every list item uses image index 6 from it.
    ''' </summary>
    Public WriteOnly Property ImageList() As System.Windows.Forms.ImageList
        Set(ByVal Value As System.Windows.Forms.ImageList)
            m_ImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' Closes the connection that LoadMRTFList opened, if it is still open.
    ''' </summary>
    Private Sub frmImportMasterRTFToMDB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If m_AccessConnection.State <> ConnectionState.Closed Then
            m_AccessConnection.Close()
        End If
    End Sub

    Private Sub frmImportMasterRTFToMDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Import Master RTF files"

        btnSgleUp.BackColor = System.Drawing.Color.FromArgb(CType(191, Byte), CType(219, Byte), CType(255, Byte))
        btnSgleDown.BackColor = System.Drawing.Color.FromArgb(CType(191, Byte), CType(219, Byte), CType(255, Byte))
        btnLeftArrow.BackColor = System.Drawing.Color.FromArgb(CType(191, Byte), CType(219, Byte), CType(255, Byte))
        btnRightArrow.BackColor = System.Drawing.Color.FromArgb(CType(191, Byte), CType(219, Byte), CType(255, Byte))

        ' One left-aligned 228-pixel column with its header hidden makes the details view look
        ' like a plain list.
        MasterRTFListView.View = View.Details
        MasterRTFListView.SmallImageList = m_ImageList
        MasterRTFListView.MultiSelect = False
        MasterRTFListView.Columns.Add("", 228, HorizontalAlignment.Left)
        MasterRTFListView.HeaderStyle = ColumnHeaderStyle.None

        '---Populate Master RTF List
        LoadMRTFList()

        '---Populate RTFFilesListBox
        m_RTFInst = New clsRTF(m_MRTFTemplPath)
        ' m_RTFInst is created here and used by both arrow buttons, so neither works before Load
        ' has run.
        m_RTFInst.Populate_RTFListBox(RTFFilesListBox, False)
    End Sub

    Private Sub LoadMRTFList()
        Try
            Dim builder As OleDb.OleDbCommandBuilder
            Dim dr As DataRow
            Dim arrDr() As DataRow
            Dim lwItm As System.Windows.Forms.ListViewItem
            Dim i As Integer

            m_dtSet = New DataSet
            m_AccessConnection = m_IMDFileInst.DatabaseInst.Connection
            m_AccessConnection.Open()

            m_MRTFConAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM MasterRTFContent", m_AccessConnection)
            builder = New OleDb.OleDbCommandBuilder(m_MRTFConAdapter)
            ' FillSchema runs before Fill so the table gets the source's key and column rules,
            ' which the command builder needs to generate UPDATE and DELETE commands.
            m_MRTFConAdapter.FillSchema(m_dtSet, SchemaType.Source)
            m_dtMRTFConTable = m_dtSet.Tables("Table")
            ' FillSchema names the new table "Table"; renaming it makes the later Fill and Update
            ' with "MasterRTFContent" use this same table rather than create a second one.
            m_dtMRTFConTable.TableName = "MasterRTFContent"
            m_MRTFConAdapter.Fill(m_dtSet, "MasterRTFContent")

            MasterRTFListView.Items.Clear()
            ' An empty filter returns every row, sorted by FileOrder, so the list shows the saved
            ' order.
            arrDr = m_dtMRTFConTable.Select("", "FileOrder ASC")
            For i = 0 To arrDr.GetUpperBound(0)
                dr = arrDr(i)

                lwItm = MasterRTFListView.Items.Add(CType(dr("FileName"), String), 6)
                ' The FileID in each item's Tag links the item to its DataTable row for the move
                ' and reorder handlers.
                lwItm.Tag = dr("FileID")
            Next
        Catch ex As Exception
            ' Errors are only shown; the list stays partly filled and Load carries on.
            MessageBox.Show(ex.Message, "Error in LoadMRTFList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Sends added, changed and deleted rows through the builder's commands; the form
            ' closes only if this succeeds and stays open after an error.
            m_MRTFConAdapter.Update(m_dtSet, "MasterRTFContent")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Public Sub New(ByVal IMDFileInst As clsIMDFile)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The connection used by LoadMRTFList comes from this instance's DatabaseInst.
        m_IMDFileInst = IMDFileInst
    End Sub

    ''' <summary>
    ''' Adds the file selected in RTFFilesListBox to the end of the report order and moves it into
    ''' MasterRTFListView.
    ''' </summary>
    Private Sub btnLeftArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftArrow.Click
        Dim dr2, drNext As DataRow
        Dim FileID, FileOrder As Integer
        Dim arrDr() As DataRow
        Dim lstItm As System.Windows.Forms.ListViewItem = Nothing
        Dim With2Dollars As Boolean
        Dim RTFFileName As String
        Dim i As Integer

        Try
            If RTFFilesListBox.SelectedItem Is Nothing Then
                Exit Sub
            End If

            RTFFileName = RTFFilesListBox.SelectedItem

            '---Get Next FileOrder from MasterRTFContent
            arrDr = m_dtMRTFConTable.Select("", "FileOrder ASC")
            If arrDr.GetLength(0) > 0 Then
                dr2 = arrDr(arrDr.GetUpperBound(0))
                ' The new file goes one past the highest order, e.g. orders 1, 2, 3 give 4; an
                ' empty table gives 1.
                FileOrder = dr2("FileOrder") + 1
            Else
                FileOrder = 1
            End If

            ' Single quotes are doubled so a file name containing one is a valid filter literal.
            arrDr = m_dtMRTFConTable.Select("FileName = '" & RTFFileName.Replace("'", "''") & "'")
            ' The FileID it yields becomes the new item's Tag.
            m_RTFInst.AddMRTFToMRTFConTable(m_IMDFileInst, m_dtMRTFConTable, RTFFileName, FileOrder, arrDr, FileID)

            ' Decided from the rows found before the call: when a row with this name already
            ' existed, no new list item is made.
            If arrDr.GetLength(0) > 0 Then
                '---Rather Not done yet.
                With2Dollars = True
            Else
                With2Dollars = False
            End If

            '---You like it or not, you may have already done it.
            '---In this case, you come to the right place.
            If Not With2Dollars Then
                '---Add it to right MasterRTFListView
                lstItm = MasterRTFListView.Items.Add(RTFFileName, 6)
                lstItm.Tag = FileID
            Else
                '---Please don't mind see you late. I only want to be in this ViewList.
                For i = 0 To MasterRTFListView.Items.Count - 1
                    lstItm = MasterRTFListView.Items(i)
                    If lstItm.Tag = FileID Then
                        Exit For
                    End If
                Next
            End If

            '---Remove it from RTFFilesListBox
            RTFFilesListBox.Items.Remove(RTFFileName)

            '---Re-Select Item
            lstItm.Selected = True

            MasterRTFListView.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnLeftArrow_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected file's row, renumbers the rest, and returns the file name to
    ''' RTFFilesListBox.
    ''' </summary>
    Private Sub btnRightArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightArrow.Click
        Dim RTFFileName As String
        Dim FileID As Integer
        Dim i As Integer
        Dim dr As DataRow
        Dim Exist As Boolean
        Dim arrDr() As DataRow

        Try
            ' Both arrow buttons stay disabled while this runs; Finally re-enables them even after
            ' an error.
            btnLeftArrow.Enabled = False
            btnRightArrow.Enabled = False

            If MasterRTFListView.SelectedItems.Count > 0 Then
                RTFFileName = MasterRTFListView.SelectedItems(0).Text
                FileID = MasterRTFListView.SelectedItems(0).Tag

                '---Clean file from table
                m_RTFInst.RemoveMRTFFromMRTFConTable(m_dtMRTFConTable, FileID, RTFFileName)

                '---Re-Order Files from 1
                arrDr = m_dtMRTFConTable.Select("", "FileOrder ASC")
                ' Closes the gap left by the removed row while keeping relative order, e.g. orders
                ' 1, 2, 4 become 1, 2, 3.
                For i = 0 To arrDr.GetUpperBound(0)
                    dr = arrDr(i)
                    dr("FileOrder") = i + 1
                Next

                '---Only when already in RTFFilesListBox, don't add it
                For i = 0 To RTFFilesListBox.Items.Count - 1
                    ' The match ignores case, so a name already listed in any casing is not added
                    ' twice.
                    If RTFFilesListBox.Items(i).ToString.ToUpper = RTFFileName.ToUpper Then
                        Exist = True
                        Exit For
                    End If
                Next
                If Exist = False Then
                    RTFFilesListBox.Items.Add(RTFFileName)
                End If

                MasterRTFListView.SelectedItems(0).Remove()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnRightArrow_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            btnLeftArrow.Enabled = True
            btnRightArrow.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected item one place up by removing it and inserting it at the previous index;
    ''' the first item stays put.
    ''' </summary>
    Private Sub btnSgleUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSgleUp.Click
        Dim lvItm As ListViewItem
        Dim i, j As Integer
        Dim dr As DataRow
        Dim FileID As Integer
        Dim arrDr() As DataRow
        Dim Temp As ListViewItem

        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                lvItm = MasterRTFListView.SelectedItems(0)
                i = MasterRTFListView.SelectedIndices(0)

                j = i - 1
                If j < 0 Then
                    Exit Sub
                End If

                MasterRTFListView.Items.RemoveAt(i)
                lvItm = MasterRTFListView.Items.Insert(j, lvItm)
                lvItm.Selected = True
                ' Rewrites every row's FileOrder from list position, e.g. A, B, C with C moved up
                ' becomes A, C, B with orders 1, 2, 3. Each Tag must match exactly one row; if
                ' none matches, arrDr(0) throws and the message below is shown.
                For j = 0 To MasterRTFListView.Items.Count - 1
                    Temp = MasterRTFListView.Items(j)
                    FileID = Temp.Tag
                    arrDr = m_dtMRTFConTable.Select("FileID = " & FileID)
                    dr = arrDr(0)
                    dr("FileOrder") = j + 1
                Next

                MasterRTFListView.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnSgleUp_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnSgleUp_Click: moves the selected item one place down and leaves the last item
    ''' where it is.
    ''' </summary>
    Private Sub btnSgleDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSgleDown.Click
        Dim lvItm As ListViewItem
        Dim i, j As Integer
        Dim dr As DataRow
        Dim FileID As Integer
        Dim arrDr() As DataRow
        Dim Temp As ListViewItem

        Try
            If MasterRTFListView.SelectedItems.Count > 0 Then
                lvItm = MasterRTFListView.SelectedItems(0)
                i = MasterRTFListView.SelectedIndices(0)

                j = i + 1
                If j > MasterRTFListView.Items.Count - 1 Then
                    Exit Sub
                End If

                MasterRTFListView.Items.RemoveAt(i)
                lvItm = MasterRTFListView.Items.Insert(j, lvItm)
                lvItm.Selected = True

                ' Same renumbering as in btnSgleUp_Click, so FileOrder always matches what the
                ' list shows.
                For j = 0 To MasterRTFListView.Items.Count - 1
                    Temp = MasterRTFListView.Items(j)
                    FileID = Temp.Tag
                    arrDr = m_dtMRTFConTable.Select("FileID = " & FileID)
                    dr = arrDr(0)
                    dr("FileOrder") = j + 1
                Next

                MasterRTFListView.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnSgleDown_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Hands the selected file name to whatever handles OpenEditMRTF, then closes without calling
    ''' the adapter's Update, so unsaved order changes are not written.
    ''' </summary>
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        If MasterRTFListView.SelectedItems.Count > 0 Then
            RaiseEvent OpenEditMRTF(MasterRTFListView.SelectedItems(0).Text, True)
            Me.Close()
        Else
            ' The caption comes from m_MDIParent1Form, so MDIParent1Form must be set before Edit
            ' is used without a selection.
            MessageBox.Show("Please, choose one in Master RTF List in the above.", m_MDIParent1Form.ProdTitle _
                            , MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

End Class
