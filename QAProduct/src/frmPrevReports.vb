Public Class frmPrevReports
    ''' <summary>
    ''' Holds the full path of the chosen report. It is set only when OK or a double-click finds the
    ''' selected file on disk, so after a cancel it stays Nothing.
    ''' </summary>
    Private m_PrevRepFilePath As String
    ''' <summary>
    ''' Column clicks change its SortColumn and SortOrder, and every PrevRepListView.Sort call uses
    ''' it.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter = Nothing
    ''' <summary>
    ''' Both error message boxes take their caption from ProdTitle on this form, so set it before
    ''' the dialog is shown.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Create an instance of a ListView column sorter and assign it 
        ' to the ListView control.
        lvwColumnSorter = New ListViewColumnSorter()
        ' The sorter is attached before any items are added, so the later Sort calls order the
        ' rows by it.
        Me.PrevRepListView.ListViewItemSorter = lvwColumnSorter
        Me.PrevRepListView.Sorting = SortOrder.Ascending
        Me.PrevRepListView.AutoArrange = True
    End Sub

    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal Value As MDIParent1)
            m_MDIParent1Form = Value
        End Set
    End Property

    Public ReadOnly Property PrevRepFilePath() As String
        Get
            Return m_PrevRepFilePath
        End Get
    End Property

    Private Sub frmPrevReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--Set the Form/Tab Page Title
        Me.Text = "Previous " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "s"
        ' Uses the first TerminologyDtTable row whose Term is 'Report'. For example, a Singular of
        ' "Report" gives the title "Reports". The lookup needs at least one such row.
        PrevRepTabPage.Title = TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "s"
        '--Populate each of the documents into the ListView
        PopulatePrevRepListView()
    End Sub

    ' Perform the sort with these new sort options.
    Private Sub PrevRepListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles PrevRepListView.ColumnClick
        ' Determine if clicked column is already the one that is being sorted.
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.SortOrder = SortOrder.Ascending) Then
                ' Clicking the sorted column again flips its order. For example, Size ascending
                ' becomes Size descending, and a third click makes it ascending again.
                lvwColumnSorter.SortOrder = SortOrder.Descending
            Else
                lvwColumnSorter.SortOrder = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            ' A newly chosen column always starts in ascending order.
            lvwColumnSorter.SortOrder = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        PrevRepListView.Sort()
    End Sub

    ''' <summary>
    ''' Also handles a double-click on the list. With nothing selected it does nothing and the
    ''' dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, PrevRepListView.DoubleClick
        'Determine if there are any Selected ListView Entries
        If Me.PrevRepListView.SelectedItems.Count > 0 Then
            ' Tag holds the full path stored by PopulatePrevRepListView. The file is checked again
            ' because it may have gone since the list was built.
            If IO.File.Exists(PrevRepListView.SelectedItems(0).Tag) Then
                m_PrevRepFilePath = PrevRepListView.SelectedItems(0).Tag.ToString
                ' btnOK has no DialogResult in the designer, so it is set here for the caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' The dialog stays open so the user can pick another report.
                MessageBox.Show("File does not exist.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds the three columns each time it runs, so it is called only once, from Load.
    ''' </summary>
    Private Sub PopulatePrevRepListView()

        Try
            '--Initialize the ListView Object with some properties
            With PrevRepListView
                .View = View.Details
                .SmallImageList = ImageList1
                .MultiSelect = False
                .FullRowSelect = True
                .HideSelection = False
                .Columns.Add("Name", 250, HorizontalAlignment.Left)
                .Columns.Add("Size", 80, HorizontalAlignment.Left)
                .Columns.Add("Date Created", 120, HorizontalAlignment.Left)
            End With

            '--Get the Files in the Temp Gen Report Directory
            Dim diDir As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\" & "TempGenReport")
            ' A missing TempGenReport folder throws here, and the Catch below shows its message
            ' with an empty list.
            Dim aryfiFiles() As IO.FileInfo = diDir.GetFiles()
            Dim fiFile As IO.FileInfo
            Dim iCount As Integer

            '--Populate each of the documents into the ListView
            For iCount = 0 To aryfiFiles.Length - 1
                fiFile = aryfiFiles.GetValue(iCount)
                ' Matches the extension in any case, for example "Weekly.RTF".
                If UCase(fiFile.Extension) = ".RTF" Then
                    Dim sTempStr As String = fiFile.Name
                    ' Drops the four-character ".rtf" ending, so "Weekly.rtf" is listed as
                    ' "Weekly".
                    sTempStr = Microsoft.VisualBasic.Left(sTempStr, sTempStr.Length - 4)
                    ' Image index 1 is the second image in ImageList1.
                    With PrevRepListView.Items.Add(sTempStr, 1)
                        .SubItems.Add(fiFile.Length)
                        .SubItems.Add(fiFile.CreationTime)
                        ' btnOK_Click reads this full path to return the chosen file.
                        .Tag = fiFile.FullName
                    End With
                End If
            Next
            '--Sort the Listview
            PrevRepListView.Sort()
            'Select First Item
            If PrevRepListView.Items.Count > 0 Then
                ' Selects the first row after sorting, so OK works without a click.
                PrevRepListView.Items.Item(0).Selected = True
            End If

        Catch ex As Exception
            ' Any rows added before the failure stay in the list.
            MessageBox.Show(ex.Message, m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

End Class
