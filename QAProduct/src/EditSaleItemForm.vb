Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' The caller sets PriceManager, plus SaleItemID, saleItemName and Price when editing, before
''' showing the form. Load reads the database through PriceManager at once, so it must be set first.
''' An empty or Nothing SaleItemID puts the form in add mode, and any other value puts it in edit
''' mode.
''' </summary>
Public Class EditSaleItemForm

    ''' <summary>
    ''' Every query and message-box title goes through this reference, via
    ''' MainForm.IMDFileInst.DatabaseInst and MdiParent1Form.ProdTitle.
    ''' </summary>
    Private _priceManager As PriceManagerForm
    ''' <summary>
    ''' Empty or Nothing means a new item. Otherwise it is compared with each row's SaleItemID to
    ''' pre-check modules, and it is the key used in the edit-mode WHERE clauses.
    ''' </summary>
    Private _saleItemID As String
    ''' <summary>
    ''' Prefills the step 2 name box only when it is non-empty; otherwise a default is chosen by how
    ''' many modules are selected.
    ''' </summary>
    Private _saleItemName As String
    ''' <summary>
    ''' Prefills the price box only when greater than zero, so zero leaves the box as it is.
    ''' </summary>
    Private _price As Int32

    WriteOnly Property SaleItemID() As String
        Set(ByVal value As String)
            _saleItemID = value
        End Set
    End Property

    WriteOnly Property saleItemName() As String
        Set(ByVal value As String)
            _saleItemName = value
        End Set
    End Property

    WriteOnly Property Price() As Int32
        Set(ByVal value As Int32)
            _price = value
        End Set
    End Property

    WriteOnly Property PriceManager() As PriceManagerForm
        Set(ByVal value As PriceManagerForm)
            _priceManager = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in each node's Tag. moduleType is "Profile" or "Resource" and picks the table that
    ''' gets the SaleItemID on save. moduleId is that table's key column value.
    ''' </summary>
    Private Structure ModuleInfo
        Dim moduleId As Int32
        Dim moduleType As String
    End Structure

    Private Sub EditSaleItemForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If String.IsNullOrEmpty(_saleItemID) Then
            Me.Text = "Add New Sale Item"
        Else
            Me.Text = "Edit Sale Item"
        End If

        ' Hiding the tab strip leaves Next and Back as the only way to move between the two steps.
        Me.TabControl2.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways

        With Me.TreeControl1
            .SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.HasHotTracking Or _
                                 Crownwood.DotNetMagic.Controls.TreeControlStyles.HasCheckBoxes Or _
                                 Crownwood.DotNetMagic.Controls.TreeControlStyles.HasPlusMinus)
            .AutoEdit = False
            .LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Never
            ' Only the first tree sets CheckStates to CheckBoxes, because it is the one the user
            ' ticks; the second tree only lists the result.
            .CheckStates = Crownwood.DotNetMagic.Controls.CheckStates.CheckBoxes
            .IgnoreEnsureDisplayedH = True
            .SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.FullRow
        End With

        With Me.TreeControl2
            .SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.HasHotTracking Or _
                                 Crownwood.DotNetMagic.Controls.TreeControlStyles.HasCheckBoxes Or _
                                 Crownwood.DotNetMagic.Controls.TreeControlStyles.HasPlusMinus)
            .AutoEdit = False
            .LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Never
            .IgnoreEnsureDisplayedH = True
            .SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.FullRow
        End With

        ' Runs after _priceManager has been set by the caller; if it has not, the exception is
        ' caught inside and shown as a message.
        PopulateTreeControl1()

        ' Moving to page 1 and back makes TabControl2_SelectionChanged run for page 0, so Back is
        ' hidden and Next reads "Next" before the form appears; the designer already leaves index
        ' 0 selected.
        Me.TabControl2.SelectedIndex = 1
        Me.TabControl2.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills the first tree flat at root level: visible profiles in ProfileOrder, then every
    ''' resource file by ID. A row whose SaleItemID is DBNull or empty is left free. One matching
    ''' _saleItemID case-insensitively is pre-checked, and any other value is shown italic on
    ''' yellow. In add mode _saleItemID is empty, so every assigned row gets the italic look.
    ''' </summary>
    Private Sub PopulateTreeControl1()

        Try

            Dim sqlStr As String
            Dim dt As DataTable
            Dim moduleInfo As ModuleInfo
            Dim Node As Crownwood.DotNetMagic.Controls.Node
            Dim i As Int32
            Dim j As Int32

            ' Clearing first keeps the tree to exactly the rows of the two queries below.
            TreeControl1.Nodes.Clear()

            ' Hidden profiles are left out; resource files further down are not filtered this way.
            sqlStr = "SELECT * FROM Profile WHERE Hidden = False ORDER BY ProfileOrder ASC"

            dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

            For i = 0 To dt.Rows.Count - 1

                Node = New Crownwood.DotNetMagic.Controls.Node()
                Node.Text = dt.Rows(i).Item("ProfileName").ToString

                ' The ID goes through its string form into Int32. A non-numeric value throws and
                ' ends the fill, keeping the nodes added so far.
                moduleInfo.moduleId = CType(dt.Rows(i).Item("ProfileID").ToString, Int32)
                moduleInfo.moduleType = "Profile"

                ' ModuleInfo is a structure, so this assignment boxes a copy; reusing the same
                ' variable on the next row does not alter earlier nodes.
                Node.Tag = moduleInfo

                TreeControl1.Nodes.Add(Node)

                '<< Is SaleItemID dbnull or empty string? Then pass. >> 
                'else
                '<< Change color / gray out if it is already checked. >>
                If Not IsDBNull(dt.Rows(i).Item("SaleItemID")) Then
                    ' The DBNull test above must come first, because CType of a DBNull value to
                    ' String throws.
                    If Not String.IsNullOrEmpty(CType(dt.Rows(i).Item("SaleItemID"), String)) Then
                        ' The compare ignores case. For example, with _saleItemID "ab12" a row
                        ' holding "AB12" is pre-checked, while a row holding "CD34" turns italic.
                        If String.Compare(_saleItemID, dt.Rows(i).Item("SaleItemID").ToString, True) = 0 Then
                            Node.Checked = True
                        Else
                            ' The italic font is the marker TreeControl1_AfterCheck reads to
                            ' refuse checks on modules owned by another sale item.
                            Node.NodeFont = New Font(Node.NodeFont, FontStyle.Italic)
                            Node.BackColor = Color.LightGoldenrodYellow

                        End If
                    End If

                End If

            Next

            ' All resource files are listed after the profiles with the same free, own and taken
            ' handling.
            sqlStr = "SELECT * FROM ResourceFiles ORDER BY ResourceFilesID ASC"

            dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

            For j = 0 To dt.Rows.Count - 1

                Node = New Crownwood.DotNetMagic.Controls.Node()
                Node.Text = dt.Rows(j).Item("ResTitle").ToString

                moduleInfo.moduleId = CType(dt.Rows(j).Item("ResourceFilesID").ToString, Int32)
                moduleInfo.moduleType = "Resource"

                Node.Tag = moduleInfo

                TreeControl1.Nodes.Add(Node)

                '<< Is SaleItemID dbnull or empty string? Then pass. >> 
                'else
                '<< Change color / gray out if it is already checked. >>                
                If Not IsDBNull(dt.Rows(j).Item("SaleItemID")) Then
                    If Not String.IsNullOrEmpty(CType(dt.Rows(j).Item("SaleItemID"), String)) Then
                        If String.Compare(_saleItemID, dt.Rows(j).Item("SaleItemID").ToString, True) = 0 Then
                            Node.Checked = True
                        Else
                            Node.NodeFont = New Font(Node.NodeFont, FontStyle.Italic)
                            Node.BackColor = Color.LightGoldenrodYellow
                        End If
                    End If

                End If

            Next

        Catch ex As Exception
            ' On error the tree keeps whatever nodes were added before the failing row.
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the second tree from the checked nodes of the first, in the same order and with the
    ''' same Tag. It then sets the name label and default name by count and fills the price. It runs
    ''' on every move to step 2, so going Back and changing ticks is reflected.
    ''' </summary>
    Private Sub PopulateTreeControl2()

        Try

            Dim Node As Crownwood.DotNetMagic.Controls.Node
            Dim i As Int32

            TreeControl2.Nodes.Clear()

            For i = 0 To TreeControl1.Nodes.Count - 1
                If TreeControl1.Nodes(i).Checked Then
                    Node = New Crownwood.DotNetMagic.Controls.Node()
                    Node.Text = (TreeControl1.Nodes(i).Text)
                    Node.Tag = TreeControl1.Nodes(i).Tag

                    TreeControl2.Nodes.Add(Node)
                End If
            Next


            ' The count is never zero here, because nextButton_Click requires a checked node. With
            ' one module in add mode the name defaults to that module's title; with two or more it
            ' starts blank.
            If TreeControl2.Nodes.Count = 1 Then
                Label3.Text = "Single Module Item:"
                If String.IsNullOrEmpty(_saleItemName) Then
                    TextBox1.Text = TreeControl2.Nodes(0).Text
                Else
                    TextBox1.Text = _saleItemName
                End If
                ' Selecting all text lets typing replace the suggested name in one go.
                TextBox1.Focus()
                TextBox1.SelectAll()
            Else
                Label3.Text = "Multi-Module Pack:"
                If String.IsNullOrEmpty(_saleItemName) Then
                    TextBox1.Text = String.Empty
                Else
                    TextBox1.Text = _saleItemName
                End If
                TextBox1.Focus()
            End If

            ' The price box is never cleared here, so a price typed earlier survives going Back
            ' and Next again.
            If _price > 0 Then
                TextBox2.Text = CType(_price, String)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try


    End Sub

    ''' <summary>
    ''' Page 0 hides Back and shows "Next"; page 1 shows Back and turns the button into "OK", the
    ''' save step.
    ''' </summary>
    Private Sub TabControl2_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl2.SelectionChanged

        If Me.TabControl2.SelectedIndex = 0 Then
            Me.backButton.Visible = False
            Me.nextButton.Text = "Next"
        ElseIf Me.TabControl2.SelectedIndex = 1 Then
            Me.backButton.Visible = True
            Me.nextButton.Text = "OK"
        End If
    End Sub

    ''' <summary>
    ''' On step 1 it requires at least one checked module and then advances and fills step 2. On
    ''' step 2 it saves by mode and closes with OK only when the save returns True. Otherwise the
    ''' form stays open after the save method has shown its message.
    ''' </summary>
    Private Sub nextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles nextButton.Click

        Try

            Dim i As Int32
            Dim someCheckedR As Boolean

            If Me.TabControl2.SelectedIndex = 0 Then
                ' Italic nodes cannot stay checked, so only free modules or this item's own
                ' modules count here.
                For i = 0 To TreeControl1.Nodes.Count - 1
                    If TreeControl1.Nodes(i).Checked Then
                        someCheckedR = True
                        Exit For
                    End If
                Next

                If Not someCheckedR Then
                    MessageBox.Show("Please check a module in the above.", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' The page changes before the second tree is filled, so SelectionChanged has
                ' already switched the buttons to step 2.
                Me.TabControl2.SelectedIndex += 1
                PopulateTreeControl2()

            ElseIf Me.TabControl2.SelectedIndex = 1 Then
                ' Mode is chosen the same way as in Load, by whether _saleItemID is empty.
                If String.IsNullOrEmpty(_saleItemID) Then
                    If AddSaleItem() Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                Else
                    If UpdateSaleItem() Then
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in nextButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Looks for another row with exactly this name, doubling apostrophes so names like O'Brien
    ''' stay inside the quotes. With a non-empty saleItemId that row is excluded, so keeping an
    ''' item's own name on edit is not a clash.
    ''' </summary>
    Private Function SameSaleItemNameExists(ByVal saleItemId As String, ByVal saleItemName As String) As Boolean

        Dim sqlStr As String
        Dim dt As DataTable

        If String.IsNullOrEmpty(saleItemId) Then
            sqlStr = "SELECT * FROM SaleItems WHERE SaleItemName = '" + saleItemName.Replace("'", "''") + "'"
        Else
            sqlStr = "SELECT * FROM SaleItems WHERE SaleItemName = '" + saleItemName.Replace("'", "''") + "' AND SaleItemID <> '" + saleItemId + "'"
        End If

        dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

        If dt.Rows.Count > 0 Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Validates name, price and name uniqueness, then creates a new sale item key unused in both
    ''' tables. It finds or creates a price group, inserts the SaleItems row and stamps each
    ''' selected module's row with the new key. It returns False after showing a message on any
    ''' failed check or exception.
    ''' </summary>
    Private Function AddSaleItem() As Boolean

        Try

            Dim sqlStr As String
            Dim dt As DataTable
            Dim dr As DataRow
            Dim moduleInfo As ModuleInfo
            Dim uniqueKeySI As String
            Dim uniqueKeyPG As String
            Dim saleItemName As String
            Dim price As Int32
            Dim nextPriceGroupName As String
            Dim j As Int32

            'Check the text box for sale item name and price is empty.
            If String.IsNullOrEmpty(TextBox1.Text.Trim) Then
                MessageBox.Show("Please name sale item.", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox1.Focus()
                Return False
            End If

            If String.IsNullOrEmpty(TextBox2.Text.Trim) Then
                MessageBox.Show("Please type in price.", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox2.Focus()
                Return False
            End If
            'Check the price is a whole number of zero or more
            If Not IsNumeric(TextBox2.Text.Trim) OrElse CDbl(TextBox2.Text.Trim) < 0 OrElse CDbl(TextBox2.Text.Trim) <> Math.Floor(CDbl(TextBox2.Text.Trim)) Then
                MessageBox.Show("The price must be a whole number of zero or more.", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox2.Focus()
                Return False
            End If

            If SameSaleItemNameExists(String.Empty, TextBox1.Text.Trim) Then
                MessageBox.Show("The same sale item name exists!", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox1.Focus()
                Return False
            End If

            ' Repeats until the key exists neither as a SaleItemID nor as a PriceGroupID.
            Do
                uniqueKeySI = GetUniqueKey()
            Loop While UniqueKeyExistsInSaleItemsAndPriceGroups(uniqueKeySI)

            saleItemName = TextBox1.Text.Trim
            price = CType(TextBox2.Text.Trim, Int32)

            ' The first group with an equal price is reused. For example, a price of 25 with group
            ' "B" already at 25 puts the item in B, and nothing is inserted into PriceGroups.
            sqlStr = "SELECT * FROM PriceGroups WHERE Price = " + CStr(price)
            dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                uniqueKeyPG = CStr(dr.Item("PriceGroupID"))
            Else
                ' No group has this price, so a new key and the next free letter name are made.
                Do
                    uniqueKeyPG = GetUniqueKey()
                Loop While UniqueKeyExistsInSaleItemsAndPriceGroups(uniqueKeyPG)

                nextPriceGroupName = String.Empty

                ' False means A to Z are all taken. The exception is caught below, the method
                ' returns False, and no sale item row has been written yet.
                If Not GetNextPriceGroupName(nextPriceGroupName) Then
                    Throw New Exception("Failed to create next price group name.")
                End If

                sqlStr = "INSERT INTO PriceGroups (PriceGroupID, PriceGroupName, Price) VALUES ('" + uniqueKeyPG + "', '" + nextPriceGroupName + "', " + CStr(price) + ")"

                _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)

            End If

            ' The sale item row is written before the module rows are stamped. If a later update
            ' throws, this row and any new price group stay in the database.
            sqlStr = "INSERT INTO SaleItems (SaleItemID, SaleItemName, PriceGroupID) VALUES ('" + uniqueKeySI + "', '" + saleItemName.Replace("'", "''") + "', '" + uniqueKeyPG + "')"

            _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)

            ' Each Tag was copied from the first tree, so it still names the source table and key.
            For j = 0 To TreeControl2.Nodes.Count - 1

                moduleInfo = CType(TreeControl2.Nodes(j).Tag, ModuleInfo)

                ' Types other than "Profile" and "Resource" are skipped; the compare ignores case.
                If String.Compare(moduleInfo.moduleType, "Profile", True) = 0 Then

                    sqlStr = "UPDATE Profile SET SaleItemID = '" + uniqueKeySI + "' WHERE ProfileID = " + CStr(moduleInfo.moduleId)
                    _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)

                ElseIf String.Compare(moduleInfo.moduleType, "Resource", True) = 0 Then

                    sqlStr = "UPDATE ResourceFiles SET SaleItemID = '" + uniqueKeySI + "' WHERE ResourceFilesID = " + CStr(moduleInfo.moduleId)
                    _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)

                End If

            Next

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddSaleItem", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same checks as AddSaleItem, except the name test excludes this item's own row and the
    ''' existing _saleItemID is kept as the key. It repoints the item to a found or new price group,
    ''' releases every module now stamped with this item, then stamps the selected ones. For
    ''' example, if the item held profiles 3 and 5 and the user keeps 5 and adds resource 2, then 3
    ''' and 5 are cleared and 5 and resource 2 are stamped.
    ''' </summary>
    Private Function UpdateSaleItem() As Boolean

        Try

            Dim sqlStr As String
            Dim dt As DataTable
            Dim dr As DataRow
            Dim moduleInfo As ModuleInfo
            Dim k As Int32
            Dim m As Int32
            Dim uniqueKeySI As String
            Dim uniqueKeyPG As String
            Dim saleItemName As String
            Dim price As Int32
            Dim nextPriceGroupName As String
            Dim moduleCount As Int32

            If String.IsNullOrEmpty(TextBox1.Text.Trim) Then
                MessageBox.Show("Please name sale item.", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox1.Focus()
                Return False
            End If

            If String.IsNullOrEmpty(TextBox2.Text.Trim) Then
                MessageBox.Show("Please type in price.", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox2.Focus()
                Return False
            End If

            If Not IsNumeric(TextBox2.Text.Trim) OrElse CDbl(TextBox2.Text.Trim) < 0 OrElse CDbl(TextBox2.Text.Trim) <> Math.Floor(CDbl(TextBox2.Text.Trim)) Then
                MessageBox.Show("The price must be a whole number of zero or more.", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox2.Focus()
                Return False
            End If

            If SameSaleItemNameExists(_saleItemID, TextBox1.Text.Trim) Then
                MessageBox.Show("The same sale item name exists!", _priceManager.MdiParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox1.Focus()
                Return False
            End If

            uniqueKeySI = _saleItemID
            saleItemName = TextBox1.Text.Trim
            price = CType(TextBox2.Text.Trim, Int32)

            sqlStr = "SELECT * FROM PriceGroups WHERE Price = " + CStr(price)
            dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                uniqueKeyPG = CStr(dr.Item("PriceGroupID"))
            Else
                Do
                    uniqueKeyPG = GetUniqueKey()
                Loop While UniqueKeyExistsInSaleItemsAndPriceGroups(uniqueKeyPG)

                nextPriceGroupName = String.Empty

                If Not GetNextPriceGroupName(nextPriceGroupName) Then
                    Throw New Exception("Failed to create next price group name.")
                End If

                sqlStr = "INSERT INTO PriceGroups (PriceGroupID, PriceGroupName, Price) VALUES ('" + uniqueKeyPG + "', '" + nextPriceGroupName + "', " + CStr(price) + ")"

                _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)
            End If

            sqlStr = "UPDATE SaleItems SET SaleItemName = '" + saleItemName.Replace("'", "''") + "', PriceGroupID = '" + uniqueKeyPG + "' WHERE SaleItemID = '" + uniqueKeySI + "'"

            _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)

            '<< Remove any profile and data resources currently marked with this SaleItemID.>>
            '<< UpdateProfile set SaleItemID = '' where SaleItemID = _saleItemID >>
            '<< UpdateResource set SaleItemID = ‘’ where SaleItemID = _saleItemID >>

            sqlStr = "SELECT * FROM Profile WHERE SaleItemID = '" + uniqueKeySI + "'"
            ' Released rows get an empty string rather than DBNull; PopulateTreeControl1 treats
            ' both as free.
            dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

            For k = 0 To dt.Rows.Count - 1
                ' The ID is joined with &, which turns the field value to text for the statement.
                sqlStr = "UPDATE Profile SET SaleItemID = '' WHERE ProfileID = " & dt.Rows(k).Item("ProfileID")
                _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)
            Next

            sqlStr = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" + uniqueKeySI + "'"
            dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

            For m = 0 To dt.Rows.Count - 1
                sqlStr = "UPDATE ResourceFiles SET SaleItemID = '' WHERE ResourceFilesID = " & dt.Rows(m).Item("ResourceFilesID")
                _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)
            Next

            ' Clearing everything first means modules unticked on step 1 end up released; only the
            ' nodes in the second tree are stamped again.
            For moduleCount = 0 To TreeControl2.Nodes.Count - 1

                moduleInfo = CType(TreeControl2.Nodes(moduleCount).Tag, ModuleInfo)

                If String.Compare(moduleInfo.moduleType, "Profile", True) = 0 Then

                    sqlStr = "UPDATE Profile SET SaleItemID = '" + uniqueKeySI + "' WHERE ProfileID = " + CStr(moduleInfo.moduleId)
                    _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)

                ElseIf String.Compare(moduleInfo.moduleType, "Resource", True) = 0 Then

                    sqlStr = "UPDATE ResourceFiles SET SaleItemID = '" + uniqueKeySI + "' WHERE ResourceFilesID = " + CStr(moduleInfo.moduleId)
                    _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(sqlStr)

                End If

            Next

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpdateSaleItem", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' One key generator serves both sale items and price groups, so a key counts as taken if
    ''' either table already holds it.
    ''' </summary>
    Private Function UniqueKeyExistsInSaleItemsAndPriceGroups(ByVal uniqueKey As String) As Boolean


        Dim sqlStr As String
        Dim dt As DataTable

        sqlStr = "SELECT * FROM SaleItems WHERE SaleItemID = '" + uniqueKey + "'"
        dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

        If dt.Rows.Count > 0 Then
            Return True
        End If

        sqlStr = "SELECT * FROM PriceGroups WHERE PriceGroupID = '" + uniqueKey + "'"
        dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

        If dt.Rows.Count > 0 Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns the first single letter A to Z not yet used as a PriceGroupName through the ByRef
    ''' argument. All groups are read once and filtered in memory with DataTable.Select. For
    ''' example, with A and B used it sets "C" and returns True. With all 26 used it returns False
    ''' and leaves "Z" in the argument.
    ''' </summary>
    Private Function GetNextPriceGroupName(ByRef nextPriceGroupName As String) As Boolean

        '<< Get the first letter of the alphabet (A) >>
        '<< Test to see if it has been used as a price group name. >>
        '<< If it has get the next letter (B) and try again. >>
        '<< If its unused, the the value is returned to the calling fuction. >>
        'If no value can be found after a loop of 26 letters, chars A - Z, then return false. >>

        Dim i As Int32
        Dim sqlStr As String
        Dim dt As DataTable
        Dim drc() As DataRow
        Dim chars(26) As Char
        Dim commaDelimetedString As String

        commaDelimetedString = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        ' ToCharArray replaces the array, so it holds exactly the 26 letters and the loop runs
        ' over indexes 0 to 25.
        chars = commaDelimetedString.ToCharArray

        sqlStr = "SELECT * FROM PriceGroups"
        dt = _priceManager.MainForm.IMDFileInst.DatabaseInst.ExecuteReader(sqlStr)

        For i = 0 To chars.GetLength(0) - 1

            nextPriceGroupName = chars.GetValue(i).ToString

            ' Single letters hold no quote, so the Select filter stays well-formed.
            drc = dt.Select("PriceGroupName = '" + nextPriceGroupName + "'")

            If drc.GetLength(0) = 0 Then 'We know this isn't used.
                Return True
            End If

        Next


        Return False

    End Function

    ''' <summary>
    ''' Back works only from step 2. The checks on the first tree are kept, and SelectionChanged
    ''' hides Back again.
    ''' </summary>
    Private Sub backButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backButton.Click

        If Me.TabControl2.SelectedIndex = 1 Then
            Me.TabControl2.SelectedIndex -= 1
        End If
    End Sub

    ''' <summary>
    ''' Nodes made italic by PopulateTreeControl1 belong to another sale item, so any check on them
    ''' is undone at once.
    ''' </summary>
    Private Sub TreeControl1_AfterCheck(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterCheck
        If e.Node.NodeFont.Italic Then
            e.Node.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Clearing after each select keeps no row highlighted in either tree; ticking is done with the
    ''' check boxes.
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect
        TreeControl1.ClearSelection()
    End Sub

    Private Sub TreeControl2_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl2.AfterSelect
        TreeControl2.ClearSelection()
    End Sub

    ''' <summary>
    ''' Nothing has been written at this point, because both saves run only from the OK step.
    ''' </summary>
    Private Sub cancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
