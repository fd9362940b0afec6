''' <summary>
''' Usage order: construct with the project file instance, then set pForm, ImageList and
''' InitTabPageIndex before the form is shown, because Load reads the parent form's activation data
''' and the image list. Nothing is written to the database until Generate/OK is clicked. The only
''' exception is the column upgrade LoadMRTFList may run while loading.
''' </summary>
Public Class frmReportGenWizard
    'This wizard screen defines the header, footer and page number settings (HDRFTRPgNum table)
    'and which master report templates are included in the report, and in which order.
#Region "member variables"
    ''' <summary>
    ''' Supplies DatabaseInst, through which every query and update runs and from which the OLE DB
    ''' connection is taken.
    ''' </summary>
    Private m_IMDFileInst As clsIMDFile
    Private m_ImageList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Taken from DatabaseInst and opened in LoadMRTFList. It stays open for the form's lifetime,
    ''' including the Update in GenRepButton_Click, until FormClosing closes it.
    ''' </summary>
    Private m_AccessConnection As OleDb.OleDbConnection
    ''' <summary>
    ''' Adapter over all of MasterRTFContent; its command builder supplies the commands that write
    ''' back the Included and FileOrder edits.
    ''' </summary>
    Private m_MRTFConAdapter As System.Data.OleDb.OleDbDataAdapter
    Private m_dtSet As System.Data.DataSet
    ''' <summary>
    ''' In-memory copy of MasterRTFContent. List items point into it through the FileID in their
    ''' Tag, and Up/Down and Generate edit its rows before a single Update call.
    ''' </summary>
    Private m_dtMRTFConTable As System.Data.DataTable
    Private m_pForm As frmMain
    Private m_MDIParent1Form As MDIParent1
    ''' <summary>
    ''' Header format index as loaded, after any clamping; in the demo edition any later selection
    ''' is reset to it.
    ''' </summary>
    Private m_HComboBoxSelIndex As Integer
    ''' <summary>
    ''' Footer format index as loaded, after any clamping; the demo edition resets footer selections
    ''' to it.
    ''' </summary>
    Private m_FComboBoxSelIndex As Integer
    ''' <summary>
    ''' Stays False through Load, so the values set while loading are not treated as user edits by
    ''' the demo checks; Timer1 sets it on its first tick.
    ''' </summary>
    Private m_IsFormLoaded As Boolean
#End Region
#Region "Events"
    ''' <summary>
    ''' Raised by the title page button with "Title.rtf" and False; the handler decides what to
    ''' open, and this form closes right after raising it.
    ''' </summary>
    Public Event OpenEditMRTF(ByVal MRTFFileName As String, ByVal IsFromImportMaster As Boolean)
#End Region
#Region "Property Procedures"
    ''' <summary>
    ''' The given form's MdiParent must be an MDIParent1, or DirectCast throws. The parent supplies
    ''' ProdTitle for message captions and ActivationInst for the edition check in
    ''' LoadHDRFTRFromINIConfig.
    ''' </summary>
    Public WriteOnly Property pForm() As frmMain
        Set(ByVal Value As frmMain)
            m_pForm = Value
            m_MDIParent1Form = DirectCast(m_pForm.MdiParent, MDIParent1)
        End Set
    End Property
    ''' <summary>
    ''' Must be set before Load, which assigns it as the list's SmallImageList; every template item
    ''' uses image index 6 from it.
    ''' </summary>
    Public WriteOnly Property ImageList() As System.Windows.Forms.ImageList
        Set(ByVal Value As System.Windows.Forms.ImageList)
            m_ImageList = Value
        End Set
    End Property
    ''' <summary>
    ''' -1 gives the full wizard, 0 only the header/footer page, 1 only the template page. Values 0
    ''' and 1 hide Back and Next and rename Generate to OK, since only one page is used. Any other
    ''' value changes only the title button.
    ''' </summary>
    Public WriteOnly Property InitTabPageIndex() As Integer
        Set(ByVal Value As Integer)
            Select Case Value
                Case -1 'Show all tab pages, no button is hide.
                    ' Caption comes from the Singular column of the 'Report' term, so if that
                    ' reads "Report" the title is "Report Generation Wizard"; Select(...)(0)
                    ' throws if there is no such row.
                    Me.Text = TerminologyDtTable.Select("Term = 'Report'")(0).Item("Singular").ToString & " Generation Wizard"
                    Me.TabControl1.SelectedIndex = 0
                Case 0
                    Me.Text = "Header/Footer"
                    Me.TabControl1.SelectedIndex = 0
                    Me.BackButton.Visible = False
                    Me.NextButton.Visible = False
                    Me.GenRepButton.Text = "OK"
                Case 1
                    Me.Text = TerminologyDtTable.Select("Term = 'Report'")(0).Item("Singular").ToString & " Configuration"
                    Me.TabControl1.SelectedIndex = 1
                    Me.BackButton.Visible = False
                    Me.NextButton.Visible = False
                    Me.GenRepButton.Text = "OK"
            End Select
            ' Hidden for every value, -1 included.
            Me.EdTitleButton.Visible = False
        End Set
    End Property
#End Region
#Region "Private Procedures"
    ''' <summary>
    ''' Only page 0 has a next page; on page 1 the click does nothing.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        Select Case Me.TabControl1.SelectedIndex
            Case 0
                Me.TabControl1.SelectedIndex = 1
        End Select
    End Sub
    ''' <summary>
    ''' A checked header or footer needs non-blank text after trimming. For example, "   " with the
    ''' box checked shows the message and returns before anything is saved.
    ''' </summary>
    Private Sub GenRepButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenRepButton.Click
        If (Me.HDRCheckBox.Checked AndAlso String.IsNullOrEmpty(Trim(Me.HDRTextBox.Text))) Then
            MessageBox.Show("Header text is blank." & vbNewLine & "Please, type for header." _
            , m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If (Me.FTRCheckBox.Checked AndAlso String.IsNullOrEmpty(Trim(Me.FTRTextBox.Text))) Then
            MessageBox.Show("Footer text is blank." & vbNewLine & "Please, type for footer." _
            , m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        'Save data in MDB
        SaveHDRFTRToINIConfig()

        Dim lvItem As ListViewItem
        Dim drFile As System.Data.DataRow
        Dim dr As System.Data.DataRow()
        Dim index As Integer
        Dim FileID As Integer

        ' Copies each listed template's check state into its row, found by the FileID held in the
        ' item's Tag. Hidden templates are not listed, so their Included value stays as stored.
        For index = 0 To Me.MasterRTFListView.Items.Count - 1
            lvItem = Me.MasterRTFListView.Items.Item(index)
            FileID = CInt(lvItem.Tag)
            dr = Me.m_dtMRTFConTable.Select("FileID = " & FileID)
            drFile = dr(0)
            If lvItem.Checked Then
                drFile.Item("Included") = 1
            Else
                drFile.Item("Included") = 0
            End If
        Next index
        ' One Update sends these Included values together with any FileOrder changes made by
        ' Up/Down. Until then those edits exist only in m_dtMRTFConTable.
        Me.m_MRTFConAdapter.Update(Me.m_dtSet, "MasterRTFContent")
        Me.Close()
    End Sub
    Private Sub CancellButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancellButton.Click
        ' Closes without calling Update or SaveHDRFTRToINIConfig, so reordering, check changes and
        ' header/footer edits are all dropped.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keeps Back and Next in step with the page, whether it changed by button, by tab click or
    ''' through InitTabPageIndex.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        Try
            Select Case Me.TabControl1.SelectedIndex
                Case 0
                    Me.BackButton.Enabled = False
                    Me.NextButton.Enabled = True
                Case 1
                    Me.BackButton.Enabled = True
                    Me.NextButton.Enabled = False
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TabControl1_SelectionChanged", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Reverse of NextButton_Click: only page 1 has a previous page.
    ''' </summary>
    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        Select Case Me.TabControl1.SelectedIndex
            Case 1
                Me.TabControl1.SelectedIndex = 0
        End Select
    End Sub
    Private Sub frmReportGenWizard_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.m_AccessConnection.State <> ConnectionState.Closed Then
            Me.m_AccessConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Order matters: settings and the template list load first, then Timer1 starts. Only its tick
    ''' sets m_IsFormLoaded, so checkbox and combo box changes made while loading pass the demo
    ''' checks.
    ''' </summary>
    Private Sub frmReportGenWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.TabPage3.Title = TerminologyDtTable.Select("Term = 'Report'")(0).Item("Singular").ToString & " Templates"

        Me.LoadHDRFTRFromINIConfig()
        'Load MRTF listview

        Me.MasterRTFListView.View = View.Details
        Me.MasterRTFListView.SmallImageList = m_ImageList
        Me.MasterRTFListView.MultiSelect = False
        Me.MasterRTFListView.CheckBoxes = True
        ' One unlabeled column, 282 wide, showing each template's SecGroup text.
        Me.MasterRTFListView.Columns.Add("", 282, HorizontalAlignment.Left)
        Me.MasterRTFListView.HeaderStyle = ColumnHeaderStyle.None
        LoadMRTFList()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Reads HDRFTRPgNum sorted by ID and uses rows by position: first header, second footer, third
    ''' page number, matching IDs 1, 2 and 3 in SaveHDRFTRToINIConfig. With fewer than three rows an
    ''' exception is raised, the catch reports it, and the remaining settings are not loaded.
    ''' </summary>
    Private Sub LoadHDRFTRFromINIConfig()
        Try
            Dim dt As DataTable = Me.m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM HDRFTRPgNum ORDER BY ID ASC")
            Dim dr As DataRow = dt.Rows(0)
            If CBool(dr.Item("InsChecked")) Then
                Me.HDRCheckBox.Checked = True
            Else
                Me.HDRCheckBox.Checked = False
            End If
            Me.HDRTextBox.Text = CStr(dr.Item("InsText"))
            With Me.HeaderComboBox
                .Items.Clear()
                ' Consultant editions get five format choices (client and consultant names); other
                ' editions get three (company names). IsNewPiracy decides whether the edition
                ' comes from the activation instance or from MyAppInfo.
                If IsNewPiracy Then
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Or _
                    m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantUser Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")
                    End If
                Else
                    If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")
                    End If
                End If
                ' As with the footer, a stored 3 or 4 is shown as 2 when only three entries exist.
                If .Items.Count = 3 AndAlso CInt(dr.Item("CompanyFormat")) > 2 Then
                    .SelectedIndex = 2
                    Me.m_HComboBoxSelIndex = 2
                Else
                    .SelectedIndex = CInt(dr.Item("CompanyFormat"))
                    Me.m_HComboBoxSelIndex = CInt(dr.Item("CompanyFormat"))
                End If
            End With
            dr = dt.Rows(1)
            If CBool(dr.Item("InsChecked")) Then
                Me.FTRCheckBox.Checked = True
            Else
                Me.FTRCheckBox.Checked = False
            End If
            Me.FTRTextBox.Text = CStr(dr.Item("InsText"))
            With Me.FooterComboBox
                .Items.Clear()
                If IsNewPiracy Then
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Or _
m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantUser Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")
                        .SelectedIndex = CInt(dr.Item("CompanyFormat"))
                        Me.m_FComboBoxSelIndex = CInt(dr.Item("CompanyFormat"))
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")
                        ' A stored 3 or 4 from a five-entry list becomes 2 in the three-entry list,
                        ' and 2 is then the index the demo edition reverts to.
                        If CInt(dr.Item("CompanyFormat")) > 2 Then
                            .SelectedIndex = 2
                            Me.m_FComboBoxSelIndex = 2
                        Else
                            .SelectedIndex = CInt(dr.Item("CompanyFormat"))
                            Me.m_FComboBoxSelIndex = CInt(dr.Item("CompanyFormat"))
                        End If
                    End If
                Else
                    If MyAppInfo.CurProdEdition = ProductEdition.Consultant Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")
                        .SelectedIndex = CInt(dr.Item("CompanyFormat"))
                        Me.m_FComboBoxSelIndex = CInt(dr.Item("CompanyFormat"))
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")
                        If CInt(dr.Item("CompanyFormat")) > 2 Then
                            .SelectedIndex = 2
                            Me.m_FComboBoxSelIndex = 2
                        Else
                            .SelectedIndex = CInt(dr.Item("CompanyFormat"))
                            Me.m_FComboBoxSelIndex = CInt(dr.Item("CompanyFormat"))
                        End If
                    End If
                End If
            End With
            dr = dt.Rows(2)
            If CBool(dr.Item("InsChecked")) Then
                Me.PgNumCheckBox.Checked = True
            Else
                Me.PgNumCheckBox.Checked = False
            End If
            ' Called directly to enable or disable the text and combo boxes to match the loaded
            ' check states. m_IsFormLoaded is still False, so the demo rule does not re-check
            ' anything.
            Me.HDRCheckBox_Click(Me, EventArgs.Empty)
            Me.FTRCheckBox_Click(Me, EventArgs.Empty)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadHDRFTRFromINIConfig", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The clsIMDFile is kept for all database access made by this form.
    ''' </summary>
    Public Sub New(ByVal IMDFileInst As clsIMDFile)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_IMDFileInst = IMDFileInst
    End Sub
    ''' <summary>
    ''' Click fires after the check state toggles, so Checked is the new state. Checking is always
    ''' allowed. Unchecking after load in the demo edition is undone, the main form's Timer2 is
    ''' enabled, and the header controls stay enabled.
    ''' </summary>
    Private Sub HDRCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HDRCheckBox.Click
        If HDRCheckBox.Checked Then
            HDRTextBox.Enabled = True
            HeaderComboBox.Enabled = True
        Else
            If Me.m_IsFormLoaded Then
                If IsDemoVersion Then
                    Me.HDRCheckBox.Checked = True
                    Me.m_pForm.Timer2.Enabled = True
                    Exit Sub
                End If
            End If
            HDRTextBox.Enabled = False
            HeaderComboBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule as HDRCheckBox_Click, applied to the footer text box and combo box.
    ''' </summary>
    Private Sub FTRCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTRCheckBox.Click
        If FTRCheckBox.Checked Then
            FTRTextBox.Enabled = True
            FooterComboBox.Enabled = True
        Else
            If Me.m_IsFormLoaded Then
                If IsDemoVersion Then
                    Me.FTRCheckBox.Checked = True
                    Me.m_pForm.Timer2.Enabled = True
                    Exit Sub
                End If
            End If
            FTRTextBox.Enabled = False
            FooterComboBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the header, footer and page number settings to rows with ID 1, 2 and 3, using one
    ''' UPDATE per step.
    ''' </summary>
    Private Sub SaveHDRFTRToINIConfig()
        Try
            Dim dt As System.Data.DataTable = Me.m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM HDRFTRPgNum ORDER BY ID ASC")
            If Me.HDRCheckBox.Checked Then
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsChecked = 1 WHERE ID = 1")
            Else
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsChecked = 0 WHERE ID = 1")
            End If
            ' Text is trimmed and single quotes are doubled so they stay inside the SQL literal;
            ' O'Neil is sent as 'O''Neil'. CompanyFormat stores the combo box index.
            Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsText = '" & Replace(Trim(Me.HDRTextBox.Text), "'", "''") & "', CompanyFormat = " & Me.HeaderComboBox.SelectedIndex & " WHERE ID = 1")
            If Me.FTRCheckBox.Checked Then
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsChecked = 1 WHERE ID = 2")
            Else
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsChecked = 0 WHERE ID = 2")
            End If
            Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsText = '" & Replace(Trim(Me.FTRTextBox.Text), "'", "''") & "', CompanyFormat = " & Me.FooterComboBox.SelectedIndex & " WHERE ID = 2")
            If Me.PgNumCheckBox.Checked Then
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsChecked = 1 WHERE ID = 3")
            Else
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE HDRFTRPgNum SET InsChecked = 0 WHERE ID = 3")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SaveHDRFTRToINIConfig", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Adds missing columns to MasterRTFContent, loads the table into m_dtSet through the adapter,
    ''' then lists the non-hidden templates in FileOrder order.
    ''' </summary>
    Private Sub LoadMRTFList()

        Try
            Dim AddSecGroup As Boolean = False
            ' A newly added SecGroup column is filled with "Group 1", "Group 2", and so on, in the
            ' order SELECT returns the rows; three rows become Group 1 to Group 3.
            If Not Me.m_IMDFileInst.DatabaseInst.DoesFieldExist("MasterRTFContent", "SecGroup") Then
                AddSecGroup = True
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE MasterRTFContent ADD SecGroup TEXT(100)")
            End If
            If Not Me.m_IMDFileInst.DatabaseInst.DoesFieldExist("MasterRTFContent", "Hidden") Then
                ' The new Hidden column starts empty; the loop below treats a null Hidden as 0,
                ' meaning visible.
                Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE MasterRTFContent ADD Hidden INTEGER")
            End If
            If AddSecGroup Then
                'SecGroup for each report templates
                Dim dt As System.Data.DataTable = Me.m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent")
                For rowIndex As Integer = 0 To dt.Rows.Count - 1
                    Me.m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE MasterRTFContent SET SecGroup = " & "'" & "Group " & (rowIndex + 1).ToString & "'" & _
                     " WHERE FileID = " & dt.Rows(rowIndex).Item("FileID"))
                Next rowIndex
            End If

            m_dtSet = New System.Data.DataSet
            m_AccessConnection = Me.m_IMDFileInst.DatabaseInst.Connection
            m_AccessConnection.Open()
            m_MRTFConAdapter = New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM MasterRTFContent", m_AccessConnection)
            ' The builder is not referenced again; it attaches to m_MRTFConAdapter and produces
            ' the commands that Update runs.
            Dim sqlcmdbldr As New System.Data.OleDb.OleDbCommandBuilder(m_MRTFConAdapter)
            ' FillSchema brings in the key information the command builder needs and names the
            ' table "Table". Renaming it to MasterRTFContent makes Fill and the later Update use
            ' this same table.
            m_MRTFConAdapter.FillSchema(m_dtSet, SchemaType.Source)
            m_dtMRTFConTable = m_dtSet.Tables("Table")
            m_dtMRTFConTable.TableName = "MasterRTFContent"
            m_MRTFConAdapter.Fill(m_dtSet, "MasterRTFContent")

            Me.MasterRTFListView.Items.Clear()
            'sort ascending by FileOrder field 
            Dim dr As System.Data.DataRow()
            ' An empty filter string selects every row.
            dr = m_dtMRTFConTable.Select("", "FileOrder ASC")
            Dim drFile As System.Data.DataRow
            Dim index As Integer
            Dim isHidden As Integer
            Dim lvItem As ListViewItem
            For index = 0 To dr.GetUpperBound(0)
                drFile = dr(index)
                If Not IsDBNull(drFile.Item("Hidden")) Then
                    isHidden = CInt(drFile.Item("Hidden"))
                Else
                    isHidden = 0
                End If
                If isHidden = 0 Then 'Show only report template which isn't hidden mode.
                    ' Item text is the SecGroup name, with image 6 from m_ImageList. The Tag set
                    ' below holds FileID, the only link back to the row.
                    lvItem = Me.MasterRTFListView.Items.Add(CStr(drFile.Item("SecGroup")), 6)
                    If CBool(drFile.Item("Included")) Then
                        lvItem.Checked = True
                    Else
                        lvItem.Checked = False
                    End If
                    lvItem.Tag = drFile.Item("FileID")
                End If
            Next index
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadMRTFList", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' In the demo edition every key is swallowed, even before loading finishes; unlike the
    ''' checkboxes, this has no m_IsFormLoaded check.
    ''' </summary>
    Private Sub HDRTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HDRTextBox.KeyDown
        If IsDemoVersion Then
            e.SuppressKeyPress = True
            m_pForm.Timer2.Enabled = True
        End If
    End Sub
    Private Sub FTRTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FTRTextBox.KeyDown
        If IsDemoVersion Then
            e.SuppressKeyPress = True
            m_pForm.Timer2.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' In the demo edition a user's choice is reset to the loaded index. That reset raises this
    ''' event again, and the nested call sets the same stored index.
    ''' </summary>
    Private Sub HeaderComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeaderComboBox.SelectedIndexChanged
        If Me.m_IsFormLoaded Then
            If IsDemoVersion Then
                Me.HeaderComboBox.SelectedIndex = Me.m_HComboBoxSelIndex
                Me.m_pForm.Timer2.Enabled = True
            End If
        End If
    End Sub
    Private Sub FooterComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FooterComboBox.SelectedIndexChanged
        If Me.m_IsFormLoaded Then
            If IsDemoVersion Then
                Me.FooterComboBox.SelectedIndex = Me.m_FComboBoxSelIndex
                Me.m_pForm.Timer2.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs once: the first tick after Load, at the Timer's default interval since none is set,
    ''' stops the timer and marks loading as finished.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.m_IsFormLoaded = True
    End Sub
    ''' <summary>
    ''' Only unchecking is guarded; as with the header and footer, after load in the demo edition it
    ''' is undone and Timer2 is enabled.
    ''' </summary>
    Private Sub PgNumCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PgNumCheckBox.Click
        If Not PgNumCheckBox.Checked Then
            If Me.m_IsFormLoaded Then
                If IsDemoVersion Then
                    Me.PgNumCheckBox.Checked = True
                    Me.m_pForm.Timer2.Enabled = True
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every InitTabPageIndex value hides this button, so it can be clicked only if that property
    ''' is never set.
    ''' </summary>
    Private Sub EdTitleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EdTitleButton.Click
        RaiseEvent OpenEditMRTF("Title.rtf", False)
        Me.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Moves the selected template one place up, then renumbers FileOrder as 1..n in list order.
    ''' For example, [A, B, C] with C selected becomes [A, C, B] with orders 1, 2, 3. The top item
    ''' stays put. Hidden templates keep their old FileOrder, and nothing is written until
    ''' Generate/OK.
    ''' </summary>
    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        Try
            If Me.MasterRTFListView.SelectedItems.Count > 0 Then
                Dim lvItem As ListViewItem = Me.MasterRTFListView.SelectedItems(0)
                ' MultiSelect is off, so the first selected index is the only one.
                Dim index As Integer = Me.MasterRTFListView.SelectedIndices.Item(0)
                Dim LoopIndex As Integer = index - 1
                If LoopIndex < 0 Then Exit Sub
                Me.MasterRTFListView.Items.RemoveAt(index)
                lvItem = Me.MasterRTFListView.Items.Insert(LoopIndex, lvItem)
                lvItem.Selected = True
                Dim lvFileItem As ListViewItem
                Dim drFile As System.Data.DataRow
                Dim dr As System.Data.DataRow()
                Dim loop_index As Integer
                Dim FileID As Integer
                For loop_index = 0 To Me.MasterRTFListView.Items.Count - 1
                    lvFileItem = Me.MasterRTFListView.Items.Item(loop_index)
                    FileID = CInt(lvFileItem.Tag)
                    dr = Me.m_dtMRTFConTable.Select("FileID = " & FileID)
                    drFile = dr(0)
                    drFile.Item("FileOrder") = loop_index + 1
                Next loop_index
                'ensure that the user can see what was selected.
                Me.MasterRTFListView.Focus()
            Else
                MessageBox.Show("Please select one of the report templates on the left you would like to move up.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of UpButton_Click. For example, [A, B, C] with A selected becomes [B, A, C] with
    ''' orders 1, 2, 3, and the last item stays put.
    ''' </summary>
    Private Sub DownButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DownButton.Click
        Try
            If Me.MasterRTFListView.SelectedItems.Count > 0 Then
                Dim lvItem As ListViewItem = Me.MasterRTFListView.SelectedItems(0)
                Dim index As Integer = Me.MasterRTFListView.SelectedIndices.Item(0)
                Dim LoopIndex As Integer = index + 1
                If LoopIndex > Me.MasterRTFListView.Items.Count - 1 Then Exit Sub
                Me.MasterRTFListView.Items.RemoveAt(index)
                lvItem = Me.MasterRTFListView.Items.Insert(LoopIndex, lvItem)
                lvItem.Selected = True
                Dim lvFileItem As ListViewItem
                Dim drFile As System.Data.DataRow
                Dim dr As System.Data.DataRow()
                Dim loop_index As Integer
                Dim FileID As Integer
                For loop_index = 0 To Me.MasterRTFListView.Items.Count - 1
                    lvFileItem = Me.MasterRTFListView.Items.Item(loop_index)
                    FileID = CInt(lvFileItem.Tag)
                    dr = Me.m_dtMRTFConTable.Select("FileID = " & FileID)
                    drFile = dr(0)
                    drFile.Item("FileOrder") = loop_index + 1
                Next loop_index
                'ensure that the user can see what was selected.
                Me.MasterRTFListView.Focus()
            Else
                MessageBox.Show("Please select one of the report templates on the left you would like to move down.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DownButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
