' A Windows Forms dialog that checks a batch activation key and then marks a set of sale items as
' activated in the subscription database. Load fills the quote number and contact text and sets up
' the description panel, then Timer2 fills the grid from the IMD database and compares each item's
' Profile and ResourceFiles UniqueIDs with SubsInfo. verifyButton_Click accepts either one of
' forty fixed keys, which activates every unactivated row at once, or a "number-pairs" key whose
' number must match the code generated from the quote number. CellContentClick enables Activate
' only when the checked rows per price group exactly match the key's pairs, and
' activateButton_Click writes the unlock code and closes the form. MdiParentForm, IMDFileInst and
' SubsDbFileInst must be set before the form loads, because Load, Timer2 and the message boxes use
' them.
#Region "Option"

Option Explicit On
Option Compare Binary

#End Region

#Region "References"

Imports System.Collections
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Math

#End Region

''' <summary>
''' The form opens at its collapsed height and only grows to full height after a numeric key is
''' verified against the quote number.
''' </summary>
Public Class ModuleActivationMultiForm

#Region "GridRowInfo Structure"

    ''' <summary>
    ''' Boxed into each grid row's Tag; reading it back with CType gives an unboxed copy, so
    ''' changing that copy never updates the row.
    ''' </summary>
    Private Structure GridRowInfo

        Dim saleItemID As String
        Dim groupLabel As String
        ''' <summary>
        ''' True when every Profile and ResourceFiles module of the item already has Activated set
        ''' in SubsInfo, or when the item has no modules at all.
        ''' </summary>
        Dim alreadyActivated As Boolean

    End Structure

#End Region

#Region "PriceGroupInfo Structure"

    ''' <summary>
    ''' Serves two roles: entries parsed from the key (a letter label with its allowed count) and
    ''' running tallies of checked rows per PriceGroupName.
    ''' </summary>
    Private Structure PriceGroupInfo

        Dim groupLabel As String
        ''' <summary>
        ''' From the key this is a single digit, so each group allows 0 to 9 items.
        ''' </summary>
        Dim count As Integer

    End Structure

#End Region

#Region "Variables"

    Private _mdiParentForm As MDIParent1
    Private _imdFileInst As clsIMDFile
    Private _subsDbFileInst As SubsDbFile
    Private _piracy As BRADANOR_Product_Activation.clsPiracy
    Private _saleItemDesc As SaleItemDescription
    Private _priceGroupArrayList As ArrayList
    ''' <summary>
    ''' Collapsed form height; it has no declared type, so the constructor converts it with CInt
    ''' before assigning Height.
    ''' </summary>
    Private _upperPartHeight = 280
    ''' <summary>
    ''' Full height used after verification; the form is also moved up by half the growth so it
    ''' stays centred, for example Floor((629 - 280) / 2) = 174 pixels.
    ''' </summary>
    Private _meHeight As Integer = 629
    ''' <summary>
    ''' Set only once activation has finished writing to the database, so a caller can read
    ''' JustActivated after the dialog closes to decide whether to refresh.
    ''' </summary>
    Private _justActivated As Boolean

#End Region

#Region "Properties"

    ''' <summary>
    ''' Used for ProdTitle in every message box, so it must be set before any of them can appear.
    ''' </summary>
    Public WriteOnly Property MdiParentForm() As MDIParent1
        Set(ByVal Value As MDIParent1)
            _mdiParentForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Source of the SaleItems, PriceGroups, Profile and ResourceFiles tables read by the grid, the
    ''' description tree and activation.
    ''' </summary>
    Public WriteOnly Property IMDFileInst() As clsIMDFile
        Set(ByVal Value As clsIMDFile)
            _imdFileInst = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the SubsInfo and BatchInfo tables that record which modules are activated and with
    ''' which unlock code.
    ''' </summary>
    Public WriteOnly Property SubsDbFileInst() As SubsDbFile
        Set(ByVal Value As SubsDbFile)
            _subsDbFileInst = Value
        End Set
    End Property

    Public ReadOnly Property JustActivated() As Boolean
        Get
            Return _justActivated
        End Get
    End Property

#End Region

#Region "Form Load Event"

    ''' <summary>
    ''' Sets the initial locked state: the grid panel and result label hidden and Activate disabled
    ''' until a key is verified. Any exception is shown in a message box, and the form stays open.
    ''' </summary>
    Private Sub ModuleActivationMultiForm_Load( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles MyBase.Load

        Try

            Me.Text = "Multi-Module Subscription"

            ' GroupBox3 is made visible only by a successful numeric-key verification in
            ' verifyButton_Click.
            GroupBox3.Visible = False
            Label6.Visible = False

            activateButton.Enabled = False

            PopulateKeyVerification()
            PopulateContactDetails()
            PopulateModuleDescription()

            ' The form is not shown yet during Load, so focusing the key box is deferred to
            ' Timer1's first tick.
            Timer1.Enabled = True

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in ModuleActivationMultiForm_Load", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

#End Region

#Region "PopulateKeyVerification Procedure"

    ''' <summary>
    ''' Creates the _piracy instance that verifyButton_Click later uses to generate the expected
    ''' unlock code from the quote number shown here.
    ''' </summary>
    Private Sub PopulateKeyVerification()

        ' Label4 is the verification result label; it stays hidden until verifyButton_Click writes
        ' "Verified!" or "Invalid activation key!".
        Label4.Visible = False

        _piracy = New BRADANOR_Product_Activation.clsPiracy
        _piracy.AppPath = Application.StartupPath
        batchQuoteNoTextBox.Text = Subscription.GetBatchQuoteNumber(_piracy)

    End Sub

#End Region

#Region "PopulateContactDetails Procedure"

    ''' <summary>
    ''' Builds a fixed multi-line contact message, one line per contact channel, appended to the
    ''' label text.
    ''' </summary>
    Private Sub PopulateContactDetails()

        Label5.Text = "If you would like to purchase subscription for this module please, contact BRADANOR."

        Label5.Text += ControlChars.NewLine + ControlChars.NewLine + "     Phone : 02 5550 0100"
        Label5.Text += ControlChars.NewLine + "     Fax : 02 5550 0101"
        Label5.Text += ControlChars.NewLine + "     Intern : +61 2 5550 0100"
        Label5.Text += ControlChars.NewLine + "     Email:  team@vendor.example"
        Label5.Text += ControlChars.NewLine + "     Web : http://www.vendor.example/"

    End Sub

#End Region

#Region "PopulateModuleDescription Procedure"

    ''' <summary>
    ''' Hosts a SaleItemDescription control inside the sliding title bar; its table has three rows
    ''' that the selection handler resizes later.
    ''' </summary>
    Private Sub PopulateModuleDescription()

        Try

            _saleItemDesc = New SaleItemDescription
            _saleItemDesc.Dock = DockStyle.Fill
            Me.SlidingTitleBar1.Panel.Controls.Add(_saleItemDesc)

            ' Rows 0 and 1 hold the module tree and its details; they start collapsed to 0% so
            ' only row 2 fills the panel until a grid row is selected.
            _saleItemDesc.TableLayoutPanel1.RowStyles(0).SizeType = SizeType.Percent
            _saleItemDesc.TableLayoutPanel1.RowStyles(0).Height = 0

            _saleItemDesc.TableLayoutPanel1.RowStyles(1).SizeType = SizeType.Percent
            _saleItemDesc.TableLayoutPanel1.RowStyles(1).Height = 0

            _saleItemDesc.TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Percent
            _saleItemDesc.TableLayoutPanel1.RowStyles(2).Height = 100

            ' Grid loading is deferred to Timer2, so the database queries run after Load returns
            ' instead of inside it.
            Timer2.Enabled = True

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in PopulateModuleDescription", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

#End Region

#Region "PopulateDataGridView1 Procedure"

    ''' <summary>
    ''' Fills the grid with one row per sale item joined to its price group and reports through the
    ''' ByRef flag whether every item is already activated. Activation is decided per item by
    ''' looking up each of its Profile and ResourceFiles UniqueIDs in a single SubsInfo snapshot
    ''' taken before the loop. On an exception the flag keeps whatever value it had, and the grid
    ''' may be partly filled.
    ''' </summary>
    Private Sub PopulateDataGridView1( _
    ByRef isAllSaleItemsActivated As Boolean)

        Try

            DataGridView1.Rows.Clear()

            Dim SQLStr As String = _
                        "SELECT SaleItems.SaleItemID AS SaleItemID, SaleItems.SaleItemName AS SaleItemName, " _
                + "PriceGroups.PriceGroupName AS PriceGroupName, PriceGroups.Price AS Price " _
                + "FROM SaleItems "
            SQLStr += "INNER JOIN PriceGroups "
            SQLStr += "ON SaleItems.PriceGroupID = PriceGroups.PriceGroupID"
            Dim dataTable1 As DataTable = _imdFileInst.DatabaseInst.ExecuteReader(SQLStr)

            SQLStr = "SELECT * FROM SubsInfo"
            Dim dataTable2 As DataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(SQLStr)

            ' Starts True so that an empty SaleItems result counts as all activated, which makes
            ' Timer2 close the form.
            isAllSaleItemsActivated = True

            Dim dataRow1 As DataRow
            ' Declared once outside the loop; it is safe to reuse because each assignment to a
            ' row's Tag boxes a separate copy of the structure.
            Dim rowInfo As New GridRowInfo

            For i As Integer = 0 To dataTable1.Rows.Count - 1

                dataRow1 = dataTable1.Rows(i)

                Dim rowIndex As Integer = DataGridView1.Rows.Add()
                DataGridView1.Rows(rowIndex).Cells(1).Value = dataRow1("SaleItemName")
                DataGridView1.Rows(rowIndex).Cells(2).Value = dataRow1("Price")

                rowInfo.saleItemID = CStr(dataRow1("SaleItemID"))
                rowInfo.groupLabel = CStr(dataRow1("PriceGroupName"))

                ' An item starts as activated and is cleared by the first module whose SubsInfo
                ' row is not activated, so an item with no modules stays activated.
                Dim alreadyActivated As Boolean = True

                SQLStr = "SELECT * FROM Profile WHERE SaleItemID = '" + rowInfo.saleItemID.Replace("'", "''") + "'"
                Dim dataTable11 As DataTable = _imdFileInst.DatabaseInst.ExecuteReader(SQLStr)

                For j As Integer = 0 To dataTable11.Rows.Count - 1

                    ' Each UniqueID is expected to have a SubsInfo row; if none matches, the array
                    ' is empty, indexing (0) throws, and the catch below reports the error.
                    Dim foundDataRows As DataRow() = dataTable2.Select( _
                            "UniqueID = '" + dataTable11.Rows(j).Item("UniqueID").ToString.Replace("'", "''") + "'")

                    If Not foundDataRows(0).Item("Activated") Then

                        alreadyActivated = False
                        Exit For

                    End If

                Next j

                ' Resource modules are checked the same way as profiles; this loop runs even when
                ' a profile has already cleared alreadyActivated.
                SQLStr = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" + rowInfo.saleItemID.Replace("'", "''") + "'"
                Dim dataTable12 As DataTable = _imdFileInst.DatabaseInst.ExecuteReader(SQLStr)

                For j As Integer = 0 To dataTable12.Rows.Count - 1

                    Dim foundDataRows As DataRow() = dataTable2.Select( _
                            "UniqueID = '" + dataTable12.Rows(j).Item("UniqueID").ToString.Replace("'", "''") + "'")

                    If Not foundDataRows(0).Item("Activated") Then

                        alreadyActivated = False
                        Exit For

                    End If

                Next j

                ' Fully activated rows are made read-only and drawn in italics on a light yellow
                ' background, so their checkbox in column 0 cannot be ticked.
                If alreadyActivated Then

                    DataGridView1.Rows(rowIndex).ReadOnly = True

                    Dim cellStyle As New DataGridViewCellStyle

                    Dim italicFont As New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Italic)
                    cellStyle.Font = italicFont

                    cellStyle.BackColor = Color.LightGoldenrodYellow

                    DataGridView1.Rows(rowIndex).Cells(0).Style = cellStyle
                    DataGridView1.Rows(rowIndex).Cells(1).Style = cellStyle
                    DataGridView1.Rows(rowIndex).Cells(2).Style = cellStyle

                Else

                    ' One unactivated item is enough to keep the form open.
                    isAllSaleItemsActivated = False

                End If

                rowInfo.alreadyActivated = alreadyActivated

                ' The Tag carries the item ID, group name and activation state, which the
                ' selection, click, verify and activate handlers all read back.
                DataGridView1.Rows(rowIndex).Tag = rowInfo

            Next i

            ' Leaves no row selected, so the description panel keeps its initial layout until the
            ' user picks a row.
            DataGridView1.ClearSelection()

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in PopulateDataGridView1", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

#End Region

#Region "Close Button Click Event"
    Private Sub closeButton_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles closeButton.Click

        Me.Close()

    End Sub
#End Region

#Region "Timer1 Tick Event"

    ''' <summary>
    ''' One-shot timer: it disables itself on the first tick, so the focus call runs only once after
    ''' the form appears.
    ''' </summary>
    Private Sub Timer1_Tick( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles Timer1.Tick

        Timer1.Enabled = False

        Me.batchActivationKeyTextBox.Focus()

    End Sub

#End Region

#Region "DataGridView1 Selection Changed Event"

    ''' <summary>
    ''' Shows the selected sale item's modules in the description tree and resizes the description
    ''' table to match how many modules there are.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles DataGridView1.SelectionChanged

        ' Skips the handler when nothing is selected or the row has no Tag, for example while
        ' selection is being cleared.
        If DataGridView1.SelectedRows.Count > 0 AndAlso _
            DataGridView1.SelectedRows(0).Tag IsNot Nothing AndAlso _
            Not String.IsNullOrEmpty(DataGridView1.SelectedRows(0).Tag.ToString) Then

            Dim rowInfo As GridRowInfo = CType(DataGridView1.SelectedRows(0).Tag(), GridRowInfo)

            _saleItemDesc.TreeControl1.Nodes.Clear()

            Dim SQLStr As String = _
                "SELECT * FROM Profile WHERE SaleItemID = '" + rowInfo.saleItemID.Replace("'", "''") + "'"
            Dim dataTable1 As DataTable = _imdFileInst.DatabaseInst.ExecuteReader(SQLStr)

            ' Starts at zero by default and adds the profile and resource row counts.
            Dim modulesCount As Integer

            modulesCount += dataTable1.Rows.Count

            PopulateTreeControl1(dataTable1, "Profile")

            SQLStr = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" + rowInfo.saleItemID.Replace("'", "''") + "'"
            Dim dataTable2 As DataTable = _imdFileInst.DatabaseInst.ExecuteReader(SQLStr)

            modulesCount += dataTable2.Rows.Count

            PopulateTreeControl1(dataTable2, "Resource")

            ' With two or more modules, for example one profile and one resource, the tree and
            ' detail rows share the panel 50/50; with one or none the tree row collapses and the
            ' detail row takes 100%.
            If modulesCount > 1 Then

                _saleItemDesc.TableLayoutPanel1.RowStyles(0).SizeType = SizeType.Percent
                _saleItemDesc.TableLayoutPanel1.RowStyles(0).Height = 50

                _saleItemDesc.TableLayoutPanel1.RowStyles(1).SizeType = SizeType.Percent
                _saleItemDesc.TableLayoutPanel1.RowStyles(1).Height = 50

            Else

                _saleItemDesc.TableLayoutPanel1.RowStyles(0).SizeType = SizeType.Percent
                _saleItemDesc.TableLayoutPanel1.RowStyles(0).Height = 0

                _saleItemDesc.TableLayoutPanel1.RowStyles(1).SizeType = SizeType.Percent
                _saleItemDesc.TableLayoutPanel1.RowStyles(1).Height = 100

            End If

            ' Row 2, which filled the panel before any selection, is always collapsed once an item
            ' is shown.
            _saleItemDesc.TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Percent
            _saleItemDesc.TableLayoutPanel1.RowStyles(2).Height = 0

            ' Selecting the first node lets the description control show that module's details
            ' straight away.
            If _saleItemDesc.TreeControl1.Nodes.Count > 0 Then

                _saleItemDesc.TreeControl1.GetFirstNode.Select()

            End If

        End If

    End Sub

#End Region

#Region "PopulateTreeControl1 Procedure"

    ''' <summary>
    ''' Adds one tree node per row, storing the module's UniqueID and description in the node's Tag.
    ''' moduleType picks the caption column, ignoring case: "Profile" uses ProfileName and
    ''' "Resource" uses ResTitle; any other value leaves the caption empty.
    ''' </summary>
    Private Sub PopulateTreeControl1( _
    ByVal dataTable1 As DataTable, _
    ByVal moduleType As String)

        Try

            For i As Integer = 0 To dataTable1.Rows.Count - 1

                Dim dataRow11 As DataRow = dataTable1.Rows(i)
                Dim subModInfo As SaleItemDescription.SubModInfo

                subModInfo.uniqueId = CStr(dataRow11("UniqueID"))

                ' A DBNull description becomes an empty string, because CStr on DBNull would
                ' throw.
                If Not IsDBNull(dataRow11("Description")) Then

                    subModInfo.description = CStr(dataRow11("Description"))

                Else

                    subModInfo.description = String.Empty

                End If

                Dim treeNode1 As New Crownwood.DotNetMagic.Controls.Node

                If String.Compare(moduleType, "Profile", True) = 0 Then

                    treeNode1.Text = CStr(dataRow11("ProfileName"))

                ElseIf String.Compare(moduleType, "Resource", True) = 0 Then

                    treeNode1.Text = CStr(dataRow11("ResTitle"))

                End If

                treeNode1.Tag = subModInfo

                _saleItemDesc.TreeControl1.Nodes.Add(treeNode1)

            Next i

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in PopulateTreeControl1", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

#End Region

#Region "Activate Button Clicked Event"

    ''' <summary>
    ''' Gathers the UniqueIDs of all modules under the checked rows, stores the key as the batch
    ''' unlock code for the current quote number, then marks each gathered SubsInfo row Activated
    ''' with the same code. The key is trimmed and upper-cased before it is written, and quotes are
    ''' doubled in every value placed in the SQL text.
    ''' </summary>
    Private Sub activateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles activateButton.Click

        Try

            Dim rowInfo As GridRowInfo
            Dim resultTable As DataTable
            Dim SQLStr As String
            Dim uniqueIDs As ArrayList = New ArrayList

            For i As Integer = 0 To DataGridView1.Rows.Count - 1

                ' CBool turns an unset checkbox value (Nothing) into False, so rows that were
                ' never touched are skipped.
                If CBool(DataGridView1.Rows(i).Cells(0).Value) Then

                    rowInfo = CType(DataGridView1.Rows(i).Tag, GridRowInfo)

                    SQLStr = "SELECT * FROM Profile WHERE SaleItemID = '" + rowInfo.saleItemID.Replace("'", "''") + "'"
                    resultTable = _imdFileInst.DatabaseInst.ExecuteReader(SQLStr)

                    For r As Integer = 0 To resultTable.Rows.Count - 1
                        uniqueIDs.Add(resultTable.Rows(r).Item("UniqueID"))
                    Next r

                    SQLStr = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" + rowInfo.saleItemID.Replace("'", "''") + "'"
                    resultTable = _imdFileInst.DatabaseInst.ExecuteReader(SQLStr)

                    For r As Integer = 0 To resultTable.Rows.Count - 1
                        uniqueIDs.Add(resultTable.Rows(r).Item("UniqueID"))
                    Next r

                End If

            Next i

            ' The BatchInfo row is updated before any SubsInfo row; the updates are separate
            ' statements, so if one throws, the earlier ones stay written and the catch only
            ' reports the error.
            SQLStr = "UPDATE BatchInfo SET UnlockCode = '" + _
                        Me.batchActivationKeyTextBox.Text.Trim.ToUpper.Replace("'", "''") + _
                            "' WHERE QuoteNumber = '" + Me.batchQuoteNoTextBox.Text.Trim.ToUpper.Replace("'", "''") + "'"

            _subsDbFileInst.DatabaseInst.ExecuteNonQuery(SQLStr)

            For i As Integer = 0 To uniqueIDs.Count - 1

                SQLStr = "UPDATE SubsInfo SET Activated = True, UnlockCode = '" + _
                Me.batchActivationKeyTextBox.Text.Trim.ToUpper.Replace("'", "''") + _
                    "', IsBatchUnlockCode = True WHERE UniqueID = '" + uniqueIDs(i).ToString.Replace("'", "''") + "'"

                _subsDbFileInst.DatabaseInst.ExecuteNonQuery(SQLStr)

            Next i

            ' Locks the grid and the description bar so nothing can change between the success
            ' message and Close.
            DataGridView1.Enabled = False
            SlidingTitleBar1.Enabled = False

            activateButton.Enabled = False

            Me.Label6.Text = "Activated successfully!"
            Me.Label6.Visible = True

            ' Set before Close, so JustActivated is True once the dialog returns.
            _justActivated = True

            MessageBox.Show("Activated successfully!", _mdiParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            Me.Close()

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in activateButton_Click", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

#End Region

#Region "Verify Button Clicked Event"

    ''' <summary>
    ''' Validates the key in stages, showing "Invalid activation key!" on the first failing check.
    ''' Disabling verifyButton is what marks the key as verified: the grid click handler refuses
    ''' checkbox changes while it is enabled. Numeric keys also fill _priceGroupArrayList, which the
    ''' click handler compares with the checked rows.
    ''' </summary>
    Private Sub verifyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles verifyButton.Click

        Try

            Dim batchActivationKey As String = Me.batchActivationKeyTextBox.Text.Trim

            If String.IsNullOrEmpty(batchActivationKey) Then

                MessageBox.Show("Please, type in activation key", _mdiParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                Return

            End If

            ' The prefix is tested ignoring case; a key of this form is rejected if any SubsInfo
            ' row already stores it as its UnlockCode, so each such key can be used only once.
            If batchActivationKey.ToUpper.StartsWith("BM") Then

                Dim SQLStr As String = _
                        "SELECT * FROM SubsInfo WHERE UnlockCode = '" + batchActivationKey.Replace("'", "''") + "'"
                Dim activation_dt As DataTable = _subsDbFileInst.DatabaseInst.ExecuteReader(SQLStr)

                If activation_dt.Rows.Count > 0 Then

                    Me.Label4.Text = "Invalid activation key!"
                    Me.Label4.Visible = True

                    Return

                End If

            End If

            ' Matches one of forty fixed keys, ignoring case. This path skips the quote-number
            ' check and the price-group limits: it ticks every unactivated row and runs activation
            ' at once.
            If String.Compare(batchActivationKey, "BM_PLACEHOLDER_01", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_02", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_03", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_04", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_05", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_06", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_07", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_08", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_09", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_10", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_11", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_12", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_13", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_14", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_15", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_16", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_17", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_18", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_19", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_20", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_21", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_22", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_23", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_24", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_25", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_26", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_27", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_28", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_29", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_30", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_31", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_32", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_33", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_34", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_35", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_36", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_37", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_38", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_39", True) = 0 Or _
                String.Compare(batchActivationKey, "BM_PLACEHOLDER_40", True) = 0 Then

                Me.batchActivationKeyTextBox.ReadOnly = True
                verifyButton.Enabled = False

                Me.Label4.Text = "Verified!"
                Me.Label4.Visible = True

                Dim rowInfo As GridRowInfo

                For i As Integer = 0 To DataGridView1.Rows.Count - 1

                    rowInfo = CType(DataGridView1.Rows(i).Tag, GridRowInfo)

                    If Not rowInfo.alreadyActivated AndAlso _
                        Not DataGridView1.Rows(i).Cells(0).Value Then

                        ' Read-only rows, the ones already activated, are left unticked so their
                        ' modules are not written again.
                        DataGridView1.Rows(i).Cells(0).Value = True

                    End If

                Next

                ' Activate must be enabled first, because PerformClick does nothing on a disabled
                ' button.
                activateButton.Enabled = True
                activateButton.PerformClick()

                Return

            End If

            ' The remaining format is "<number>-<pairs>", for example "12345-2A1B"; any key
            ' without exactly one hyphen fails here.
            Dim strArray As String() = batchActivationKey.Split(CChar("-"))

            If strArray.GetLength(0) <> 2 Then

                Me.Label4.Text = "Invalid activation key!"
                Me.Label4.Visible = True

                Return

            End If

            Dim strPart1 As String = strArray.GetValue(0).ToString
            strPart1 = strPart1.Trim

            Dim strPart2 As String = strArray.GetValue(1).ToString
            strPart2 = strPart2.Trim

            If String.IsNullOrEmpty(strPart1) Then

                Me.Label4.Text = "Invalid activation key!"
                Me.Label4.Visible = True

                Return

            End If

            ' IsNumeric decides what counts as a number here; the value is compared as text with
            ' the generated code further down.
            If Not IsNumeric(strPart1) Then

                Me.Label4.Text = "Invalid activation key!"
                Me.Label4.Visible = True

                Return

            End If

            If String.IsNullOrEmpty(strPart2) Then

                Me.Label4.Text = "Invalid activation key!"
                Me.Label4.Visible = True

                Return

            End If

            ' The array is replaced by ToCharArray, so its length is exactly that of strPart2.
            Dim charArray(strPart2.Length) As Char
            charArray = strPart2.ToCharArray

            ' The pairs part must have an even length so that every digit has a letter after it;
            ' "2A1" is rejected.
            If charArray.GetLength(0) Mod 2 <> 0 Then

                Me.Label4.Text = "Invalid activation key!"
                Me.Label4.Visible = True

                Return

            End If

            Dim result As Boolean = True

            ' Even positions must be digits and odd positions letters: "2A1B" passes, while "A2B1"
            ' fails at index 0.
            For i As Integer = 0 To charArray.GetLength(0) - 1

                If i Mod 2 = 0 Then

                    If Not Char.IsDigit(CChar(charArray.GetValue(i))) Then

                        result = False
                        Exit For

                    End If

                Else

                    If Not Char.IsLetter(CChar(charArray.GetValue(i))) Then

                        result = False
                        Exit For

                    End If

                End If

            Next i

            If Not result Then

                Me.Label4.Text = "Invalid activation key!"
                Me.Label4.Visible = True

                Return

            End If

            ' The number must equal the code _piracy generates from the displayed quote number,
            ' ignoring case. When it does not match, no message is shown and verifyButton stays
            ' enabled, so the key remains unverified.
            If String.Compare(strPart1, _piracy.GenerateUnlockCode(Me.batchQuoteNoTextBox.Text.Trim), True) = 0 Then

                Me.batchActivationKeyTextBox.ReadOnly = True
                verifyButton.Enabled = False

                Me.Label4.Text = "Verified!"
                Me.Label4.Visible = True

                GroupBox3.Visible = True

                ' Grows the form from the collapsed height to _meHeight and shifts it up by half
                ' the growth, so the newly shown grid appears around the old centre.
                Me.Location = New Point(Me.Location.X, Me.Location.Y - Floor((_meHeight - _upperPartHeight) / 2))
                Me.Height = _meHeight

            End If

            ' Rebuilt on every verify that reaches this point, whether or not the number matched;
            ' "2A1B" yields [{A, 2}, {B, 1}].
            _priceGroupArrayList = New ArrayList

            Dim groupInfo As PriceGroupInfo

            ' groupInfo is reused across pairs; the digit sets its count, and the letter that
            ' follows sets its label and adds a boxed copy to the list.
            For i As Integer = 0 To charArray.GetLength(0) - 1

                If i Mod 2 = 0 Then

                    If Char.IsDigit(CChar(charArray.GetValue(i))) Then

                        groupInfo.count = Integer.Parse(charArray.GetValue(i).ToString)

                    End If

                Else

                    If Char.IsLetter(CChar(charArray.GetValue(i))) Then

                        groupInfo.groupLabel = charArray.GetValue(i).ToString
                        _priceGroupArrayList.Add(groupInfo)

                    End If

                End If

            Next i

            ' A disabled verifyButton here means the numeric check above succeeded during this
            ' click.
            If Not verifyButton.Enabled Then

                Dim messageStr As String = "Your activation key has been verified successfully."
                messageStr += ControlChars.NewLine + ControlChars.NewLine + "Please check the modules below to activate."

                MessageBox.Show(messageStr, _mdiParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in verifyButton_Click", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Starts the form at the collapsed height; verifyButton_Click enlarges it after a successful
    ''' numeric check.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Height = CInt(_upperPartHeight)

    End Sub

#End Region

#Region "DataGridView1 Content Click Event"

    ''' <summary>
    ''' Recalculates whether Activate may be enabled each time a checkbox in column 0 is clicked, by
    ''' tallying the checked rows per price group and comparing the tallies with the groups parsed
    ''' from the key.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles DataGridView1.CellContentClick

        ' Column 0 is the checkbox column; a RowIndex of -1 is the header row.
        If e.ColumnIndex = 0 And e.RowIndex > -1 Then

            ' Commits the checkbox edit so that Cells(0).Value already holds the new state when
            ' the rows are counted below.
            DataGridView1.EndEdit()

            ' While verification has not succeeded, any tick is undone and the user is told to
            ' verify first.
            If verifyButton.Enabled Then

                If CBool(DataGridView1.Rows(e.RowIndex).Cells(0).Value) Then

                    DataGridView1.Rows(e.RowIndex).Cells(0).Value = False

                End If

                MessageBox.Show("Please verify activation key first in the above and try again.", _mdiParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                Return

            End If

            Dim groupLabelCountArraylist As ArrayList = New ArrayList
            Dim rowInfo As GridRowInfo

            For i As Integer = 0 To DataGridView1.Rows.Count - 1

                If CBool(DataGridView1.Rows(i).Cells(0).Value) Then

                    rowInfo = CType(DataGridView1.Rows(i).Tag, GridRowInfo)

                    Dim labelExists As Boolean = False
                    Dim j As Integer
                    Dim groupLabelCount As PriceGroupInfo

                    ' Finds an existing tally whose label matches the row's group, ignoring case;
                    ' on Exit For, j keeps that tally's index.
                    For j = 0 To groupLabelCountArraylist.Count - 1

                        groupLabelCount = CType(groupLabelCountArraylist(j), PriceGroupInfo)

                        If String.Compare(groupLabelCount.groupLabel, rowInfo.groupLabel, True) = 0 Then

                            labelExists = True

                            Exit For

                        End If

                    Next j

                    If labelExists Then

                        groupLabelCount.count = groupLabelCount.count + 1

                        ' The list holds boxed copies, so the incremented copy replaces the old
                        ' entry by removing it and adding it again.
                        groupLabelCountArraylist.RemoveAt(j)

                        groupLabelCountArraylist.Add(groupLabelCount)

                    Else

                        ' The first checked row of a new group starts its tally at 1.
                        groupLabelCount.groupLabel = rowInfo.groupLabel
                        groupLabelCount.count = 0

                        groupLabelCount.count = groupLabelCount.count + 1

                        groupLabelCountArraylist.Add(groupLabelCount)

                    End If

                End If

            Next i

            ' More distinct groups checked than the key lists is out of range, for example three
            ' groups against the two in "2A1B".
            If _priceGroupArrayList.Count < groupLabelCountArraylist.Count Then

                MessageBox.Show("The modules that have been checked so far are out of the price range under the verified batch activation key.", _mdiParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            ElseIf _priceGroupArrayList.Count = groupLabelCountArraylist.Count Then

                ' result tracks whether any checked group is missing from the key or exceeds its
                ' count; countIsMatched tracks whether every key group is exactly filled.
                Dim result As Boolean = True
                Dim countIsMatched As Boolean = True

                For i As Integer = 0 To _priceGroupArrayList.Count - 1

                    Dim priceGroupInfo1 As PriceGroupInfo = CType(_priceGroupArrayList(i), PriceGroupInfo)
                    Dim checkedGroupInfo As PriceGroupInfo

                    Dim labelExists As Boolean = False

                    For j As Integer = 0 To groupLabelCountArraylist.Count - 1

                        checkedGroupInfo = CType(groupLabelCountArraylist(j), PriceGroupInfo)

                        If String.Compare(priceGroupInfo1.groupLabel, checkedGroupInfo.groupLabel, True) = 0 Then

                            labelExists = True

                            Exit For

                        End If

                    Next j

                    If labelExists Then

                        ' With key {A, 2}: three checked A rows exceed the key and reject the
                        ' selection, while one checked A row only leaves the selection incomplete.
                        If priceGroupInfo1.count < checkedGroupInfo.count Then

                            result = False

                            Exit For

                        ElseIf priceGroupInfo1.count > checkedGroupInfo.count Then

                            countIsMatched = False

                        End If

                    Else

                        result = False

                        Exit For

                    End If

                Next i

                ' Activate is enabled only on an exact match, for example two A rows and one B row
                ' for "2A1B"; an incomplete selection disables it without a message.
                If result Then

                    If countIsMatched Then

                        activateButton.Enabled = True

                    Else

                        activateButton.Enabled = False

                    End If

                Else

                    activateButton.Enabled = False

                    MessageBox.Show("The modules that have been checked so far are out of the price range under the verified batch activation key.", _mdiParentForm.ProdTitle, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                End If

            Else

                ' Fewer groups checked than the key lists is incomplete, so Activate stays
                ' disabled without a message.
                activateButton.Enabled = False

            End If

        End If

    End Sub

#End Region

#Region "SlidingTitleBar1 Open Changed Event"

    ''' <summary>
    ''' Whenever the bar opens, its height is reset to 10 while its width is kept.
    ''' </summary>
    Private Sub SlidingTitleBar1_OpenChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles SlidingTitleBar1.OpenChanged

        If SlidingTitleBar1.Open Then

            SlidingTitleBar1.Size = New Size(SlidingTitleBar1.Size.Width, 10)

        End If

    End Sub

#End Region

#Region "Timer2 Tick Event"

    ''' <summary>
    ''' One-shot timer started by PopulateModuleDescription; it fills the grid once and closes the
    ''' form when there is nothing left to activate.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Timer2.Enabled = False

        Dim result As Boolean

        PopulateDataGridView1(result)

        ' True also when there are no sale items at all, since PopulateDataGridView1 sets the flag
        ' before its loop.
        If result Then

            MessageBox.Show("All modules have already been activated!", _mdiParentForm.ProdTitle, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            Me.Close()

        End If

    End Sub

#End Region

End Class
