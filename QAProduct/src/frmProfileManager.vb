''' <summary>
''' Manages profiles in the project database, which it reaches through
''' pForm.IMDFileInst.DatabaseInst, so the caller must set pForm before the form loads. Load brings
''' the schema up to date first. It then sets up three helper objects (clsProfile, clsRTF and
''' clsHDRFTRPageNum) and the tree-view helper on IMDFileInst. After that, each event handler writes
''' the user's change straight to the per-profile tables TreeNodesInst, MasterRTFContentInst,
''' HDRFTRPgNumInst and Profile. Two selections are kept apart: m_SelProfileID follows
''' ProfileListView on the Profile page, while m_SelProfileIDByComboBox follows ProfileComboBox and
''' keys every edit on the Details page. Any handler that starts Timer1 makes the Close button
''' return OK instead of Cancel once the timer ticks.
''' </summary>
Public Class frmProfileManager
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region " Declaration and Implementation of Properties "

    ''' <summary>
    ''' Set in the Finally block of the Load handler, so it is True even when loading failed. Until
    ''' then TabControl1_SelectionChanged ignores every tab change raised before Load ends.
    ''' </summary>
    Private m_IsFormLoaded As Boolean

    ''' <summary>
    ''' Set on the first activation, so the page reset in the Activated handler runs only once.
    ''' </summary>
    Private m_IsFormActivated As Boolean

    ''' <summary>
    ''' Owning main form. Every database call in this form goes through its
    ''' IMDFileInst.DatabaseInst, so it has to be assigned through pForm before the form is shown.
    ''' </summary>
    Private m_pForm As frmMain

    ''' <summary>
    ''' Taken from m_pForm.MdiParent when pForm is set. Here only its ProdTitle is read, as the
    ''' caption of information and question boxes.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    ''' <summary>
    ''' ProfileID of the item selected in ProfileListView, read from the item's Tag. It is 0 when
    ''' nothing is selected. The default, hidden and rename actions on the Profile page act on this
    ''' ID.
    ''' </summary>
    Private m_SelProfileID As Integer

    ''' <summary>
    ''' Name of the selected ProfileListView item. Opening the Details page selects the
    ''' ProfileComboBox entry with this text, which carries the Profile-page choice over to the
    ''' Details page.
    ''' </summary>
    Private m_SelProfileText As String

    ''' <summary>
    ''' ProfileID of the profile chosen in ProfileComboBox, looked up by name. Every Details-page
    ''' handler (groups, nodes, sections, header and footer, description) keys its queries on it. It
    ''' stays 0 until a profile is chosen there, which saveDescButton_Click checks.
    ''' </summary>
    Private m_SelProfileIDByComboBox As Integer

    ''' <summary>
    ''' Helper for the profile list and combo box. Load creates it and hands it this form through
    ''' ProfileManagerForm before calling any of its methods.
    ''' </summary>
    Private m_ProfileInst As clsProfile

    ''' <summary>
    ''' Helper for the master document section list. Load builds it from the main form's
    ''' IMDFileInst.
    ''' </summary>
    Private m_RTFInst As clsRTF

    ''' <summary>
    ''' Result handed back by the Close button. Load sets it to Cancel and only Timer1_Tick raises
    ''' it to OK, so it records whether a change was started while the dialog was open.
    ''' </summary>
    Private m_DlgRslt As DialogResult

    ''' <summary>
    ''' Helper that fills and saves the Header/Footer page. Each save call passes
    ''' m_SelProfileIDByComboBox as the target profile.
    ''' </summary>
    Private m_HDRFTRPgNumInst As clsHDRFTRPageNum

    Private m_Counter As Integer

    ''' <summary>
    ''' Exposes the ProfileListView selection to callers. Inside the form it is updated only in
    ''' ProfileListView_SelectedIndexChanged.
    ''' </summary>
    Public Property SelProfileID() As Integer
        Get
            Return m_SelProfileID
        End Get
        Set(ByVal Value As Integer)
            m_SelProfileID = Value
        End Set
    End Property

    ''' <summary>
    ''' Name that goes with SelProfileID. It is used to pick the same profile in ProfileComboBox
    ''' when the Details page opens.
    ''' </summary>
    Public Property SelProfileText() As String
        Get
            Return m_SelProfileText
        End Get
        Set(ByVal Value As String)
            m_SelProfileText = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the Details-page profile ID. Setting it from outside neither changes ProfileComboBox
    ''' nor refreshes any list.
    ''' </summary>
    Public Property SelProfileIDByComboBox() As Integer
        Get
            Return m_SelProfileIDByComboBox
        End Get
        Set(ByVal Value As Integer)
            m_SelProfileIDByComboBox = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this also caches the main form's MDI parent. The main form must therefore already
    ''' have its MdiParent assigned, and assigning Nothing fails when MdiParent is read.
    ''' </summary>
    Public Property pForm() As frmMain
        Get
            Return m_pForm
        End Get
        Set(ByVal Value As frmMain)
            m_pForm = Value
            ' MdiParent is typed as Form, so this line converts it to MDIParent1 and throws if the
            ' parent is a different form type.
            m_MDIParent1Form = Me.m_pForm.MdiParent
        End Set
    End Property

    ''' <summary>
    ''' Read-only. Its value changes only when pForm is set.
    ''' </summary>
    Public ReadOnly Property MDIParent1Form() As MDIParent1
        Get
            Return m_MDIParent1Form
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Because this button's DialogResult is Cancel, the form's DialogResult is already Cancel when
    ''' Click runs, and this assignment overrides it with m_DlgRslt. Pressing Escape reaches the
    ''' same handler, because the form's CancelButton is this button.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.DialogResult = m_DlgRslt
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every activation, including when the user returns to the dialog from another window.
    ''' Only on the first activation is the view reset to the Profile page and the TreeView sub-page.
    ''' </summary>
    Private Sub frmProfileManager_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Me.m_IsFormActivated = False Then
            Me.m_IsFormActivated = True
            ' Selecting page 2 first makes the move to page 0 a real change.
            ' TabControl1_SelectionChanged then runs and sets the tool-strip button states even when
            ' page 0 was already showing.
            Me.TabControl1.SelectedIndex = 2
            Me.TabControl1.SelectedIndex = 0
            Me.TabControl2.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Brings the database schema up to date before anything reads it, then creates the helpers and
    ''' fills the lists. The order matters: the Profile table must exist and have its new columns
    ''' before header/footer rows are seeded from it and before the profile list is refreshed.
    ''' </summary>
    Private Sub frmProfileManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Me.Text = "Profile Manager"

            ' Tab headers are never shown. The Profile and Details tool-strip buttons and a double
            ' click on ProfileListView are the only ways to change page.
            Me.TabControl1.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.HideAlways
            ' The progress bar is shown only while AddNewProfButton_Click fills the tables for a
            ' new profile.
            Me.ProgressBar1.Visible = False

            '---> Create Profile table, if it doesn't exist.
            If Me.m_pForm.IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") = False Then
                ' Older project files are upgraded in place: each missing table or column is added
                ' the first time the dialog opens, so later code can assume it exists.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [Profile] (ProfileID INTEGER NOT NULL PRIMARY KEY, ProfileName TEXT(50), ProfileOrder INTEGER, DefaultProfile BIT)")
            End If
            '---> Update Profile table if it does not have new fields.
            If Me.m_pForm.IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "Hidden") = False Then
                ' A column added by ALTER TABLE starts out empty (NULL) on the profiles that
                ' already exist.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD Hidden BIT")
            End If
            ' Of the two columns added here, this form only reads SaleItemID, in
            ' RemoveProfButton_Click, where it decides whether the linked sale item is deleted.
            If Me.m_pForm.IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "UniqueID") = False Then
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD UniqueID TEXT(100)")
            End If
            If Me.m_pForm.IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "SaleItemID") = False Then
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD SaleItemID INTEGER")
            End If
            If Me.m_pForm.IMDFileInst.DatabaseInst.DoesFieldExist("Profile", "Description") = False Then Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE Profile ADD Description MEMO")
            '---> Create bypass table
            If Me.m_pForm.IMDFileInst.DatabaseInst.CheckIfTableExists("SkipEasyInterface") = False Then
                ' Holds one Skip flag for the whole project, not one per profile.
                ' skipEzyIntCheckBox_CheckedChanged updates it, or inserts the row when the table
                ' is empty.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [SkipEasyInterface] (Skip BIT)")
            End If
            '---> Create TreeNodesInst if it doesn't exist
            If Me.m_pForm.IMDFileInst.DatabaseInst.CheckIfTableExists("TreeNodesInst") = False Then
                ' One row per node per profile; the composite key allows each NodeID once for
                ' every profile. Hidden is an INTEGER where 2 means very hidden and NULL or 0
                ' means shown. The up and down buttons rewrite NodeOrder as 1 to n.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [TreeNodesInst] (NodeID INTEGER NOT NULL, NodeOrder INTEGER, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (NodeID, ProfileID))")
            End If
            '---> Create MasterRTFContentInst if it doesn't exist.
            If Me.m_pForm.IMDFileInst.DatabaseInst.CheckIfTableExists("MasterRTFContentInst") = False Then
                ' Per-profile copy of the master document sections. Included drives
                ' SelectedCheckBox, and Hidden follows the same rule as TreeNodesInst: 2 means
                ' very hidden.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [MasterRTFContentInst] (FileID INTEGER NOT NULL, FileOrder INTEGER, Included BIT, Hidden INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (FileID, ProfileID))")
            End If
            '---> Create MRTFCombiTemplate if it doesn't exist
            If Me.m_pForm.IMDFileInst.DatabaseInst.CheckIfTableExists("MRTFCombiTemplate") = False Then
                ' The two template tables are only created here; no handler in this form reads or
                ' writes them.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [MRTFCombiTemplate] (TemplateID INTEGER NOT NULL PRIMARY KEY, TemplateName TEXT(50) NOT NULL, TemplateOrder INTEGER NOT NULL, ProfileID INTEGER NOT NULL)")
            End If
            '---> Create MRTFCombiTempInst if it doesn't exist.
            If Me.m_pForm.IMDFileInst.DatabaseInst.CheckIfTableExists("MRTFCombiTempInst") = False Then
                ' Same columns as MasterRTFContentInst, but keyed by TemplateID instead of
                ' ProfileID.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [MRTFCombiTempInst] (FileID INTEGER NOT NULL, FileOrder INTEGER, Included BIT, Hidden INTEGER, TemplateID INTEGER NOT NULL, PRIMARY KEY (FileID, TemplateID))")
            End If

            '---> Create Header/Footer Page Number Inst table if it doesn't exist.
            Me.m_HDRFTRPgNumInst = New clsHDRFTRPageNum
            ' The helper is created before the table check because the seeding loop below already
            ' calls it.
            Me.m_HDRFTRPgNumInst.ProfileManagerForm = Me
            If Me.m_pForm.IMDFileInst.DatabaseInst.CheckIfTableExists("HDRFTRPgNumInst") = False Then
                ' Seeding happens only in the run that creates this table. Profiles added later
                ' get their rows in AddNewProfButton_Click instead.
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [HDRFTRPgNumInst] (ID INTEGER NOT NULL, Item TEXT(50) NOT NULL, InsChecked BIT, InsText TEXT(100), CompanyFormat INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (ID, ProfileID))")
                '---> Populate HDRFTRPgNumInst for each existing profile.
                Dim ProfileTable As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder ASC")
                ' The same template table is passed for every profile, so each profile is
                ' populated from identical rows.
                Dim HDRFTRPgNumTable As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM HDRFTRPgNum ORDER BY ID ASC")
                Dim ProfileRow As DataRow
                ' With no profiles yet the loop does not run and the new table stays empty.
                For i As Integer = 0 To (ProfileTable.Rows.Count - 1)
                    ProfileRow = ProfileTable.Rows(i)
                    ' ProfileID is passed for each profile in ProfileOrder order.
                    Me.m_HDRFTRPgNumInst.PopulateHDRFTRPgNumInstTable(HDRFTRPgNumTable, CInt(ProfileRow("ProfileID")))
                Next
            End If

            '---> Init Profile Instance.
            Me.m_ProfileInst = New clsProfile
            ' Set before any of the helper's methods below are called.
            Me.m_ProfileInst.ProfileManagerForm = Me
            ' The list view is set up here and filled later by RefreshProfileListView.
            Me.m_ProfileInst.InitProfileListView()

            '---> Init TreeView Instance.
            Me.m_pForm.IMDFileInst.TreeViewInst.InitGroupListView(Me.GroupListView)
            ' The group and node lists get their set-up now, but stay empty until a profile is
            ' chosen in ProfileComboBox.
            Me.m_pForm.IMDFileInst.TreeViewInst.InitNodesListView(Me.NodesListView)
            '---> Init MasterRTF Instance.
            Me.m_RTFInst = New clsRTF(Me.m_pForm.IMDFileInst)
            ' The section list is likewise only set up; it is filled per profile from
            ' ProfileComboBox_SelectedIndexChanged.
            Me.m_RTFInst.InitMRTFListView(Me.MRTFListView)

            '---> Refresh Profile ListView
            Me.m_ProfileInst.RefreshProfileListView()

            '---> Init skipEzyIntCheckBox control
            Me.m_ProfileInst.InitSkipEzyIntCheckBox()

        Catch ex As Exception
            ' A failure in any step skips the rest of the setup, but the form still opens with
            ' whatever was completed.
            MessageBox.Show(ex.Message, "Error in frmProfileManager_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Set even after an error, so that page switching keeps working.
            Me.m_IsFormLoaded = True
            ' Nothing has changed yet. Only Timer1_Tick changes this to OK.
            Me.m_DlgRslt = Windows.Forms.DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>
    ''' Stands in for the hidden tab header. TabControl1_SelectionChanged then updates which
    ''' tool-strip button is checked.
    ''' </summary>
    Private Sub ProfileToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileToolStripButton.Click
        Me.TabControl1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opening Details also selects the current profile in ProfileComboBox, through
    ''' TabControl1_SelectionChanged.
    ''' </summary>
    Private Sub DetailsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripButton.Click
        Me.TabControl1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Makes the two tool-strip buttons act like a tab strip: only the button for the visible page
    ''' is checked.
    ''' </summary>
    Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged
        Try
            If Me.m_IsFormLoaded = True Then
                ' Select Case True runs the first branch whose condition holds. Page 2, the
                ' untitled TabPage5, has no branch, so the button states stay as they were while
                ' it shows.
                Select Case True
                    Case Me.TabControl1.SelectedIndex = 0
                        Me.ProfileToolStripButton.Checked = True
                        Me.DetailsToolStripButton.Checked = False

                    Case Me.TabControl1.SelectedIndex = 1
                        Me.ProfileToolStripButton.Checked = False
                        Me.DetailsToolStripButton.Checked = True

                        ' Selecting a different entry raises ProfileComboBox_SelectedIndexChanged,
                        ' which reloads every Details list for this profile. Selecting the entry
                        ' already chosen changes nothing, because the index does not change.
                        Me.ProfileComboBox.SelectedItem = Me.m_SelProfileText
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TabControl1_SelectionChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Adding a profile takes three steps: check the name, create the Profile row, then give the
    ''' new ID its own rows in the tree, section and header/footer tables, built from the current
    ''' template tables.
    ''' </summary>
    Private Sub AddNewProfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewProfButton.Click
        Try

            '---> Check if no text was entered into the TextBox.
            If String.IsNullOrEmpty(Trim(Me.NewProfTextBox.Text)) = True Then
                ' A name of only spaces counts as empty, and the box is cleared so the leftover
                ' spaces go away.
                MessageBox.Show("Please, type profile name.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Me.NewProfTextBox.Text = ""
                Me.NewProfTextBox.Focus()
                Exit Sub
            End If

            '---> Do not allow a profile with the same name to be added.
            Dim Table As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile WHERE ProfileName = '" & Trim(Me.NewProfTextBox.Text).Replace("'", "''") & "'")
            ' Names are compared after trimming, with single quotes doubled inside the SQL
            ' literal, so a name containing an apostrophe still matches its stored form. Whether
            ' case matters depends on the database's text comparison.
            If Table.Rows.Count > 0 Then
                MessageBox.Show(Trim(Me.NewProfTextBox.Text) & " already exists.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Me.NewProfTextBox.SelectAll()
                Me.NewProfTextBox.Focus()
                Exit Sub
            End If

            ' Started before the add is attempted, so Timer1_Tick sets the dialog result to OK
            ' whatever AddNewProfile returns.
            Me.Timer1.Enabled = True

            '---> Do not allow to click buttons while adding a profile.
            Me.ToolStrip1.Enabled = False
            ' Both are enabled again in Finally, which runs on every exit from the Try, including
            ' the early Exit Sub paths and errors.
            Me.TabPage1.Enabled = False

            '---> Add the new profile and update the entities (TreeNodes, MasterRTF and HF PgNum) according to the current state of GUI of the whole Profile Manager Form.
            Dim NewProfileID As Integer
            ' NewProfileID is 0 before this call and is used afterwards as the new profile's key,
            ' so AddNewProfile has to hand the ID back through this argument.
            If (Me.m_ProfileInst.AddNewProfile(NewProfileID)) = True Then
                ' The three template tables are read in ID order and passed, together with the new
                ' ID, to the populate calls below.
                Dim TreeNodesTable As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeID")
                Dim MasterRTFTable As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent ORDER BY FileID")
                Dim HDRFTRPgNumTable As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM HDRFTRPgNum ORDER BY ID ASC")
                With Me.ProgressBar1
                    .Style = ProgressBarStyle.Continuous
                    .Value = 0
                    .Step = 1
                    ' Only tree nodes and master sections count toward the bar; the header/footer
                    ' rows are not counted. For example, 40 nodes and 12 sections give a maximum
                    ' of 52, scaled for one step per row.
                    .Maximum = (TreeNodesTable.Rows.Count + MasterRTFTable.Rows.Count)
                    .Visible = True
                End With
                Me.m_pForm.IMDFileInst.TreeViewInst.PopulateTreeNodesInstTable(TreeNodesTable, NewProfileID, Me.ProgressBar1)
                Me.m_RTFInst.PopulateMasterRTFContentInstTable(MasterRTFTable, NewProfileID, Me.ProgressBar1)
                Me.m_HDRFTRPgNumInst.PopulateHDRFTRPgNumInstTable(HDRFTRPgNumTable, NewProfileID)

                '---> Refresh Profile ListView
                Me.m_ProfileInst.RefreshProfileListView()
            End If

            '---> Reset TextBox.
            Me.NewProfTextBox.Text = String.Empty
            ' The box is cleared even when AddNewProfile returned False, ready for the next name.
            Me.NewProfTextBox.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddNewProfButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            Me.ToolStrip1.Enabled = True
            Me.TabPage1.Enabled = True
            ' The bar is hidden again even when the add stopped part-way.
            Me.ProgressBar1.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in the name box acts like pressing Add. Sender is passed as Nothing, which
    ''' the add handler does not read.
    ''' </summary>
    Private Sub NewProfTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NewProfTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then AddNewProfButton_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The button switches between two modes, kept only in its Text: Edit unlocks the name box, and
    ''' Save change checks and stores the new name. Changing these caption strings anywhere would
    ''' break the switch.
    ''' </summary>
    Private Sub EditNewProfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditNewProfButton.Click
        Try
            If EditNewProfButton.Text = "Edit" Then
                ' With no selection there is nothing to rename, so the box is cleared and stays
                ' read-only.
                If ProfileListView.SelectedItems.Count = 0 Then
                    ExistingProfTextBox.Text = String.Empty
                    MessageBox.Show("Please, select a profile first.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ExistingProfTextBox.ReadOnly = False
                ExistingProfTextBox.SelectAll()
                ExistingProfTextBox.Focus()
                ' The button stays in Save change mode until ProfileListView_SelectedIndexChanged
                ' runs. That is the only place that puts back Edit and the read-only box.
                EditNewProfButton.Text = "Save change"
            ElseIf EditNewProfButton.Text = "Save change" Then
                '---> Check if there is no text in the textbox.
                If String.IsNullOrEmpty(Trim(ExistingProfTextBox.Text)) = True Then
                    MessageBox.Show("Please, type profile name.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ExistingProfTextBox.Text = String.Empty
                    ExistingProfTextBox.Focus()
                    Exit Sub
                End If
                ' As with adding, the change flag is raised before UpdateExistingProfile reports
                ' its result.
                Me.Timer1.Enabled = True
                If Me.m_ProfileInst.UpdateExistingProfile() = True Then
                    Me.m_ProfileInst.RefreshProfileListView()
                    ' After the refresh the profile is selected again by m_SelProfileID. The ID is
                    ' the fixed key; the name has just changed.
                    Me.m_ProfileInst.SelectProfileInListView(Me.m_SelProfileID)
                    Me.ProfileListView.Focus()
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in EditNewProfButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Removes a profile and its per-profile rows. It also deletes the linked sale item and that
    ''' item's price group once nothing else refers to the sale item.
    ''' </summary>
    Private Sub RemoveProfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveProfButton.Click
        Try
            If Me.ProfileListView.SelectedItems.Count > 0 Then
                ' Only the first selected item is acted on.
                If MessageBox.Show("Would you like to delete the profile of '" & Me.ProfileListView.SelectedItems(0).Text & "'", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim table As DataTable
                    Dim query As String
                    Dim profSIID As String
                    Dim count As Integer
                    Dim itemCount As Integer

                    Me.Timer1.Enabled = True

                    '---> Get the saleItemID of the profile to be removed.
                    query = "SELECT * FROM Profile WHERE ProfileID = " & Me.ProfileListView.SelectedItems(0).Tag
                    ' The ProfileID comes from the selected item's Tag, the same key used by the
                    ' three delete calls below.
                    table = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(query)
                    profSIID = table.Rows(0).Item("SaleItemID").ToString

                    '---> Get the number of profile bound to this saleItem (that should include the profile to be deleted).
                    query = "SELECT * FROM Profile WHERE SaleItemID = '" & profSIID.Replace("'", "''") & "'"
                    table = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(query)
                    ' This count still includes the profile being removed, because it is taken
                    ' before RemoveProfile is called.
                    count = table.Rows.Count

                    '---> Get the number of CDs/Expansions (ResourceFiles) bound to this SaleItem.
                    query = "SELECT * FROM ResourceFiles WHERE SaleItemID = '" & profSIID.Replace("'", "''") & "'"
                    table = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(query)
                    ' For example, two profiles and one resource file sharing a sale item give
                    ' count = 2 + 1 = 3, and the sale item is kept. A single profile with no
                    ' resource files gives count = 1.
                    count += table.Rows.Count

                    ' These calls read the Tag of the still-selected item, so the list refresh
                    ' must stay after them.
                    Me.m_ProfileInst.RemoveProfile()
                    Me.m_pForm.IMDFileInst.TreeViewInst.DeleteAllTreeNodesBoundToProfile(Me.ProfileListView.SelectedItems(0).Tag)
                    Me.m_RTFInst.DeleteAllMRTFBoundToProfile(Me.ProfileListView.SelectedItems(0).Tag)
                    Me.m_HDRFTRPgNumInst.DeleteAllHDRFTRPgNumBountToProfile(Me.ProfileListView.SelectedItems(0).Tag)

                    ' count = 1 means the profile being removed was the sale item's only
                    ' reference, counting both profiles and resource files.
                    If count = 1 Then
                        Dim priceGID As String = String.Empty
                        '---> Delete SaleItem if there are no profiles and expansions bound to it anymore
                        query = "SELECT * FROM SaleItems WHERE SaleItemID = '" & profSIID.Replace("'", "''") & "'"
                        table = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(query)
                        ' PriceGroupID is read only when exactly one SaleItems row matches. With
                        ' zero or several matching rows, the sale item rows are still deleted but
                        ' no price group is.
                        itemCount = table.Rows.Count
                        If itemCount = 1 Then
                            '---> Get the PriceGroupID of the SaleItem to be removed.
                            priceGID = table.Rows(0).Item("PriceGroupID").ToString
                        End If
                        query = "DELETE FROM SaleItems WHERE SaleItemID = '" & profSIID.Replace("'", "''") & "'"
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                        If itemCount = 1 Then
                            '---> Delete PriceGroup if the SaleItem is deleted.
                            query = "DELETE FROM PriceGroups WHERE PriceGroupID = '" & priceGID.Replace("'", "''") & "'"
                            Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                        End If

                    End If

                    '---> Refresh Profile ListView
                    Me.m_ProfileInst.RefreshProfileListView()

                End If


            Else
                MessageBox.Show("Please, select a profile first.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RemoveProfButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in the rename box follows the button's path: in Edit mode it unlocks the box,
    ''' otherwise it saves.
    ''' </summary>
    Private Sub ExistingProfTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ExistingProfTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then EditNewProfButton_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Loads every Details sub-page for the profile whose name is chosen. The profile is found by
    ''' name, so names must stay unique, which AddNewProfButton_Click checks when adding.
    ''' </summary>
    Private Sub ProfileComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileComboBox.SelectedIndexChanged
        Try
            If Me.ProfileComboBox.SelectedIndex > -1 Then
                Dim profTable As DataTable
                Dim profQuery As String

                profQuery = "SELECT * FROM Profile WHERE ProfileName = '" & Me.ProfileComboBox.SelectedItem.ToString.Replace("'", "''") & "'"
                profTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(profQuery)
                If profTable.Rows.Count > 0 Then
                    ' Stored before the refresh calls, because every Details handler that runs
                    ' afterwards keys on this field.
                    Me.m_SelProfileIDByComboBox = CInt(profTable.Rows(0).Item("ProfileID"))
                    Me.m_pForm.IMDFileInst.TreeViewInst.RefreshGroupListView(Me.GroupListView, Me.NodesListView, Me.NdVeryHiddenCheckBox, Me.NdUpButton, Me.NdDownButton, Me.m_SelProfileIDByComboBox)
                    '---> Refresh MasterRTF Sections ListView.
                    Me.m_RTFInst.RefreshMRTFListView(Me.MRTFListView, Me.m_SelProfileIDByComboBox)
                    '---> Refresh Header/Footer Page Number Table in Profile Manager Form.
                    Me.m_HDRFTRPgNumInst.RefreshHDRFTRPgTabPage(Me.m_SelProfileIDByComboBox)
                    '---> Show description text of the profile in RichTextBox.
                    If Not IsDBNull(profTable.Rows(0).Item("Description")) Then
                        Me.RichTextBox1.Text = CStr(profTable.Rows(0).Item("Description"))
                    Else
                        ' Clearing matters here; otherwise the previous profile's text would stay
                        ' in the box and could be saved onto this profile.
                        Me.RichTextBox1.Text = String.Empty
                    End If
                Else
                    ' Reached when the chosen name matches no Profile row. The lists keep showing
                    ' the previous profile's data, and m_SelProfileIDByComboBox keeps its old
                    ' value.
                    MessageBox.Show("This profile does not exist.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Else
                ' An index of -1 means no profile is chosen. The tree lists are emptied and the
                ' node controls return to the same neutral state that
                ' GroupListView_SelectedIndexChanged sets when no group is selected.
                Me.GroupListView.Items.Clear()
                Me.NodesListView.Items.Clear()
                Me.NodesListView.Enabled = True
                Me.NdVeryHiddenCheckBox.Checked = False
                Me.NdVeryHiddenCheckBox.Enabled = False
                Me.NdUpButton.Enabled = True
                Me.NdDownButton.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProfileComboBox_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' Runs on every outcome. Any earlier selection no longer applies, so the group and
            ' section check boxes stay disabled until an item is picked in GroupListView or
            ' MRTFListView.
            Me.GrpVeryHiddenCheckBox.Checked = False
            Me.GrpVeryHiddenCheckBox.Enabled = False
            Me.MRTFVeryHiddenCheckBox.Checked = False
            Me.MRTFVeryHiddenCheckBox.Enabled = False
            Me.SelectedCheckBox.Checked = False
            Me.SelectedCheckBox.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a profile opens Details, where TabControl1_SelectionChanged selects that
    ''' profile in ProfileComboBox.
    ''' </summary>
    Private Sub ProfileListView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProfileListView.MouseDoubleClick
        Me.TabControl1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Copies the list selection into m_SelProfileID and m_SelProfileText, and reloads the default
    ''' and hidden flags from the Profile row.
    ''' </summary>
    Private Sub ProfileListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileListView.SelectedIndexChanged
        Try
            If Me.ProfileListView.SelectedItems.Count > 0 Then
                Me.ExistingProfTextBox.Text = Me.ProfileListView.SelectedItems(0).Text
                ' Tag is converted to Integer here. It holds the ProfileID used by the default,
                ' hidden and rename actions.
                Me.m_SelProfileID = Me.ProfileListView.SelectedItems(0).Tag
                Me.m_SelProfileText = Me.ProfileListView.SelectedItems(0).Text
                ' A change of selection cancels any rename in progress: the box is locked and the
                ' button returns to Edit.
                Me.ExistingProfTextBox.ReadOnly = True
                Me.EditNewProfButton.Text = "Edit"
                '---> Get the value of checkbox based on current selected ListView.
                Dim Table As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile WHERE ProfileID = " & Me.m_SelProfileID)
                Me.DefaultCheckBox.Checked = CBool(Table.Rows(0)("DefaultProfile"))
                Me.DefaultCheckBox.Enabled = True
                Me.profileHiddenCheckBox.Checked = Not IsDBNull(Table.Rows(0)("Hidden")) AndAlso CBool(Table.Rows(0)("Hidden"))
                ' A default profile cannot be hidden. DefaultCheckBox_Click clears Hidden when a
                ' profile becomes default, and this line keeps the Hidden box locked for it.
                Me.profileHiddenCheckBox.Enabled = Not Me.DefaultCheckBox.Checked
            Else
                Me.ExistingProfTextBox.Text = String.Empty
                ' Assigning Nothing to an Integer gives 0.
                Me.m_SelProfileID = Nothing
                Me.m_SelProfileText = String.Empty
                Me.ExistingProfTextBox.ReadOnly = True
                Me.EditNewProfButton.Text = "Edit"
                Me.DefaultCheckBox.Checked = False
                ' With nothing selected both check boxes are disabled. That is why
                ' DefaultCheckBox_Click and profileHiddenCheckBox_Click can read SelectedItems(0)
                ' without checking the count.
                Me.DefaultCheckBox.Enabled = False
                Me.profileHiddenCheckBox.Checked = False
                Me.profileHiddenCheckBox.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ProfileListView_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the very-hidden state of the chosen group for the Details profile, then fills
    ''' NodesListView with that group's nodes.
    ''' </summary>
    Private Sub GroupListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupListView.SelectedIndexChanged
        Try
            Dim NodeID As Integer
            If Me.GroupListView.SelectedItems.Count > 0 Then
                ' The group's Tag holds its NodeID. Groups and nodes share the TreeNodesInst
                ' table.
                NodeID = Me.GroupListView.SelectedItems(0).Tag
                Dim table As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodesInst WHERE ProfileID = " & Me.m_SelProfileIDByComboBox & " AND NodeID = " & NodeID)
                If table.Rows.Count > 0 Then
                    Dim row As DataRow = table.Rows(0)
                    Dim hid As Integer
                    ' Hidden may be NULL, empty or a number. NULL and empty both count as 0,
                    ' meaning shown.
                    If IsDBNull(row("Hidden")) Then
                        hid = 0
                    ElseIf String.IsNullOrEmpty(CStr(row("Hidden"))) Then
                        hid = 0
                    Else
                        hid = CInt(row("Hidden"))
                    End If
                    ' Only the value 2 means very hidden. A very hidden group locks its whole node
                    ' list, so its nodes can be neither moved nor hidden one by one while the
                    ' group stays hidden.
                    If hid = 2 Then
                        Me.GrpVeryHiddenCheckBox.Checked = True
                        Me.NodesListView.Enabled = False
                        Me.NdVeryHiddenCheckBox.Checked = False
                        Me.NdVeryHiddenCheckBox.Enabled = False
                        Me.NdUpButton.Enabled = False
                        Me.NdDownButton.Enabled = False
                    Else
                        Me.GrpVeryHiddenCheckBox.Checked = False
                        Me.NodesListView.Enabled = True
                        Me.NdVeryHiddenCheckBox.Checked = False
                        Me.NdVeryHiddenCheckBox.Enabled = False
                        Me.NdUpButton.Enabled = True
                        Me.NdDownButton.Enabled = True
                    End If
                    ' The group box is enabled only here, after the group's row has been found.
                    Me.GrpVeryHiddenCheckBox.Enabled = True
                Else
                    ' If there is no TreeNodesInst row for this group and profile, this
                    ' parameterless exception carries the default message, which the Catch below
                    ' shows, and the node list is not refreshed.
                    Throw New Exception()
                End If
                ' Fills the list with the selected group's nodes for the Details profile. A very
                ' hidden group's nodes are still listed; only the list is disabled.
                Me.m_pForm.IMDFileInst.TreeViewInst.RefreshNodesListView(Me.NodesListView, Me.m_SelProfileIDByComboBox, NodeID)
            Else
                NodeID = 0
                Me.GrpVeryHiddenCheckBox.Checked = False
                Me.GrpVeryHiddenCheckBox.Enabled = False
                Me.NodesListView.Items.Clear()
                Me.NodesListView.Enabled = True
                Me.NdVeryHiddenCheckBox.Checked = False
                Me.NdVeryHiddenCheckBox.Enabled = False
                Me.NdUpButton.Enabled = True
                Me.NdDownButton.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GroupListView_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so the selection handlers' code assignments to
    ''' Checked never write to the database. When Click runs, the box already shows the new state.
    ''' </summary>
    Private Sub GrpVeryHiddenCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpVeryHiddenCheckBox.Click
        Try
            Me.Timer1.Enabled = True
            Dim query As String
            '---> Hide Section.
            If GrpVeryHiddenCheckBox.Checked = True Then
                ' Only the group's own row is marked. Its nodes keep their own Hidden values,
                ' which stay unchanged when the group is shown again.
                query = "UPDATE TreeNodesInst SET Hidden = 2 WHERE NodeID = " & GroupListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                ' Column 1 of the group list shows vhdn for a very hidden group and is blank
                ' otherwise.
                GroupListView.SelectedItems(0).SubItems(1).Text = "vhdn"

                Me.NodesListView.Enabled = False
                Me.NdVeryHiddenCheckBox.Enabled = False
                Me.NdUpButton.Enabled = False
                Me.NdDownButton.Enabled = False

                '---> Unhide Section.
            Else
                ' The group is shown again by writing NULL rather than 0; the selection handlers
                ' read both as shown.
                query = "UPDATE TreeNodesInst SET Hidden = NULL WHERE NodeID = " & GroupListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                GroupListView.SelectedItems(0).SubItems(1).Text = ""

                Me.NodesListView.Enabled = True
                ' The node box becomes usable only when a node is selected, matching
                ' NodesListView_SelectedIndexChanged.
                If Me.NodesListView.SelectedItems.Count > 0 Then Me.NdVeryHiddenCheckBox.Enabled = True
                Me.NdUpButton.Enabled = True
                Me.NdDownButton.Enabled = True

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GrpVeryHiddenCheckBox_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected group one place up, then rewrites NodeOrder for every listed group, so
    ''' the stored order always equals the list order, counted from 1.
    ''' </summary>
    Private Sub GrpUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpUpButton.Click
        Try
            If Me.GroupListView.SelectedItems.Count > 0 Then
                Me.Timer1.Enabled = True
                Dim LvItem As ListViewItem = Me.GroupListView.SelectedItems(0)
                Dim index As Integer = Me.GroupListView.SelectedIndices(0)
                ' For the top item (index 0) the target is -1, so nothing moves.
                Dim oldIndex As Integer = index - 1
                Dim existingListViewItem As ListViewItem = Nothing
                Dim existingNodeID As Integer
                Dim query As String
                If oldIndex >= 0 Then
                    Me.GroupListView.Items.RemoveAt(index)
                    ' Insert returns the item it placed, which is selected again. That selection
                    ' runs GroupListView_SelectedIndexChanged again, which reloads the node list.
                    LvItem = Me.GroupListView.Items.Insert(oldIndex, LvItem)
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.GroupListView.Items.Count - 1)
                        existingListViewItem = Me.GroupListView.Items.Item(i)
                        existingNodeID = CInt(existingListViewItem.Tag)
                        ' For example, groups A, B, C with C selected become A, C, B, stored with
                        ' NodeOrder 1, 2 and 3. Renumbering the whole list also closes any gaps or
                        ' repeats in the stored values.
                        query = "UPDATE TreeNodesInst SET NodeOrder = " & i + 1 & " WHERE NodeID = " & existingNodeID & " AND ProfileID = " & Me.m_SelProfileIDByComboBox
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                    Next
                    Me.GroupListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GrpUpButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same as GrpUpButton_Click, but moving the group one place down.
    ''' </summary>
    Private Sub GrpDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpDownButton.Click
        Try
            If Me.GroupListView.SelectedItems.Count > 0 Then
                Me.Timer1.Enabled = True
                Dim LvItem As ListViewItem = Me.GroupListView.SelectedItems(0)
                Dim index As Integer = Me.GroupListView.SelectedIndices(0)
                Dim newIndex As Integer = index + 1
                Dim existingListViewItem As ListViewItem = Nothing
                Dim existingNodeID As Integer
                Dim query As String
                ' With 3 groups, the item at index 2 gives newIndex 3, which is past the last
                ' index, so nothing moves.
                If newIndex <= (Me.GroupListView.Items.Count - 1) Then
                    Me.GroupListView.Items.RemoveAt(index)
                    ' After RemoveAt the list is one item shorter, so inserting at index + 1
                    ' places the item just after its old neighbour. For example, A, B, C with A
                    ' selected becomes B, C after the removal, and B, A, C after the insert at 1.
                    LvItem = Me.GroupListView.Items.Insert(newIndex, LvItem)
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.GroupListView.Items.Count - 1)
                        existingListViewItem = Me.GroupListView.Items.Item(i)
                        existingNodeID = CInt(existingListViewItem.Tag)
                        query = "UPDATE TreeNodesInst SET NodeOrder = " & i + 1 & " WHERE NodeID = " & existingNodeID & " AND ProfileID = " & Me.m_SelProfileIDByComboBox
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                    Next
                    Me.GroupListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GrpDownButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the very-hidden state of the selected node for the Details profile.
    ''' </summary>
    Private Sub NodesListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NodesListView.SelectedIndexChanged
        Try
            Dim NodeID As Integer
            If Me.NodesListView.SelectedItems.Count > 0 Then
                NodeID = Me.NodesListView.SelectedItems(0).Tag
                ' Node rows live in the same TreeNodesInst table as groups, keyed by NodeID and
                ' ProfileID.
                Dim query As String = "SELECT * FROM TreeNodesInst WHERE ProfileID = " & Me.m_SelProfileIDByComboBox & " AND NodeID = " & NodeID
                Dim table As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(query)
                If table.Rows.Count > 0 Then
                    Dim row As DataRow = table.Rows(0)
                    Dim hid As Integer
                    If IsDBNull(row("Hidden")) Then
                        hid = 0
                    ElseIf String.IsNullOrEmpty(CStr(row("Hidden"))) Then
                        hid = 0
                    Else
                        hid = CInt(row("Hidden"))
                    End If
                    ' Unlike a group, a very hidden node locks nothing else; only its own box is
                    ' checked.
                    If hid = 2 Then
                        Me.NdVeryHiddenCheckBox.Checked = True
                    Else
                        Me.NdVeryHiddenCheckBox.Checked = False
                    End If
                    Me.NdVeryHiddenCheckBox.Enabled = True
                Else
                    ' A node with no row for this profile ends in an error box showing the default
                    ' exception message.
                    Throw New Exception()
                End If
            Else
                NodeID = 0
                Me.NdVeryHiddenCheckBox.Checked = False
                Me.NdVeryHiddenCheckBox.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NodesListView_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the node's very-hidden state. Click runs after the box has toggled, so Checked is
    ''' already the new value. The box is disabled when no node is selected, so SelectedItems(0)
    ''' exists here.
    ''' </summary>
    Private Sub NdVeryHiddenCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NdVeryHiddenCheckBox.Click
        Try
            Me.Timer1.Enabled = True
            Dim query As String
            '---> Hide Section.
            If Me.NdVeryHiddenCheckBox.Checked = True Then
                query = "UPDATE TreeNodesInst SET Hidden = 2 WHERE NodeID = " & Me.NodesListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                ' The list column is set directly, so the list matches the database without being
                ' reloaded.
                Me.NodesListView.SelectedItems(0).SubItems(1).Text = "vhdn"
                '---> UnHide Section.
            Else
                query = "UPDATE TreeNodesInst SET Hidden = NULL WHERE NodeID = " & Me.NodesListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                Me.NodesListView.SelectedItems(0).SubItems(1).Text = ""

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NdVeryHiddenCheckBox_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves a node within the selected group's node list and renumbers NodeOrder 1 to n for the
    ''' listed nodes only, so node order is counted within its group.
    ''' </summary>
    Private Sub NdUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NdUpButton.Click
        Try
            If Me.NodesListView.SelectedItems.Count > 0 Then
                Me.Timer1.Enabled = True
                Dim LvItem As ListViewItem = Me.NodesListView.SelectedItems(0)
                Dim index As Integer = Me.NodesListView.SelectedIndices(0)
                ' At index 0 there is no place above, so the move is skipped.
                Dim oldIndex As Integer = index - 1
                Dim existingListViewItem As ListViewItem = Nothing
                Dim existingNodeID As Integer
                Dim query As String
                If oldIndex >= 0 Then
                    Me.NodesListView.Items.RemoveAt(index)
                    LvItem = Me.NodesListView.Items.Insert(oldIndex, LvItem)
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.NodesListView.Items.Count - 1)
                        existingListViewItem = Me.NodesListView.Items.Item(i)
                        existingNodeID = CInt(existingListViewItem.Tag)
                        query = "UPDATE TreeNodesInst SET NodeOrder = " & i + 1 & " WHERE NodeID = " & existingNodeID & " AND ProfileID = " & Me.m_SelProfileIDByComboBox
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                    Next
                    Me.NodesListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NdUpButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same as NdUpButton_Click, but moving the node one place down.
    ''' </summary>
    Private Sub NdDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NdDownButton.Click
        Try
            If Me.NodesListView.SelectedItems.Count > 0 Then
                Me.Timer1.Enabled = True
                Dim LvItem As ListViewItem = Me.NodesListView.SelectedItems(0)
                Dim index As Integer = Me.NodesListView.SelectedIndices(0)
                Dim newIndex As Integer = index + 1
                Dim existingListViewItem As ListViewItem = Nothing
                Dim existingNodeID As Integer
                Dim query As String
                ' A node that is already last cannot move further down.
                If newIndex <= (Me.NodesListView.Items.Count - 1) Then
                    Me.NodesListView.Items.RemoveAt(index)
                    LvItem = Me.NodesListView.Items.Insert(newIndex, LvItem)
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.NodesListView.Items.Count - 1)
                        existingListViewItem = Me.NodesListView.Items.Item(i)
                        existingNodeID = CInt(existingListViewItem.Tag)
                        query = "UPDATE TreeNodesInst SET NodeOrder = " & i + 1 & " WHERE NodeID = " & existingNodeID & " AND ProfileID = " & Me.m_SelProfileIDByComboBox
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                    Next
                    Me.NodesListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in NdDownButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the hidden and included state of the selected master document section for the Details
    ''' profile.
    ''' </summary>
    Private Sub MRTFListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MRTFListView.SelectedIndexChanged
        Try
            Dim fileID As Integer
            If Me.MRTFListView.SelectedItems.Count > 0 Then
                fileID = Me.MRTFListView.SelectedItems(0).Tag
                ' Tag holds the section's FileID. Its row is looked up per profile in
                ' MasterRTFContentInst.
                Dim query As String = "SELECT * FROM MasterRTFContentInst WHERE ProfileID = " & Me.m_SelProfileIDByComboBox & " AND FileID = " & fileID
                Dim table As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(query)
                If table.Rows.Count > 0 Then
                    Dim row As DataRow = table.Rows(0)
                    Dim hid As Integer
                    If IsDBNull(row("Hidden")) Then
                        hid = 0
                    ElseIf String.IsNullOrEmpty(CStr(row("Hidden"))) Then
                        hid = 0
                    Else
                        hid = CInt(row("Hidden"))
                    End If
                    If hid = 2 Then
                        Me.MRTFVeryHiddenCheckBox.Checked = True
                    Else
                        Me.MRTFVeryHiddenCheckBox.Checked = False
                    End If
                    Me.MRTFVeryHiddenCheckBox.Enabled = True
                    ' SelectedCheckBox shows whether this section is included for the profile.
                    Me.SelectedCheckBox.Checked = CBool(row("Included"))
                    ' A very hidden section cannot be included, so its Selected box stays locked.
                    Me.SelectedCheckBox.Enabled = Not Me.MRTFVeryHiddenCheckBox.Checked
                Else
                    ' If no row is found, the default exception message is shown.
                    Throw New Exception()
                End If
            Else
                fileID = 0
                Me.MRTFVeryHiddenCheckBox.Checked = False
                Me.MRTFVeryHiddenCheckBox.Enabled = False
                Me.SelectedCheckBox.Checked = False
                Me.SelectedCheckBox.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MRTFListView_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps very hidden and included in step: hiding always clears Included, and showing again
    ''' always sets it.
    ''' </summary>
    Private Sub MRTFVeryHiddenCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MRTFVeryHiddenCheckBox.Click
        Try
            Dim query As String
            '---> Hide Section.
            If Me.MRTFVeryHiddenCheckBox.Checked = True Then
                ' Hidden = 2 and Included = 0 are written in one statement, so a very hidden
                ' section is never left included.
                query = "UPDATE MasterRTFContentInst SET Hidden = 2, Included = 0 WHERE FileID = " & Me.MRTFListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                ' The list column and the Selected box are set in code to match the row just
                ' written.
                Me.MRTFListView.SelectedItems(0).SubItems(1).Text = "vhdn"
                Me.SelectedCheckBox.Checked = False
                Me.SelectedCheckBox.Enabled = False
                '---> UnHide Section.
            Else
                ' For example, a section that was excluded before it was hidden comes back
                ' included, because this update writes Included = 1.
                query = "UPDATE MasterRTFContentInst SET Hidden = NULL, Included = 1 WHERE FileID = " & Me.MRTFListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                Me.MRTFListView.SelectedItems(0).SubItems(1).Text = ""
                Me.SelectedCheckBox.Checked = True
                Me.SelectedCheckBox.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MRTFVeryHiddenCheckBox_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected section one place up and rewrites FileOrder 1 to n for every listed
    ''' section of the Details profile.
    ''' </summary>
    Private Sub MRTFUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MRTFUpButton.Click
        Try
            If Me.MRTFListView.SelectedItems.Count > 0 Then
                Dim LvItem As ListViewItem = Me.MRTFListView.SelectedItems(0)
                Dim index As Integer = Me.MRTFListView.SelectedIndices(0)
                Dim oldIndex As Integer = index - 1
                Dim existingListViewItem As ListViewItem = Nothing
                Dim existingFileID As Integer
                Dim query As String
                If oldIndex >= 0 Then
                    Me.MRTFListView.Items.RemoveAt(index)
                    ' Selecting the moved item runs MRTFListView_SelectedIndexChanged again, which
                    ' reloads its check boxes.
                    LvItem = Me.MRTFListView.Items.Insert(oldIndex, LvItem)
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.MRTFListView.Items.Count - 1)
                        existingListViewItem = Me.MRTFListView.Items.Item(i)
                        existingFileID = CInt(existingListViewItem.Tag)
                        ' For example, sections S1, S2, S3 with S3 moved up become S1, S3, S2,
                        ' stored with FileOrder 1, 2 and 3.
                        query = "UPDATE MasterRTFContentInst SET FileOrder = " & i + 1 & " WHERE FileID = " & existingFileID & " AND ProfileID = " & Me.m_SelProfileIDByComboBox
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                    Next
                    Me.MRTFListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MRTFUpButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Same as MRTFUpButton_Click, but moving the section one place down.
    ''' </summary>
    Private Sub MRTFDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MRTFDownButton.Click
        Try
            If Me.MRTFListView.SelectedItems.Count > 0 Then
                Dim LvItem As ListViewItem = Me.MRTFListView.SelectedItems(0)
                Dim index As Integer = Me.MRTFListView.SelectedIndices(0)
                Dim newIndex As Integer = index + 1
                Dim existingListViewItem As ListViewItem = Nothing
                Dim existingFileID As Integer
                Dim query As String
                ' The last section has no place below it, so nothing moves.
                If newIndex <= (Me.MRTFListView.Items.Count - 1) Then
                    Me.MRTFListView.Items.RemoveAt(index)
                    LvItem = Me.MRTFListView.Items.Insert(newIndex, LvItem)
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.MRTFListView.Items.Count - 1)
                        existingListViewItem = Me.MRTFListView.Items.Item(i)
                        existingFileID = CInt(existingListViewItem.Tag)
                        query = "UPDATE MasterRTFContentInst SET FileOrder = " & i + 1 & " WHERE FileID = " & existingFileID & " AND ProfileID = " & Me.m_SelProfileIDByComboBox
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                    Next
                    Me.MRTFListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in MRTFDownButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Timer1 works as a change flag. Handlers that change data enable it, and its first tick turns
    ''' it off and sets the result that the Close button hands back. Enabling it again later has no
    ''' further effect, since the result is already OK. No Interval is set, so the tick comes after
    ''' the timer's default interval.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        Me.m_DlgRslt = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Keeps at most one default profile. Checking clears DefaultProfile on every row before
    ''' setting it on the selected profile; unchecking clears it on every row and leaves no default.
    ''' </summary>
    Private Sub DefaultCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultCheckBox.Click
        Try
            ' Every item is drawn in regular style first. Only a newly chosen default is set to
            ' italic below, so after unchecking no item is italic.
            For i As Integer = 0 To (Me.ProfileListView.Items.Count - 1)
                Dim lvItem As ListViewItem = Me.ProfileListView.Items.Item(i)
                lvItem.Font = New System.Drawing.Font(Me.ProfileListView.Font, System.Drawing.FontStyle.Regular)
            Next
            ' The box is disabled when nothing is selected, so an item exists here.
            Dim lvItem1 As ListViewItem = Me.ProfileListView.SelectedItems(0)
            Dim query As String
            If DefaultCheckBox.Checked = True Then
                ' The two updates must run in this order, so that the second one wins for the
                ' chosen profile; reversed, they would leave no default.
                query = "UPDATE Profile SET DefaultProfile = 0"
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                ' The default profile is also made visible, in line with the rule that a default
                ' profile cannot be hidden.
                query = "UPDATE Profile SET DefaultProfile = 1, Hidden = 0 WHERE ProfileID = " & Me.m_SelProfileID
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)

                lvItem1.Font = New System.Drawing.Font(Me.ProfileListView.Font, Drawing.FontStyle.Italic)
                Me.profileHiddenCheckBox.Checked = False
                Me.profileHiddenCheckBox.Enabled = False
            Else
                query = "UPDATE Profile SET DefaultProfile = 0"
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                ' Losing default status also clears Hidden for this profile and unlocks its Hidden
                ' box.
                query = "UPDATE Profile SET Hidden = 0 WHERE ProfileID = " & Me.m_SelProfileID
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                Me.profileHiddenCheckBox.Checked = False
                Me.profileHiddenCheckBox.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DefaultCheckBox_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The change flag is set in Finally, even after an error.
            Me.Timer1.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The header text box and format list are editable only while the header is switched on. After
    ''' each change, the whole Header/Footer page is saved for the Details profile through
    ''' SaveHDRFTRToDBTables.
    ''' </summary>
    Private Sub HDRCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HDRCheckBox.Click
        If HDRCheckBox.Checked = True Then
            Me.HDRTextBox.Enabled = True
            Me.HeaderComboBox.Enabled = True
        Else
            Me.HDRTextBox.Enabled = False
            Me.HeaderComboBox.Enabled = False
        End If
        Me.m_HDRFTRPgNumInst.SaveHDRFTRToDBTables(Me.m_SelProfileIDByComboBox)
    End Sub

    ''' <summary>
    ''' Same as the header handler, for the footer controls.
    ''' </summary>
    Private Sub FTRCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTRCheckBox.Click
        If FTRCheckBox.Checked = True Then
            Me.FTRTextBox.Enabled = True
            Me.FooterComboBox.Enabled = True
        Else
            Me.FTRTextBox.Enabled = False
            Me.FooterComboBox.Enabled = False
        End If
        Me.m_HDRFTRPgNumInst.SaveHDRFTRToDBTables(Me.m_SelProfileIDByComboBox)
    End Sub

    ''' <summary>
    ''' The page-number option has no other controls, so the page is saved straight away.
    ''' </summary>
    Private Sub PgNumCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PgNumCheckBox.Click
        Me.m_HDRFTRPgNumInst.SaveHDRFTRToDBTables(Me.m_SelProfileIDByComboBox)
    End Sub

    ''' <summary>
    ''' Text is saved when focus leaves the box, not on each keystroke.
    ''' </summary>
    Private Sub HDRTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HDRTextBox.Leave
        Me.m_HDRFTRPgNumInst.SaveHDRFTRToDBTables(Me.m_SelProfileIDByComboBox)
    End Sub

    Private Sub FTRTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTRTextBox.Leave
        Me.m_HDRFTRPgNumInst.SaveHDRFTRToDBTables(Me.m_SelProfileIDByComboBox)
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for a choice the user makes, so filling the list or
    ''' setting it in code does not trigger a save.
    ''' </summary>
    Private Sub HeaderComboBox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderComboBox.SelectionChangeCommitted
        Me.m_HDRFTRPgNumInst.SaveHDRFTRToDBTables(Me.m_SelProfileIDByComboBox)
    End Sub

    Private Sub FooterComboBox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FooterComboBox.SelectionChangeCommitted
        Me.m_HDRFTRPgNumInst.SaveHDRFTRToDBTables(Me.m_SelProfileIDByComboBox)
    End Sub

    ''' <summary>
    ''' Writes whether the selected section is included. The box is disabled for very hidden
    ''' sections and when nothing is selected, so SelectedItems(0) exists here.
    ''' </summary>
    Private Sub SelectedCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedCheckBox.Click
        Try
            Dim query As String
            '---> Included MRTF.
            If SelectedCheckBox.Checked = True Then
                query = "UPDATE MasterRTFContentInst SET Included = 1 WHERE FileID = " & Me.MRTFListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
                '---> Not included MTRF.
            Else
                query = "UPDATE MasterRTFContentInst SET Included = 0 WHERE FileID = " & Me.MRTFListView.SelectedItems(0).Tag & " " & _
                        "AND ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SelectedCheckBox_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected profile one place up and rewrites ProfileOrder 1 to n for every listed
    ''' profile. Finally then rebuilds ProfileComboBox, so the Details page lists profiles in the
    ''' same order.
    ''' </summary>
    Private Sub UpProfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpProfButton.Click
        Try
            If Me.ProfileListView.SelectedItems.Count > 0 Then
                Me.Timer1.Enabled = True
                Dim LvItem As ListViewItem = Me.ProfileListView.SelectedItems(0)
                Dim index As Integer = Me.ProfileListView.SelectedIndices(0)
                Dim oldIndex As Integer = index - 1
                Dim existingListViewItem As ListViewItem
                Dim existingProfID As Integer
                If oldIndex >= 0 Then
                    Me.ProfileListView.Items.RemoveAt(index)
                    ' For example, profiles P1, P2, P3 with P2 selected become P2, P1, P3, stored
                    ' with ProfileOrder 1, 2 and 3. The seeding query in Load also reads profiles
                    ' in ProfileOrder.
                    LvItem = Me.ProfileListView.Items.Insert(oldIndex, LvItem)
                    ' Selecting the item again runs ProfileListView_SelectedIndexChanged, which
                    ' reloads m_SelProfileID and the check boxes.
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.ProfileListView.Items.Count - 1)
                        existingListViewItem = Me.ProfileListView.Items.Item(i)
                        existingProfID = CInt(existingListViewItem.Tag)
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE Profile SET ProfileOrder = " & i + 1 & " WHERE ProfileID = " & existingProfID)
                    Next
                    Me.ProfileListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UpProfButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            '---> Refresh the Profile ComboBox
            Me.m_ProfileInst.RefreshProfileComboBox()
        End Try
    End Sub

    ''' <summary>
    ''' Same as UpProfButton_Click, but moving the profile one place down. The combo box is rebuilt
    ''' even when nothing moved.
    ''' </summary>
    Private Sub DownProfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownProfButton.Click
        Try
            If Me.ProfileListView.SelectedItems.Count > 0 Then
                Me.Timer1.Enabled = True
                Dim LvItem As ListViewItem = Me.ProfileListView.SelectedItems(0)
                Dim index As Integer = Me.ProfileListView.SelectedIndices(0)
                Dim newIndex As Integer = index + 1
                Dim existingListViewItem As ListViewItem = Nothing
                Dim existingProfID As Integer
                ' With three profiles, the last one (index 2) cannot move further down.
                If newIndex <= (Me.ProfileListView.Items.Count - 1) Then
                    Me.ProfileListView.Items.RemoveAt(index)
                    LvItem = Me.ProfileListView.Items.Insert(newIndex, LvItem)
                    LvItem.Selected = True
                    For i As Integer = 0 To (Me.ProfileListView.Items.Count - 1)
                        existingListViewItem = Me.ProfileListView.Items.Item(i)
                        existingProfID = CInt(existingListViewItem.Tag)
                        Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE Profile SET ProfileOrder = " & i + 1 & " WHERE ProfileID = " & existingProfID)
                    Next
                    Me.ProfileListView.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in DownProfButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            '---> Refresh the Profile ComboBox
            Me.m_ProfileInst.RefreshProfileComboBox()
        End Try
    End Sub

    ''' <summary>
    ''' A hidden profile is stored as 1, not the value 2 used for very hidden nodes and sections.
    ''' The box is disabled for the default profile and when nothing is selected, so an item is
    ''' selected here and the default profile is never hidden from this box.
    ''' </summary>
    Private Sub profileHiddenCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles profileHiddenCheckBox.Click
        Try
            Dim lvItem1 As ListViewItem = Me.ProfileListView.SelectedItems(0)
            Dim query As String
            If profileHiddenCheckBox.Checked = True Then
                query = "UPDATE Profile SET Hidden = 1 WHERE ProfileID = " & Me.m_SelProfileID
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
            Else
                query = "UPDATE Profile SET Hidden = 0 WHERE ProfileID = " & Me.m_SelProfileID
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in profileHiddenCheckBox_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The change flag is set even if the update failed.
            Me.Timer1.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Handles CheckedChanged, so setting Checked from code also writes to the table, unlike the
    ''' Click handlers used elsewhere in this form.
    ''' </summary>
    Private Sub skipEzyIntCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles skipEzyIntCheckBox.CheckedChanged
        Try
            ' The flag is written as the bare literal True or False inside the SQL text.
            Dim val As String
            If Me.skipEzyIntCheckBox.Checked = True Then
                val = "True"
            Else
                val = "False"
            End If
            Dim query As String = "SELECT * FROM SkipEasyInterface"
            Dim SIETable As DataTable = Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(query)
            ' The flag lives in one row: the update touches every row present, and an empty table
            ' gets its first row inserted.
            If SIETable.Rows.Count > 0 Then
                query = "UPDATE SkipEasyInterface SET Skip = " & val
            Else
                query = "INSERT INTO SkipEasyInterface (Skip) VALUES (" & val & ")"
            End If
            Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(query)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in skipEzyIntCheckBox_CheckedChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the description text for the profile chosen in ProfileComboBox.
    ''' </summary>
    Private Sub saveDescButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveDescButton.Click
        Try
            ' 0 is the field's starting value and means no profile has been chosen on the Details
            ' page yet.
            If Me.m_SelProfileIDByComboBox = 0 Then
                MessageBox.Show("Please choose a profile first.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                ' Text of only spaces is rejected, so a saved description cannot be cleared from
                ' here.
                If String.IsNullOrEmpty(Me.RichTextBox1.Text.Trim) = True Then
                    MessageBox.Show("Please type in description.", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Me.RichTextBox1.Focus()
                    Exit Sub
                End If
                ' Single quotes are doubled so the text fits inside the SQL string literal. The
                ' untrimmed text is what gets stored.
                Dim saveDescQuery As String = "UPDATE Profile SET Description = '" & Me.RichTextBox1.Text.Replace("'", "''") & "' WHERE ProfileID = " & Me.m_SelProfileIDByComboBox
                Me.m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery(saveDescQuery)
                MessageBox.Show("Saved!", Me.m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub GrpVeryHiddenCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpVeryHiddenCheckBox.CheckedChanged

    End Sub
End Class
