Imports System.Data.OleDb
Imports System.IO
Imports Crownwood.DotNetMagic.Controls
Imports System.Windows.Forms

''' <summary>
''' Holds the category logic shared by the category manager form and the front navigator control, so
''' every change in the manager goes straight to the database tables Category, ProfileCategory,
''' InitialClientAssessment and ResourceRootDirPath. The manager methods reach the database through
''' the manager form's MainForm, which means CatMngForm must be set before they run. The navigator
''' methods use the navigator's own ImdFileInst, so they only need FrontNavigatorUC.
''' </summary>
Public Class Category

    '************
    'Constructors
    Private _catMngForm As CategoryManagerForm
    ''' <summary>
    ''' Filled in by the CatMngForm setter and used here only for the product title in the
    ''' duplicate-name message.
    ''' </summary>
    Private _mdiParent1Form As MDIParent1
    ''' <summary>
    ''' Target of the button and page-number methods, which never touch _catMngForm.
    ''' </summary>
    Private _frontNavigatorUC As FrontNavigator
    ''' <summary>
    ''' Last page number asked of UpdateCategoryButtonsInFrontNavigator. It starts at 0, so the
    ''' first request for page 1 always goes through.
    ''' </summary>
    Private _pageNo As Integer

    '****************
    'Public Propertys
    Public WriteOnly Property CatMngForm() As CategoryManagerForm
        Set(ByVal value As CategoryManagerForm)
            _catMngForm = value
            ' MainForm.ParentForm must be an MDIParent1, or this cast throws when the property is
            ' set.
            _mdiParent1Form = CType(_catMngForm.MainForm.ParentForm, MDIParent1)
        End Set
    End Property

    ''' <summary>
    ''' Must be set before InitCategoryButtons or any of the page methods run, because they all
    ''' dereference _frontNavigatorUC.
    ''' </summary>
    Public WriteOnly Property FrontNavigatorUC() As FrontNavigator
        Set(ByVal value As FrontNavigator)
            _frontNavigatorUC = value
        End Set
    End Property

    ''' <summary>
    ''' Sets up the manager form's tree one time. Single selection matches the rest of this class,
    ''' whose methods each act on one category ID.
    ''' </summary>
    Public Sub InitCategoryTreeControl()
        With _catMngForm.TreeControl1
            .SetTreeControlStyle(CType(7, TreeControlStyles))
            .LineVisibility = LineBoxVisibility.Never
            .AutoEdit = False
            .SelectMode = SelectMode.Single
            .IgnoreEnsureDisplayedH = True
            .HorizontalScrollbar = ScrollVisibility.Never
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from the Category table. Any node the user had selected is lost,
    ''' which is why the detail fields are cleared in Finally.
    ''' </summary>
    Public Sub RefreshCategoryTreeControl()
        '******************************************************************************
        'procedure   :RefreshCategoryTreeControl
        'description :Refresh the category tree
        '
        'input variables:
        'returns     :Nothing
        '******************************************************************************
        Try
            Dim drMain1 As DataTable

            'Define SQL statement
            Dim strSQL As String = "SELECT * FROM Category ORDER BY CategoryOrder ASC"
            'get sql results
            drMain1 = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)

            _catMngForm.TreeControl1.Nodes.Clear()
            Dim xNode As Node = New Node
            xNode.Text = "Initial Client Assessment"
            ' Tag -1 marks the fixed Initial Client Assessment entry. SelectCategory and
            ' UpdateProfileCategoryTable read -1 as that pseudo-category, not as a CategoryID.
            xNode.Tag = -1
            _catMngForm.TreeControl1.Nodes.Add(xNode)
            ' Categories are added as flat siblings after the fixed entry, in CategoryOrder order.
            ' Each node's Tag holds the CategoryID value as read from the row.
            For i As Integer = 0 To drMain1.Rows.Count - 1
                'setup new node        
                xNode = New Node
                xNode.Text = drMain1.Rows(i).Item("CategoryName").ToString()
                xNode.Tag = drMain1.Rows(i).Item("CategoryID")
                _catMngForm.TreeControl1.Nodes.Add(xNode)
            Next

            drMain1 = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RefreshCategoryTreeControl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Runs on success and on failure alike. It leaves the text boxes empty and the name
            ' box and browse buttons disabled until a node is selected again.
            _catMngForm.TextBox1.Text = String.Empty
            _catMngForm.TextBox2.Text = String.Empty
            _catMngForm.TextBox3.Text = String.Empty
            _catMngForm.TextBox1.Enabled = False
            _catMngForm.browse1Button.Enabled = False
            _catMngForm.browse2Button.Enabled = False

        End Try
    End Sub

    ''' <summary>
    ''' Only top-level nodes are searched, which covers the whole tree as RefreshCategoryTreeControl
    ''' builds it. Passing -1 selects the Initial Client Assessment node. An ID with no node leaves
    ''' the selection as it was.
    ''' </summary>
    Public Sub SelectCategory(ByVal categoryId As Integer)
        For i As Integer = 0 To _catMngForm.TreeControl1.Nodes.Count - 1
            ' Tag is an Object, so this comparison is late-bound against the stored CategoryID
            ' value.
            If categoryId = _catMngForm.TreeControl1.Nodes(i).Tag Then
                _catMngForm.TreeControl1.Nodes(i).Select()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a row named New Category at the end of the order and returns its CategoryID, or 0 after
    ''' showing an error.
    ''' </summary>
    Public Function AddCategory() As Integer
        '*****************************************
        'procedure:     AddCategory
        'description:   add a new category
        '
        'Input variables:
        'Returns:       The newly created CategoryID
        '*****************************************
        Try
            Dim rdcount As DataTable
            'Define SQL statement
            Dim strSQL As String = "SELECT max(CategoryOrder) FROM Category"
            rdcount = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            Dim maxCategoryOrder As Integer
            ' On an empty table max() gives NULL, so maxCategoryOrder stays 0 and the new row gets
            ' order 1. With orders 1 to 5, it gets 6.
            If rdcount.Rows.Count > 0 AndAlso Not IsDBNull(rdcount.Rows(0).Item(0)) Then
                maxCategoryOrder = CInt(rdcount.Rows(0).Item(0))
            End If
            strSQL = "INSERT INTO Category (CategoryName, CategoryOrder) VALUES ('" & "New Category" & "'" & ", " & CStr(maxCategoryOrder + 1) & ")"
            _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            ' Takes the highest CategoryID as the new row's ID. This only holds if the insert
            ' produced the largest ID in the table.
            strSQL = "SELECT max(CategoryID) FROM Category"
            rdcount = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            Dim maxCategoryID As Integer
            If rdcount.Rows.Count > 0 AndAlso Not IsDBNull(rdcount.Rows(0).Item(0)) Then
                maxCategoryID = CInt(rdcount.Rows(0).Item(0))
            End If
            rdcount = Nothing
            Return maxCategoryID
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddCategory", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Renames a category unless another category already has that name. A duplicate only shows a
    ''' message, and the caller is not told that nothing changed.
    ''' </summary>
    Public Sub UpdateCategoryName(ByVal categoryName As String, ByVal categoryId As Integer)
        Try
            ' Single quotes are doubled to fit inside the SQL literal, so O'Brien is matched as
            ' 'O''Brien'. Rows still named New Category and the category being renamed are left
            ' out of the check. That is why several new categories can share the default name, and
            ' why saving a category under its own name is not a clash.
            Dim strSQL As String = "SELECT * FROM Category WHERE CategoryName = '" & categoryName.Replace("'", "''") & "'" & " AND CategoryName <> 'New Category'" & " AND CategoryID <> " & CStr(categoryId)
            Dim drTemp As DataTable
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then  'Category name already exists.
                MessageBox.Show("The same category name already exists.", _mdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                strSQL = "UPDATE Category" & " SET CategoryName = " & "'" & categoryName.Replace("'", "''") & "'" & " WHERE CategoryID = " & CStr(categoryId)
                _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            End If
            drTemp = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateCategoryName", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row, then renumbers the rest so that CategoryOrder runs 1 to n with no gaps.
    ''' MoveUp and MoveDown depend on that.
    ''' </summary>
    Public Sub DeleteCategory(ByVal categoryId As Integer)
        Try
            'Delete database record
            Dim strSQL As String = "DELETE FROM Category" & " WHERE CategoryID = " & CStr(categoryId)
            _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

            'Update Category data
            strSQL = "SELECT * FROM Category ORDER BY CategoryOrder ASC"
            Dim drTemp As DataTable
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            ' Rows come back in their old order and are given positions i+1. For example, orders
            ' 1, 2, 3, 4 with order 2 deleted become 1, 2, 3.
            For i As Integer = 0 To drTemp.Rows.Count - 1
                strSQL = "UPDATE Category SET" & " CategoryOrder = " & (i + 1).ToString() & " WHERE CategoryID = " & drTemp.Rows(i).Item("CategoryID")
                _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            Next
            drTemp = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DeleteCategory", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the link between a profile and a category match the checked flag. A link is inserted
    ''' only if it is missing, and deleted only if it exists. Calling it twice with the same values
    ''' therefore has no further effect. There is no Try here, so database errors reach the caller.
    ''' </summary>
    Public Sub UpdateProfileCategoryTable(ByVal categoryId As Integer, ByVal profileId As Integer, ByVal checked As Boolean)
        Dim strSQL As String
        Dim drTemp As DataTable
        ' -1 is the tag of the fixed tree entry. Its membership is kept in
        ' InitialClientAssessment, keyed by ProfileID alone, and not in ProfileCategory.
        If categoryId = -1 Then
            strSQL = "SELECT * FROM InitialClientAssessment WHERE ProfileID = " & CStr(profileId)
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then
                If Not checked Then
                    strSQL = "DELETE FROM InitialClientAssessment" & " WHERE ProfileID = " & CStr(profileId)
                    _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                End If
            Else
                If checked Then
                    strSQL = "INSERT INTO InitialClientAssessment (ProfileID)" & " VALUES (" & CStr(profileId) & ")"
                    _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                End If
            End If
        Else
            strSQL = "SELECT * FROM ProfileCategory WHERE ProfileID = " & CStr(profileId) & " AND CategoryID = " & CStr(categoryId)
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then  'Profile is already linked to the category.
                If Not checked Then
                    strSQL = "DELETE FROM ProfileCategory" & " WHERE ProfileID = " & CStr(profileId) & " AND CategoryID = " & CStr(categoryId)
                    _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                End If
            Else
                If checked Then
                    strSQL = "INSERT INTO ProfileCategory (ProfileID, CategoryID)" & " VALUES (" & CStr(profileId) & ", " & CStr(categoryId) & ")"
                    _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                End If
            End If
        End If
        drTemp = Nothing
    End Sub

    ''' <summary>
    ''' Swaps the category with the one just above it by rebuilding the whole order list and writing
    ''' positions 1 to n back. It assumes CategoryOrder equals each row's position in the sorted
    ''' table, which DeleteCategory keeps true. An unknown ID makes Rows(0) throw, and that ends in
    ''' the error box.
    ''' </summary>
    Public Sub MoveUp(ByVal selectedCategoryId As Integer)
        Try
            'Get selected category order
            Dim strSQL As String = "SELECT * FROM Category WHERE CategoryID = " & CStr(selectedCategoryId)
            Dim drTemp As DataTable
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            Dim selectedCategoryOrder As Integer = drTemp.Rows(0).Item("CategoryOrder")
            Dim destinationOrder As Integer = selectedCategoryOrder - 1
            ' Order 1 gives destination 0, so the top category stays where it is.
            If destinationOrder > 0 Then
                Dim rowOrder As Integer
                strSQL = "SELECT * FROM Category ORDER BY CategoryOrder ASC"
                drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
                ' alOrder gets one ID per position. The selected ID goes at destinationOrder, and
                ' the other IDs keep their sorted order while the selected row is skipped. Worked
                ' example: A(1), B(2), C(3), moving C up gives destination 2. Position 1 takes A,
                ' position 2 takes C, position 3 takes B, so the result is A, C, B.
                Dim alOrder As New ArrayList
                rowOrder = 0
                Dim j As Integer = 0
                Do
                    rowOrder += 1
                    If rowOrder <> destinationOrder Then
                        While drTemp.Rows(j).Item("CategoryID") = selectedCategoryId
                            j += 1
                        End While
                        alOrder.Add(drTemp.Rows(j).Item("CategoryID"))
                        j += 1
                    Else
                        alOrder.Add(selectedCategoryId)
                    End If
                Loop Until rowOrder >= drTemp.Rows.Count
                ' Each ID in alOrder is written back with its 1-based index as the new
                ' CategoryOrder.
                For i As Integer = 0 To alOrder.Count - 1
                    strSQL = "UPDATE Category SET" & " CategoryOrder = " & CStr(i + 1) & " WHERE CategoryID = " & alOrder.Item(i)
                    _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                Next
            End If
            drTemp = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveUp", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveUp. The selected category ends up one position lower, using the same
    ''' rebuild-and-renumber pass. The same contiguous-order assumption applies.
    ''' </summary>
    Public Sub MoveDown(ByVal selectedCategoryId As Integer)
        Try
            'Get selected category order
            Dim strSQL As String = "SELECT * FROM Category WHERE CategoryID = " & CStr(selectedCategoryId)
            Dim drTemp As DataTable
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            Dim selectedCategoryOrder As Integer = drTemp.Rows(0).Item("CategoryOrder")
            Dim destinationOrder As Integer = selectedCategoryOrder + 1
            strSQL = "SELECT * FROM Category ORDER BY CategoryOrder ASC"
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            ' For the last category, the destination is Rows.Count + 1, so nothing changes.
            If destinationOrder <= drTemp.Rows.Count Then
                Dim rowOrder As Integer
                Dim alOrder As New ArrayList
                rowOrder = 0
                Dim j As Integer = 0
                ' Worked example: A(1), B(2), C(3), moving A down gives destination 2. At position
                ' 1, A is skipped and B is taken. Position 2 takes A, and position 3 takes C, so
                ' the result is B, A, C.
                Do
                    rowOrder += 1
                    If rowOrder <> destinationOrder Then
                        While drTemp.Rows(j).Item("CategoryID") = selectedCategoryId
                            j += 1
                        End While
                        alOrder.Add(drTemp.Rows(j).Item("CategoryID"))
                        j += 1
                    Else
                        alOrder.Add(selectedCategoryId)
                    End If
                Loop Until rowOrder >= drTemp.Rows.Count
                For i As Integer = 0 To alOrder.Count - 1
                    strSQL = "UPDATE Category SET" & " CategoryOrder = " & CStr(i + 1) & " WHERE CategoryID = " & alOrder.Item(i)
                    _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
                Next
            End If
            drTemp = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MoveDown", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file at imageFilePath and stores its bytes in ImageFile and its bare name in
    ''' ImageFileName. It does this through a data adapter, so the bytes go in as a value and are
    ''' not spliced into SQL. It returns True on success and False after showing an error.
    ''' </summary>
    Public Function UpdateImageFileBinaryInDatabase(ByVal categoryId As Integer, _
                                                    ByVal imageFilePath As String) As Boolean
        Dim cnCategory As OleDbConnection = Nothing
        Dim cbCategory As OleDbCommandBuilder
        Dim daCategory As OleDbDataAdapter = Nothing
        Dim dsCategory As DataSet
        Dim dtCategory As DataTable
        Try
            dsCategory = New DataSet()
            cnCategory = _catMngForm.MainForm.IMDFileInst.DatabaseInst.Connection
            ' The shared Connection object is opened here and closed in Finally. If it is already
            ' open, Open throws and the function returns False.
            cnCategory.Open()

            'Select the category in the Category table
            daCategory = New OleDbDataAdapter("SELECT * FROM Category WHERE CategoryID = " & CStr(categoryId), cnCategory)

            'Create the command builder and use it to build the update command
            'for the data adapter.
            cbCategory = New OleDbCommandBuilder(daCategory)

            'Fill the dataset with the Category table's structure.
            daCategory.FillSchema(dsCategory, SchemaType.Source)

            'Use the mapped name "Table" for the table name. This is the
            'default name used when you call Fill with only a dataset.
            dtCategory = dsCategory.Tables("Table")
            ' FillSchema names the table "Table". Renaming it lets Fill(dsCategory, "Category")
            ' fill this same table, which has key information. The command builder needs that key
            ' to produce the UPDATE. Without the rename, Fill would create a second table without
            ' the schema.
            dtCategory.TableName = "Category"

            'Fill the dataset.
            daCategory.Fill(dsCategory, "Category")

            'Make sure a row was actually filled.
            If dtCategory.Rows.Count = 0 Then Throw New Exception

            ' An unknown categoryId gives no rows. The Throw above then sends control to the
            ' Catch, which shows an empty message and returns False.
            Dim drCategory As DataRow = dtCategory.Rows(0)

            'Open a file
            Dim fsInput As New FileStream(imageFilePath, FileMode.Open, FileAccess.Read)

            'Read data for link from file and set entry in adapter
            Dim binBuff(CInt(fsInput.Length)) As Byte
            ' VB array bounds are upper indexes, so binBuff has Length+1 bytes and the last one
            ' stays 0. A 1000-byte file is stored as 1001 bytes. ExtractImageFileFromDatabase
            ' writes UBound bytes, so the file comes back as 1000 bytes.
            fsInput.Read(binBuff, 0, CInt(fsInput.Length))
            fsInput.Close()
            drCategory.Item("ImageFile") = binBuff
            drCategory.Item("ImageFileName") = Path.GetFileName(imageFilePath)

            'Update the db using the OleDbDataAdapater for the Category Table
            daCategory.Update(dtCategory)
            'End of adding a picture to the data base
            dtCategory = Nothing
            dsCategory = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateImageFileBinaryInDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            ' Runs on every path, so the connection opened above is closed even when the file read
            ' or the update fails.
            If Not IsNothing(daCategory) Then
                'Close the OleDbDataAdapater 
                daCategory.Dispose()
            End If
            dtCategory = Nothing
            dsCategory = Nothing
            If Not IsNothing(cnCategory) Then
                'close the dataset/DBadaptor connection
                cnCategory.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes a row's ImageFile bytes to a new GUID-named file in the user's temp folder and hands
    ''' the path back through imageFilePath. Each call creates a new file. It returns False with no
    ''' message when the row has no image, and shows an error and returns False on failure.
    ''' </summary>
    Private Function ExtractImageFileFromDatabase(ByVal dataRow1 As DataRow, ByRef imageFilePath As String) As Boolean
        '***************************************************
        'function:      ExtractImageFileFromDatabase
        'description:   Extract an image file from the database and save in temp directory
        'Input variables:   1) dataRow1 - Data row used to extract
        '                   2) imageFilePath - receives the temp file path name
        'Returns:       Boolean value determining true/false
        '***************************************************
        Dim fs As FileStream
        Try
            'Open a temp file to write the data to
            'Put the bin in the file
            If IsDBNull(dataRow1.Item("ImageFile")) Then Return False
            Dim binBuff() As Byte = CType(dataRow1.Item("ImageFile"), Byte())

            ' UBound is the last index. For a 1001-byte value this writes 1000 bytes, which drops
            ' the trailing pad byte added by UpdateImageFileBinaryInDatabase.
            Dim intFileSize As Long = UBound(binBuff)
            imageFilePath = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, System.Guid.NewGuid.ToString)
            fs = New FileStream(imageFilePath, FileMode.Create, FileAccess.Write)
            fs.Write(binBuff, 0, CInt(intFileSize))
            fs.Close()
            fs = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ExtractImageFileFromDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored image file name, or an empty string when the row is missing, the column
    ''' is NULL, or the query fails. Callers cannot tell these cases apart.
    ''' </summary>
    Public Function GetImageFileName(ByVal categoryId As Integer) As String
        Try
            Dim strSQL As String = "SELECT * FROM Category WHERE CategoryID = " & CStr(categoryId)
            Dim drTemp As DataTable
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then
                If Not IsDBNull(drTemp.Rows(0).Item("ImageFileName")) Then
                    Return CStr(drTemp.Rows(0).Item("ImageFileName"))
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetImageFileName", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Uses the manager form's database. It returns an empty string for a missing row, a NULL
    ''' column, or an error.
    ''' </summary>
    Public Function GetResourceSubPath(ByVal categoryId As Integer) As String
        Try
            Dim strSQL As String = "SELECT * FROM Category WHERE CategoryID = " & CStr(categoryId)
            Dim drTemp As DataTable
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then
                If Not IsDBNull(drTemp.Rows(0).Item("ResourceSubPath")) Then
                    Return CStr(drTemp.Rows(0).Item("ResourceSubPath"))
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetResourceSubPath", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Same lookup against a database passed in by the caller, so it works without CatMngForm being
    ''' set.
    ''' </summary>
    Public Function GetResourceSubPath(ByVal categoryId As Integer, ByVal databaseInst As clsDatabase) As String
        Try
            Dim strSQL As String = "SELECT * FROM Category WHERE CategoryID = " & CStr(categoryId)
            Dim drTemp As DataTable
            drTemp = databaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then
                If Not IsDBNull(drTemp.Rows(0).Item("ResourceSubPath")) Then
                    Return CStr(drTemp.Rows(0).Item("ResourceSubPath"))
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetResourceSubPath", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first row of ResourceRootDirPath, so the table is used as a single setting.
    ''' It returns an empty string when the table is empty, the value is NULL, or the query fails.
    ''' </summary>
    Public Function GetResourceRootDirPath() As String
        Try
            Dim strSQL As String = "SELECT * FROM ResourceRootDirPath"
            Dim drTemp As DataTable
            drTemp = _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then
                If Not IsDBNull(drTemp.Rows(0).Item("DirPath")) Then
                    Return CStr(drTemp.Rows(0).Item("DirPath"))
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetResourceRootDirPath", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above, but against the given database, so it does not need CatMngForm.
    ''' </summary>
    Public Function GetResourceRootDirPath(ByVal databaseInst As clsDatabase) As String
        Try
            Dim strSQL As String = "SELECT * FROM ResourceRootDirPath"
            Dim drTemp As DataTable
            drTemp = databaseInst.ExecuteReader(strSQL)
            If drTemp.Rows.Count > 0 Then
                If Not IsDBNull(drTemp.Rows(0).Item("DirPath")) Then
                    Return CStr(drTemp.Rows(0).Item("DirPath"))
                Else
                    Return String.Empty
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetResourceRootDirPath", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Blanks and disables all four buttons. Slots past the last category on a short page then stay
    ''' empty instead of showing the previous page's categories.
    ''' </summary>
    Public Sub InitCategoryButtons()
        With _frontNavigatorUC
            'Category 1
            .category1Button.Enabled = False
            If .category1Button.Image IsNot Nothing Then .category1Button.Image.Dispose()
            .category1Button.Image = Nothing
            .category1Button.Text = String.Empty
            .category1Button.Tag = Nothing
            'Category 2
            .category2Button.Enabled = False
            If .category2Button.Image IsNot Nothing Then .category2Button.Image.Dispose()
            .category2Button.Image = Nothing
            .category2Button.Text = String.Empty
            .category2Button.Tag = Nothing
            'Category 3
            .category3Button.Enabled = False
            If .category3Button.Image IsNot Nothing Then .category3Button.Image.Dispose()
            .category3Button.Image = Nothing
            .category3Button.Text = String.Empty
            .category3Button.Tag = Nothing
            'Category 4
            .category4Button.Enabled = False
            If .category4Button.Image IsNot Nothing Then .category4Button.Image.Dispose()
            .category4Button.Image = Nothing
            .category4Button.Text = String.Empty
            .category4Button.Tag = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Marks the current page by removing its underline. Every control in TableLayoutPanel8 must be
    ''' a LinkLabel with integer text, or the cast or Parse throws. That exception reaches the
    ''' caller's Catch after the buttons are already cleared.
    ''' </summary>
    Private Sub RefreshCategoryNumbering(ByVal pageNo As Integer)
        Dim linkLabel1 As LinkLabel
        For i As Integer = 0 To _frontNavigatorUC.TableLayoutPanel8.Controls.Count - 1
            linkLabel1 = CType(_frontNavigatorUC.TableLayoutPanel8.Controls(i), LinkLabel)
            If Integer.Parse(linkLabel1.Text) = pageNo Then
                linkLabel1.LinkBehavior = LinkBehavior.NeverUnderline
            Else
                linkLabel1.LinkBehavior = LinkBehavior.AlwaysUnderline
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows categories (pageNo-1)*4 to (pageNo-1)*4+3 on the four buttons, then clicks the first
    ''' one. Asking for the current page again does nothing. _pageNo is stored before the range
    ''' checks, so a page past the end is remembered even though the buttons are not changed.
    ''' </summary>
    Public Sub UpdateCategoryButtonsInFrontNavigator(ByVal pageNo As Integer)
        Try
            If pageNo = _pageNo Then Exit Sub

            'Update the pageNo
            _pageNo = pageNo

            'Get all of the categories from the Category table in the database in order of the column CategoryOrder ascending
            Dim strSQL As String = "SELECT * FROM Category ORDER BY CategoryOrder ASC"
            Dim dtMain As DataTable = _frontNavigatorUC.ImdFileInst.DatabaseInst.ExecuteReader(strSQL)

            'Exit this sub if there are no categories in the database
            If dtMain.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim rowIndex As Integer
            ' Four categories per page. With 10 categories, page 3 starts at row 8. Page 4 would
            ' start at row 12, past the last row 9, so the sub exits and the buttons are left as
            ' they were.
            rowIndex = (pageNo - 1) * 4
            If rowIndex > dtMain.Rows.Count - 1 Then
                Exit Sub
            End If

            'Update the numbering control
            InitCategoryButtons()
            RefreshCategoryNumbering(pageNo)

            Dim upperBound As Integer
            ' Caps the page at the end of the table. With 10 rows, page 3 runs over rows 8 and 9
            ' only, so buttons 3 and 4 stay disabled.
            If rowIndex + 4 <= dtMain.Rows.Count Then
                upperBound = rowIndex + 4
            Else
                upperBound = dtMain.Rows.Count
            End If

            Dim tmpImageFilePath As String
            Dim selectedImage As Image
            Dim categoryID As Integer
            Dim categoryName As String
            tmpImageFilePath = String.Empty
            Do
                categoryID = CInt(dtMain.Rows(rowIndex).Item("CategoryID").ToString)
                categoryName = dtMain.Rows(rowIndex).Item("CategoryName").ToString
                ' A single & in button text marks a mnemonic. Doubling it shows the ampersand as a
                ' literal character.
                categoryName = categoryName.Replace("&", "&&")
                selectedImage = Nothing
                ' Rows without an image leave selectedImage as Nothing, so the button shows no
                ' picture.
                If ExtractImageFileFromDatabase(dtMain.Rows(rowIndex), tmpImageFilePath) Then
                    Using fileImage As Image = Image.FromFile(tmpImageFilePath)
                        selectedImage = New Bitmap(fileImage)
                    End Using
                    File.Delete(tmpImageFilePath)
                End If
                ' rowIndex starts at a multiple of 4, so rows map to buttons 1 to 4 in order.
                ' Button 1 is therefore always filled, which makes the PerformClick after the loop
                ' select a real category.
                Select Case rowIndex Mod 4
                    Case 0
                        'Category 1
                        _frontNavigatorUC.category1Button.Enabled = True
                        _frontNavigatorUC.category1Button.Image = selectedImage
                        _frontNavigatorUC.category1Button.Text = categoryName
                        _frontNavigatorUC.category1Button.Tag = categoryID
                    Case 1
                        'Category 2
                        _frontNavigatorUC.category2Button.Enabled = True
                        _frontNavigatorUC.category2Button.Image = selectedImage
                        _frontNavigatorUC.category2Button.Text = categoryName
                        _frontNavigatorUC.category2Button.Tag = categoryID
                    Case 2
                        'Category 3
                        _frontNavigatorUC.category3Button.Enabled = True
                        _frontNavigatorUC.category3Button.Image = selectedImage
                        _frontNavigatorUC.category3Button.Text = categoryName
                        _frontNavigatorUC.category3Button.Tag = categoryID
                    Case 3
                        'Category 4
                        _frontNavigatorUC.category4Button.Enabled = True
                        _frontNavigatorUC.category4Button.Image = selectedImage
                        _frontNavigatorUC.category4Button.Text = categoryName
                        _frontNavigatorUC.category4Button.Tag = categoryID
                End Select
                rowIndex += 1
            Loop Until rowIndex >= upperBound

            'Select the first category button
            _frontNavigatorUC.category1Button.PerformClick()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateCategoryButtonsInFrontNavigator", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one numbered link label per page of four categories, then sizes the columns. The number
    ''' row is shown only when there are at least two pages.
    ''' </summary>
    Public Sub UpdateCategoryPageNumbering()
        Try
            'Get all of the categories from the Category table in the database in order of the column CategoryOrder ascending
            Dim strSQL As String = "SELECT * FROM Category ORDER BY CategoryOrder ASC"
            Dim dtMain As DataTable = _frontNavigatorUC.ImdFileInst.DatabaseInst.ExecuteReader(strSQL)

            Dim remainder As Integer
            Dim upperBound As Integer
            Dim linkLabel1 As LinkLabel

            ' Gives the page count rounded up. 9 categories give 2 full pages plus a remainder of
            ' 1, so 3 pages. 0 categories give 0 pages.
            upperBound = CInt(Math.Floor(dtMain.Rows.Count / 4))
            remainder = dtMain.Rows.Count Mod 4
            If remainder > 0 Then upperBound += 1

            For i As Integer = 0 To upperBound - 1
                _frontNavigatorUC.TableLayoutPanel8.ColumnStyles.Add(New ColumnStyle())
                _frontNavigatorUC.TableLayoutPanel8.ColumnCount += 1
                linkLabel1 = New LinkLabel()
                linkLabel1.Text = (i + 1).ToString()
                linkLabel1.LinkColor = Color.Black
                AddHandler linkLabel1.Click, AddressOf LnkLabelClicked
                ' Labels go in columns i+1, which leaves column 0 as a leading spacer. Each
                ' label's text is its page number, and LnkLabelClicked and
                ' RefreshCategoryNumbering parse that text back.
                _frontNavigatorUC.TableLayoutPanel8.Controls.Add(linkLabel1, i + 1, 0)
            Next

            'Readjust the width of each column
            For i As Integer = 0 To _frontNavigatorUC.TableLayoutPanel8.ColumnStyles.Count - 1
                ' The first and last columns share the spare width at 50% each, and the page
                ' columns are fixed at 20 pixels. This keeps the numbers centred.
                If i = 0 Or i = _frontNavigatorUC.TableLayoutPanel8.ColumnStyles.Count - 1 Then
                    _frontNavigatorUC.TableLayoutPanel8.ColumnStyles(i).SizeType = SizeType.Percent
                    _frontNavigatorUC.TableLayoutPanel8.ColumnStyles(i).Width = 50
                Else
                    _frontNavigatorUC.TableLayoutPanel8.ColumnStyles(i).SizeType = SizeType.Absolute
                    _frontNavigatorUC.TableLayoutPanel8.ColumnStyles(i).Width = 20
                End If
            Next
            'There's less than two pages, hide the numbering control
            If upperBound < 2 Then
                ' A height of 0 collapses the numbering row when there are fewer than two pages,
                ' including when there are none.
                _frontNavigatorUC.TableLayoutPanel2.RowStyles(1).Height = 0
            Else
                _frontNavigatorUC.TableLayoutPanel2.RowStyles(1).Height = 22
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateCategoryPageNumbering", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a click on a page label into a page change. Clicking the current page is ignored by
    ''' the _pageNo check in UpdateCategoryButtonsInFrontNavigator.
    ''' </summary>
    Private Sub LnkLabelClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim lnkLabel1 As LinkLabel = CType(sender, LinkLabel)
        Dim pageNo As Integer = Integer.Parse(lnkLabel1.Text)
        UpdateCategoryButtonsInFrontNavigator(pageNo)
    End Sub

    ''' <summary>
    ''' Stores the category's resource sub-path. Quotes are doubled so that a path containing '
    ''' stays inside the SQL literal. An unknown categoryId updates no rows and shows no message.
    ''' </summary>
    Public Function UpdateResourceSubPathInDatabase(ByVal categoryId As Integer, ByVal resourceSubPath As String) As Boolean
        Try
            Dim strSQL As String
            strSQL = "UPDATE Category" & " SET ResourceSubPath = '" & resourceSubPath.Replace("'", "''") & "'" & " WHERE CategoryID = " & CStr(categoryId)
            _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateResourceSubPathInDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    Public Function UpdateResourceRootDirPathInDatabase(ByVal resourceRootSubPath As String) As Boolean
        Try
            Dim strSQL As String
            ' There is no WHERE clause, so every row gets the new path. If the table has no rows,
            ' nothing is stored and GetResourceRootDirPath keeps returning an empty string.
            strSQL = "UPDATE ResourceRootDirPath" & " SET DirPath = '" & resourceRootSubPath.Replace("'", "''") & "'"
            _catMngForm.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateResourceRootDirPathInDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

End Class
