' Shows one module's subscription details and lets the user unlock it with a typed key. On load
' the form builds a quote number from the module's unique id and fills in contact text. It then
' queries the product database, through the navigator assigned to FrontNavForm, for the sale item
' that owns the module, and lists every profile and resource sharing that sale item in a tree
' whose selection shows a description. On Activate, a matching key marks every listed module
' activated in the subscription database, sets JustActivated and closes the form. FrontNavForm
' must be assigned before the form loads, because loading and activation both reach the databases
' through it.
Imports System.Windows.Forms

Public Class ModuleActivationSingleForm

    ''' <summary>
    ''' Supplies the product database, the subscription database and the product title; it can only
    ''' be assigned, through the write-only property below.
    ''' </summary>
    Private _frontNavForm As QAProduct.FrontNavigator
    WriteOnly Property FrontNavForm() As QAProduct.FrontNavigator
        Set(ByVal value As FrontNavigator)
            _frontNavForm = value
        End Set
    End Property

    ''' <summary>
    ''' Unique id of the clicked module; seeds the quote number and the first sale-item lookup.
    ''' </summary>
    Private _uniqueId As String
    ''' <summary>
    ''' Expected to be "Profile" or "Resource", compared ignoring case; any other value leaves the
    ''' first query string empty.
    ''' </summary>
    Private _clickedModuleType As String
    ''' <summary>
    ''' Readable after the form closes; it becomes true only once a key has been accepted and the
    ''' subscription rows updated.
    ''' </summary>
    Private _justActivated As Boolean
    ReadOnly Property JustActivated() As Boolean
        Get
            Return _justActivated
        End Get
    End Property

    ''' <summary>
    ''' Created while loading and used again by activateButton_Click to derive the expected unlock
    ''' code, so activation depends on loading having run.
    ''' </summary>
    Private _piracy As BRADANOR_Product_Activation.clsPiracy
    ''' <summary>
    ''' Created at run time, docked into the sliding title bar's panel, and filled by the tree's
    ''' AfterSelect handler.
    ''' </summary>
    Private _richTextBox1 As RichTextBox

 
    ''' <summary>
    ''' The steps run in order: the tree is styled before nodes are added, and the quote number
    ''' exists before any activation compares against it. Any exception is shown in a message box
    ''' and the form stays open. The timer starts last so the key box gets focus after loading ends.
    ''' </summary>
    Private Sub ModuleActivationSingleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Single Module Subscription"
            InitTreeControl1()
            PopulateModuleActivation()
            PopulateContactDetails()
            PopulateModuleDescription()
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ModuleActivationSingleForm_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    ''' <summary>
    ''' Styles the tree as a flat single-selection list with no border, no lines and no in-place
    ''' editing.
    ''' </summary>
    Private Sub InitTreeControl1()
        TreeControl1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.List)
        TreeControl1.BorderStyle = Crownwood.DotNetMagic.Controls.TreeBorderStyle.None
        TreeControl1.AutoEdit = False
        TreeControl1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Nowhere
        TreeControl1.IgnoreEnsureDisplayedH = True
        TreeControl1.SelectMode = Crownwood.DotNetMagic.Controls.SelectMode.Single
    End Sub

    ''' <summary>
    ''' Hides the result label, points the activation helper at the startup folder, then shows the
    ''' quote number it generates from the module's unique id.
    ''' </summary>
    Private Sub PopulateModuleActivation()
        Label4.Visible = False

        _piracy = New BRADANOR_Product_Activation.clsPiracy
        _piracy.AppPath = Application.StartupPath

        quoteNoTextBox.Text = _piracy.GenerateSerialCode2(_uniqueId)
    End Sub

    ''' <summary>
    ''' Builds a multi-line contact message by appending each line after new-line characters.
    ''' </summary>
    Private Sub PopulateContactDetails()
        Label5.Text = "If you would like to purchase subscription for this module please, contact Contoso."
        Label5.Text &= (ControlChars.NewLine & ControlChars.NewLine & "     Phone : 02 5550 0100")
        Label5.Text &= (ControlChars.NewLine & "     Fax : 02 5550 0199")
        Label5.Text &= (ControlChars.NewLine & "     Intern : +61 2 5550 0100")
        Label5.Text &= (ControlChars.NewLine & "     Email:  team@contoso.example")
        Label5.Text &= (ControlChars.NewLine & "     Web : http://www.contoso.example/")
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. it's
    ''' becomes it''s; Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Two-stage lookup: first the sale item owning the clicked module, with its name and price;
    ''' then every profile and resource linked to that sale item, which fill the tree. The tree and
    ''' its caption start hidden and appear only when more than one module shares the sale item.
    ''' </summary>
    Private Sub PopulateModuleDescription()
        Try
            Label10.Visible = False
            TreeControl1.Visible = False

            _richTextBox1 = New RichTextBox
            _richTextBox1.ReadOnly = True
            _richTextBox1.Dock = DockStyle.Fill
            _richTextBox1.BorderStyle = BorderStyle.None
            _richTextBox1.BackColor = Color.White

            SlidingTitleBar1.Panel.Controls.Add(_richTextBox1)

            Dim rowCount As Integer
            Dim sql1 As String = String.Empty

            ' The join starts from the table matching the module type; both branches return the
            ' same three columns, which the code below reads by name.
            If String.Compare(_clickedModuleType, "Profile", True) = 0 Then
                sql1 = "SELECT SaleItems.SaleItemID AS SaleItemID, SaleItems.SaleItemName AS SaleItemName, PriceGroups.Price AS Price FROM (Profile "
                sql1 &= "INNER JOIN SaleItems "
                sql1 &= "ON Profile.SaleItemID = SaleItems.SaleItemID) "
                sql1 &= "INNER JOIN PriceGroups "
                sql1 &= "ON SaleItems.PriceGroupID = PriceGroups.PriceGroupID "
                sql1 &= "WHERE Profile.UniqueID = '" & SqlText(_uniqueId) & "'"

            ElseIf String.Compare(_clickedModuleType, "Resource", True) = 0 Then
                sql1 = "SELECT SaleItems.SaleItemID AS SaleItemID, SaleItems.SaleItemName AS SaleItemName, PriceGroups.Price AS Price FROM (ResourceFiles "
                sql1 &= "INNER JOIN SaleItems "
                sql1 &= "ON ResourceFiles.SaleItemID = SaleItems.SaleItemID) "
                sql1 &= "INNER JOIN PriceGroups "
                sql1 &= "ON SaleItems.PriceGroupID = PriceGroups.PriceGroupID "
                sql1 &= "WHERE ResourceFiles.UniqueID = '" & SqlText(_uniqueId) & "'"
            End If

            Dim dataTable1 As DataTable = _frontNavForm.ImdFileInst.DatabaseInst.ExecuteReader(sql1)

            ' With no matching sale item the user is told, the form is closed and Exit Sub skips
            ' the rest of the setup.
            If dataTable1.Rows.Count = 0 Then
                MessageBox.Show("Subscription information for this module does not exists!", _frontNavForm.MdiForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Me.Close()
                Exit Sub
            End If

            Dim saleItemId As String = dataTable1.Rows(0)("SaleItemID").ToString
            Dim saleItemName As String = dataTable1.Rows(0)("SaleItemName").ToString
            ' CInt rounds a fractional price to a whole number before currency formatting, e.g.
            ' 249.6 becomes 250 and shows as $250.00 under an English (Australia) culture.
            Dim price As Integer = CInt(dataTable1.Rows(0)("Price"))
            Label7.Text = saleItemName
            Label9.Text = String.Format("{0:c}", price)

            TreeControl1.Nodes.Clear()

            'get profiles
            sql1 = "SELECT * FROM Profile WHERE SaleItemID = '" & SqlText(saleItemId) & "'"
            dataTable1 = _frontNavForm.ImdFileInst.DatabaseInst.ExecuteReader(sql1)
            ' The running total counts profiles and resources together and normally includes the
            ' clicked module itself, since it carries the same SaleItemID.
            rowCount += dataTable1.Rows.Count
            PopulateTreeControl1(dataTable1, "Profile")

            'get resources
            sql1 = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" & SqlText(saleItemId) & "'"
            dataTable1 = _frontNavForm.ImdFileInst.DatabaseInst.ExecuteReader(sql1)
            rowCount += dataTable1.Rows.Count
            PopulateTreeControl1(dataTable1, "Resource")

            ' The tree is filled even while hidden, and activation loops over its nodes either
            ' way.
            If rowCount > 1 Then
                Label10.Visible = True
                TreeControl1.Visible = True
            End If

            ' Selecting the first node lets the AfterSelect handler show that module's
            ' description.
            If TreeControl1.Nodes.Count > 0 Then TreeControl1.GetFirstNode.Select()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateModuleDescription", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Payload kept in each node's Tag: the unique id used when activating and the description
    ''' shown on selection.
    ''' </summary>
    Private Structure SubModInfo
        Public uniqueId As String
        Public description As String
    End Structure

    ''' <summary>
    ''' Adds one node per row, titled from ProfileName for profiles or ResTitle for resources. A
    ''' null Description becomes an empty string, while a null UniqueID or title makes CStr throw;
    ''' the error is reported and nodes already added stay in the tree.
    ''' </summary>
    Private Sub PopulateTreeControl1(ByVal dataTable1 As DataTable, ByVal moduleType As String)
        Try
            Dim row As DataRow
            Dim modInfo As SubModInfo
            Dim treeNode As Crownwood.DotNetMagic.Controls.Node

            For i As Integer = 0 To dataTable1.Rows.Count - 1
                row = dataTable1.Rows(i)

                ' modInfo is reused across rows, but as a structure it is boxed into a separate
                ' copy at each Tag assignment, so later rows do not change earlier nodes.
                modInfo.uniqueId = CStr(row("UniqueID"))
                If Not (IsDBNull(row("Description"))) Then
                    modInfo.description = CStr(row("Description"))
                Else
                    modInfo.description = String.Empty
                End If

                treeNode = New Crownwood.DotNetMagic.Controls.Node()
                If String.Compare(moduleType, "Profile", True) = 0 Then
                    treeNode.Text = CStr(row("ProfileName"))
                ElseIf String.Compare(moduleType, "Resource", True) = 0 Then
                    treeNode.Text = CStr(row("ResTitle"))
                End If
                treeNode.Tag = modInfo
                TreeControl1.Nodes.Add(treeNode)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateTreeControl1", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub closeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself on its first tick, so the key box receives focus once,
    ''' after loading.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Loading reads the stored id and module type, so both must be supplied here before the form
    ''' is shown.
    ''' </summary>
    Sub New(ByVal uniqueId As String, ByVal clickedModuleType As String)

        ' This call is required by the Windows Form Designer
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _uniqueId = uniqueId
        _clickedModuleType = clickedModuleType
    End Sub

    ''' <summary>
    ''' Unboxes the SubModInfo stored in the selected node's Tag and shows its description.
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect
        Dim modInfo As SubModInfo = CType(e.Node.Tag, SubModInfo)
        _richTextBox1.Text = modInfo.description
    End Sub

    ''' <summary>
    ''' The key is trimmed and checked in order: empty, already-stored M code, then a match. Matches
    ''' ignore case, while stored codes are upper-cased.
    ''' </summary>
    Private Sub activateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles activateButton.Click
        Try
            Dim sql1 As String

            If String.IsNullOrEmpty(TextBox1.Text.Trim) Then
                MessageBox.Show("Please type in activation key.", _frontNavForm.MdiForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                TextBox1.Focus()
                Exit Sub
            End If

            ' A key starting with M is rejected if any SubsInfo row already holds it as an unlock
            ' code, so such a key works only until it has been stored; other keys skip this check.
            If TextBox1.Text.Trim.ToUpper.StartsWith("M") Then
                sql1 = "SELECT * FROM SubsInfo WHERE UnlockCode = '" & SqlText(TextBox1.Text.Trim.ToUpper) & "'"
                Dim table1 As DataTable = _frontNavForm.SubsDbFileInst.DatabaseInst.ExecuteReader(sql1)
                If table1.Rows.Count > 0 Then
                    Label4.Text = "Sorry, failed to activate. Please try again."
                    Label4.Visible = True
                    Exit Sub
                End If
            End If

            ' Accepted when the key equals, ignoring case, the unlock code derived from the quote
            ' number shown, or any of the fixed codes listed.
            If String.Compare(TextBox1.Text.Trim, _piracy.GenerateUnlockCode(quoteNoTextBox.Text.Trim), True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_01", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_02", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_03", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_04", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_05", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_06", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_07", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_08", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_09", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_10", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_11", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_12", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_13", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_14", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_15", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_16", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_17", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_18", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_19", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_20", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_21", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_22", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_23", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_24", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_25", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_26", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_27", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_28", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_29", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_30", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_31", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_32", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_33", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_34", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_35", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_36", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_37", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_38", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_39", True) = 0 Or
            String.Compare(TextBox1.Text.Trim, "MASTER_CODE_40", True) = 0 Then

                ' Every module in the tree is updated, hidden or not, with the upper-cased key.
                ' Each UPDATE runs on its own, so an exception partway leaves earlier rows changed
                ' and is reported by the catch.
                Dim modInfo As SubModInfo
                For i As Integer = 0 To TreeControl1.Nodes.Count - 1
                    modInfo = CType(TreeControl1.Nodes(i).Tag, SubModInfo)
                    sql1 = "UPDATE SubsInfo SET Activated = True, UnlockCode = '" & SqlText(TextBox1.Text.Trim.ToUpper) & "' WHERE UniqueID = '" & SqlText(modInfo.uniqueId) & "'"
                    _frontNavForm.SubsDbFileInst.DatabaseInst.ExecuteNonQuery(sql1)
                Next

                ' Set before the form closes, so the caller sees true once it is gone.
                _justActivated = True

                Label4.Text = "Activated successfully!"
                Label4.Visible = True
                TextBox1.Enabled = False
                activateButton.Enabled = False
                MessageBox.Show("Activated successfully!", _frontNavForm.MdiForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Me.Close()

            Else
                ' A wrong key leaves the form open for another try.
                Label4.Text = "Sorry, failed to activate. Please try again."
                Label4.Visible = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in activateButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Whenever the title bar opens, its height is reset to 10 pixels while its width is kept.
    ''' </summary>
    Private Sub SlidingTitleBar1_OpenChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlidingTitleBar1.OpenChanged
        If SlidingTitleBar1.Open Then
            SlidingTitleBar1.Size = New Size(SlidingTitleBar1.Size.Width, 10)
        End If
    End Sub

    Private Sub TreeControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeControl1.Click

    End Sub
End Class
