Imports Microsoft.Office.Interop
Imports System.IO
Imports Crownwood.DotNetMagic.Controls

''' <summary>
''' Wizard form with four hidden-tab pages: header and footer, report contents, styles, and an
''' unused blank page. Tabs are hidden, so the toolbar and Back/Next are the only navigation.
''' Callers set MergeOption, pForm, ImageList and InitTabPageIndex before the form is shown. Load
''' runs twice, the second time driven by Timer1. Generate hands the chosen section order to
''' m_pForm.RepGenMRTFDtTable and stores the chosen style in a one-row style table. Callers then
''' read SelStyleFilePath and IMDFileInst.
''' </summary>
Public Class frmReportGenWizard2

#Region "Private Members"

  ''' <summary>
  ''' Comes from the constructor. All schema checks, queries and updates in this form go through its
  ''' DatabaseInst, and its SelProfileID decides which profile's layouts and section rows are read
  ''' or written.
  ''' </summary>
  Private m_IMDFileInst As clsIMDFile

  ''' <summary>
  ''' Supplied by the caller and used only as the list view's SmallImageList. Section items are
  ''' added with image index 6, so the list given here needs at least seven images for that icon to
  ''' show.
  ''' </summary>
  Private m_ImageList As ImageList

  ''' <summary>
  ''' Receives the RepGenMRTFDtTable built on Generate. Its IMDFileInst also runs several CREATE
  ''' TABLE and SELECT statements in Load and Save As.
  ''' </summary>
  Private m_pForm As frmMain
  ''' <summary>
  ''' Filled by the pForm setter from the parent form's MdiParent. It is used only to get ProdTitle
  ''' for message box captions.
  ''' </summary>
  Private m_MDIParent1Form As MDIParent1

  ''' <summary>
  ''' Set in the Finally of Load once the second pass (Timer1 stopped) has run, so the style pages
  ''' exist when the Styles page is chosen. While it is False, tab changes and checkbox unchecks
  ''' skip their extra logic.
  ''' </summary>
  Private m_IsFormLoaded As Boolean

  Private m_dtSet As DataSet
  Private m_dtSet2 As DataSet
  ''' <summary>
  ''' Taken from the clicked tree control's own Tag when a style is right-clicked, just before the
  ''' Delete context menu opens.
  ''' </summary>
  Private m_DelStyleFilePath As String
  ''' <summary>
  ''' Either "OnTheFly" or "MasterRTF". It picks the style folder and style table, decides whether
  ''' Next/Back skip the Report Contents page, and decides whether advanced styles are allowed. Any
  ''' other value makes PopulateStyleTabPages throw, which is caught and shown.
  ''' </summary>
  Private m_MergeOption As String
  ''' <summary>
  ''' Full path of the chosen .sty file, taken from the selected tree node's Tag. It is set to
  ''' String.Empty whenever the selection falls back to "Default".
  ''' </summary>
  Private m_SelStyleFilePath As String
  ''' <summary>
  ''' Created on the second Load pass. Its FTRCheckBoxClick and HDRCheckBoxClick events are handled
  ''' at the bottom of the form and rebuild the header/footer summary label.
  ''' </summary>
  Private WithEvents m_HDRFTRPgNumInst As clsHDRFTRPageNum

  ''' <summary>
  ''' Tab title and node text of the current style choice. On Generate they are written to
  ''' m_StyleDBTblName, and the next InitTabControl2 reads them back to reselect the same style.
  ''' </summary>
  Private m_SelStyleInfo As StyleInfo

  ''' <summary>
  ''' Either "Styles_Fly" or "Styles_MRTF", set by PopulateStyleTabPages. The table is created with
  ''' one row, and every UPDATE against it has no WHERE clause, so it acts as a single saved
  ''' setting.
  ''' </summary>
  Private m_StyleDBTblName As String
  Private Structure StyleInfo
    Dim StyleTabTitle As String
    Dim StyleName As String
  End Structure
#End Region

#Region "Properties"

  ''' <summary>
  ''' Read by the caller after the dialog closes to get the style file to apply. An empty value
  ''' means the default style was chosen.
  ''' </summary>
  Public ReadOnly Property SelStyleFilePath() As String
    Get
      Return m_SelStyleFilePath
    End Get
  End Property

  ''' <summary>
  ''' Must be assigned before Load runs, because Load, PopulateStyleTabPages and the Next/Back
  ''' handlers all branch on it. In OnTheFly mode the Report Contents toolbar button and its
  ''' separator are hidden, because that page is skipped.
  ''' </summary>
  Public WriteOnly Property MergeOption() As String
    Set(ByVal value As String)
      m_MergeOption = value
      If m_MergeOption = "OnTheFly" Then
        RptConToolStripButton.Visible = False
        ToolStripSeparator2.Visible = False
      End If
    End Set
  End Property

  ''' <summary>
  ''' Must be set before the form loads. The setter immediately derives the MDI parent, and later
  ''' code uses both forms without null checks.
  ''' </summary>
  Public Property pForm() As frmMain
    Get
      Return m_pForm
    End Get
    Set(ByVal value As frmMain)
      m_pForm = value
      m_MDIParent1Form = CType(m_pForm.MdiParent, MDIParent1)
    End Set
  End Property

  Public WriteOnly Property ImageList() As ImageList
    Set(ByVal value As ImageList)
      m_ImageList = value
    End Set
  End Property

#End Region

  '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
  ' <NAME>
  '   InitTabPageIndex - Property
  ' </NAME>
  '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
  Public WriteOnly Property InitTabPageIndex() As Integer
    Set(ByVal value As Integer)

      ' -1 opens the full wizard at page 0. Values 0 to 2 open a single page as a plain editor:
      ' toolbar and summary row hidden, Generate relabelled OK, height 240. The value only takes
      ' effect at Activated, through m_TabCtrlSelIndex. Each title takes the first
      ' TerminologyDtTable row whose Term is 'Report', so a missing row raises an index error
      ' here.
      Select Case value
        Case -1
          Me.Text = TerminologyDtTable.Select("Term = 'Report'")(0).Item("Singular").ToString & " Generation Wizard"
          m_TabCtrlSelIndex = 0
          GenButton.Text = "Generate"

        Case 0   'Text = "Header/Footer"
          Me.Text = "Header/Footer"
          m_TabCtrlSelIndex = 0
          ToolStripContainer1.TopToolStripPanelVisible = False
          ' Row 1 holds the header/footer and style summary labels. Setting its absolute height to
          ' 0 collapses it without removing it from the layout.
          TableLayoutPanel1.RowStyles(1).Height = 0
          HDRFTRLabel.Visible = False
          StylesLabel.Visible = False
          GenButton.Text = "OK"
          Me.Height = 240

        Case 1  'Text = "Report Contents"
          Me.Text = TerminologyDtTable.Select("Term = 'Report'")(0).Item("Singular").ToString & " Contents"
          m_TabCtrlSelIndex = 1
          ToolStripContainer1.TopToolStripPanelVisible = False
          TableLayoutPanel1.RowStyles(1).Height = 0
          HDRFTRLabel.Visible = False
          StylesLabel.Visible = False
          GenButton.Text = "OK"
          Me.Height = 240

        Case 2  'Text = "Styles"
          Me.Text = TerminologyDtTable.Select("Term = 'Report'")(0).Item("Singular").ToString & " Styles"
          m_TabCtrlSelIndex = 2
          ToolStripContainer1.TopToolStripPanelVisible = False
          TableLayoutPanel1.RowStyles(1).Height = 0
          HDRFTRLabel.Visible = False
          StylesLabel.Visible = False
          GenButton.Text = "OK"
          Me.Height = 240
      End Select
    End Set
  End Property

  ''' <summary>
  ''' Page index restored on every Activated. It stays 0 when InitTabPageIndex is never set or gets
  ''' a value outside -1 to 2.
  ''' </summary>
  Private m_TabCtrlSelIndex As Integer

  Public ReadOnly Property IMDFileInst() As clsIMDFile
    Get
      Return m_IMDFileInst
    End Get
  End Property

  ''' <summary>
  ''' Doubles each single quote so names can sit inside quoted SQL literals; for example Bob's
  ''' becomes Bob''s. Every name concatenated into SQL in this form is passed through it.
  ''' </summary>
  Private Function SqlText(ByVal value As String) As String
    Return Replace(value, "'", "''")
  End Function

  ''' <summary>
  ''' Runs each time the form is activated. The label width is computed in Double and converted on
  ''' assignment, so a 451-pixel panel gives 150. Jumping to the blank page 3 first forces
  ''' SelectionChanged to fire even when the target page is already selected, so the toolbar checks
  ''' and Back/Next states are refreshed. Shown runs it too: Mono raises Activated only when a
  ''' window manager gives the dialog the focus.
  ''' </summary>
  Private Sub frmReportGenWizard2_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.Shown
    HDRFTRLabel.Width = Panel1.Width / 3
    TabControl1.SelectedIndex = 3
    TabControl1.SelectedIndex = m_TabCtrlSelIndex
  End Sub

  Private Sub frmReportGenWizard2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

  End Sub

  ''' <summary>
  ''' Updates the progress bar and the status text. The value must stay within 0 to Maximum (100),
  ''' or ProgressBar throws. DoEvents lets the form repaint while the UI thread is busy loading, but
  ''' it can also dispatch other pending events in the middle of the load.
  ''' </summary>
  Private Sub DisplayProgres(ByVal ival As Integer, ByVal str As String)
    pb.Value = ival
    pb.Refresh()
    lblProcess.Text = str
    lblProcess.Refresh()
    System.Windows.Forms.Application.DoEvents()
  End Sub


  ''' <summary>
  ''' Runs twice. The first pass, from the real Load event, only blanks the labels, disables the
  ''' buttons, starts Timer1 and returns, so the dialog appears at once. Timer1_Tick then calls this
  ''' method again, and with the timer enabled that second pass does the real work.
  ''' </summary>
  Private Sub frmReportGenWizard2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim drTmp As DataRow
    Dim dtTempl As DataTable
    Dim dtHdrFtrPgNum As DataTable

    Try
      Dim RowCount As Integer


      ' Timer1 has no Interval set, so it uses the Windows Forms default of 100 ms. The Enabled
      ' flag is the only thing that tells the two passes apart.
      If Timer1.Enabled = False Then
        lblProcess.Text = ""
        NextButton.Enabled = False
        BackButton.Enabled = False
        GenButton.Enabled = False
        CancelButton.Enabled = False
        HDRFTRLabel.Text = ""
        StylesLabel.Text = ""
        Timer1.Enabled = True
        Return
      End If


      ' Stopped immediately so the tick fires only once and the load is not repeated.
      Timer1.Enabled = False

      pb.Visible = True
      pb.Maximum = 100

      ' Tab headers are hidden at all times. Pages change only through the toolbar buttons,
      ' Back/Next and code.
      TabControl1.HideTabsMode = HideTabsModes.HideAlways
      HDRFTRLabel.Text = String.Empty
      StylesLabel.Text = String.Empty

      'clsRepGenReportSections
      DisplayProgres(16, "check existing table")
      ' Creates the saved-layout tables on first use. MRTFCombiTemplate holds one row per named
      ' layout, scoped by ProfileID. MRTFCombiTempInst holds one row per section file in a layout,
      ' keyed by FileID plus TemplateID.
      If m_IMDFileInst.DatabaseInst.CheckIfTableExists("MRTFCombiTemplate") = False Then
        m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [MRTFCombiTemplate] (TemplateID INTEGER NOT NULL PRIMARY KEY, TemplateName TEXT(50) NOT NULL, TemplateOrder INTEGER NOT NULL, ProfileID INTEGER NOT NULL)")
      End If
      If m_IMDFileInst.DatabaseInst.CheckIfTableExists("MRTFCombiTempInst") = False Then
        m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [MRTFCombiTempInst] (FileID INTEGER NOT NULL, FileOrder INTEGER, Included BIT, Hidden INTEGER, TemplateID INTEGER NOT NULL, PRIMARY KEY (FileID, TemplateID))")
      End If

      DisplayProgres(32, "Create clsHDRFTRPageNum")
      ' Created before LoadHDRFTRFromIMDFile, which is called on it below. The back reference
      ' gives it access to this form.
      m_HDRFTRPgNumInst = New clsHDRFTRPageNum()
      m_HDRFTRPgNumInst.ReportGenWizard2Form = Me

      DisplayProgres(48, "check existing tables")
      ' HDRFTRPgNumInst is seeded from HDRFTRPgNum once per row of Profile, in ProfileOrder, and
      ' only in the run that creates it. An existing table is never reseeded here.
      If m_IMDFileInst.DatabaseInst.CheckIfTableExists("HDRFTRPgNumInst") = False Then
        m_pForm.IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [HDRFTRPgNumInst] (ID INTEGER NOT NULL, Item TEXT(50) NOT NULL, InsChecked BIT, InsText TEXT(100), CompanyFormat INTEGER, ProfileID INTEGER NOT NULL, PRIMARY KEY (ID, ProfileID))")
        If m_IMDFileInst.DatabaseInst.CheckIfTableExists("Profile") Then
          dtTempl = m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile ORDER BY ProfileOrder ASC")
          dtHdrFtrPgNum = m_pForm.IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM HDRFTRPgNum ORDER BY ID ASC")
          For RowCount = 0 To dtTempl.Rows.Count - 1
            drTmp = dtTempl.Rows(RowCount)
            m_HDRFTRPgNumInst.PopulateHDRFTRPgNumInstTable(dtHdrFtrPgNum, CType(drTmp("ProfileID"), Integer))
          Next
        End If
      End If

      DisplayProgres(64, "execute LoadHDRFTRFromIMDFile")
      m_HDRFTRPgNumInst.LoadHDRFTRFromIMDFile()

      DisplayProgres(64, "Setting Style")
      ' The list view must be configured before LoadMRTFTemplList runs, because selecting the
      ' combo entry there fills the list at once. The result is a details view with check boxes
      ' and single selection, showing one 282-pixel column with no header.
      MasterRTFListView.View = View.Details
      MasterRTFListView.SmallImageList = m_ImageList
      MasterRTFListView.MultiSelect = False
      MasterRTFListView.CheckBoxes = True
      MasterRTFListView.Columns.Add("", 282, HorizontalAlignment.Left)

      MasterRTFListView.HeaderStyle = ColumnHeaderStyle.None


      DisplayProgres(80, "execute LoadMRTFTemplList")
      ' Fills the layout combo and selects its first entry. That selection triggers
      ' MRTFTemplComboBox_SelectedIndexChanged, which builds the section list.
      LoadMRTFTemplList()


      DisplayProgres(95, "execute PopulateStyleTabPages")
      ' Depends on m_MergeOption being set. It also sets m_StyleDBTblName, which Generate later
      ' updates.
      PopulateStyleTabPages()

      ' In MasterRTF mode only the default style is allowed. If the radio button was not already
      ' checked, checking it fires DefaultRadioButton_CheckedChanged, which removes every style
      ' tab except the first.
      If m_MergeOption = "MasterRTF" Then
        DefaultRadioButton.Checked = True
        AdvancedRadioButton.Enabled = False
      End If


      NextButton.Enabled = True
      BackButton.Enabled = True
      GenButton.Enabled = True
      CancelButton.Enabled = True

      DisplayProgres(100, "")
      pb.Visible = False

    Catch ex As Exception
      ' Any failure in the steps above skips the remaining setup. In that case the buttons stay
      ' disabled and the progress bar stays visible.
      MessageBox.Show(ex.Message, "Error in frmReportGenWizard2_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    Finally
      m_IsFormLoaded = Not Timer1.Enabled
    End Try

    dtTempl = Nothing
    dtHdrFtrPgNum = Nothing
    drTmp = Nothing
    ' The pages are built now: the page is chosen again, so its toolbar checks and buttons follow.
    frmReportGenWizard2_Activated(Me, EventArgs.Empty)

  End Sub

  ''' <summary>
  ''' Validates the header and footer text, then saves them through m_HDRFTRPgNumInst. It builds the
  ''' section table for the caller, stores the chosen style, and closes with OK. Double-clicking a
  ''' style node also calls this handler.
  ''' </summary>
  Private Sub GenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenButton.Click
    Dim drTmp As DataRow
    Dim RowIndex As Integer
    Dim FileID As Integer
    Dim LVItem As ListViewItem
    Dim ColumnAdded As DataColumn
    ' Validation exits through Return, which still runs the Finally. This flag stops that Finally
    ' from closing the form, so the user can correct the text.
    Dim KeepOpen As Boolean = False
    Try


      ' Trim makes text made only of spaces count as blank. The same check applies to the footer
      ' below.
      If HDRCheckBox.Checked Then
        If (String.IsNullOrEmpty(Trim(HDRTextBox.Text))) Then
          MessageBox.Show("Header text is blank." + vbNewLine + "Please, type for header.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
          KeepOpen = True
          Return
        End If
      End If

      If FTRCheckBox.Checked Then
        If (String.IsNullOrEmpty(Trim(FTRTextBox.Text))) Then
          MessageBox.Show("Footer text is blank." + vbNewLine + "Please, type for footer.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
          KeepOpen = True
          Return
        End If
      End If


      lblProcess.Text = "execute SaveHDRFTRToDBTables()"
      lblProcess.Refresh()
      m_HDRFTRPgNumInst.SaveHDRFTRToDBTables()

      lblProcess.Text = "save selected section"
      lblProcess.Refresh()
      ' A new table replaces any table from an earlier run. Its columns are FileID and FileOrder
      ' as Int32 and Included as Boolean.
      m_pForm.RepGenMRTFDtTable = New DataTable
      With m_pForm.RepGenMRTFDtTable
        ColumnAdded = New DataColumn("FileID")
        ColumnAdded.DataType = System.Type.GetType("System.Int32")
        .Columns.Add(ColumnAdded)
        ColumnAdded = New DataColumn("FileOrder")
        ColumnAdded.DataType = System.Type.GetType("System.Int32")
        .Columns.Add(ColumnAdded)
        ColumnAdded = New DataColumn("Included")
        ColumnAdded.DataType = System.Type.GetType("System.Boolean")
        .Columns.Add(ColumnAdded)

        ' The order comes only from each item's position in the list, numbered from 1. The third
        ' row gets FileOrder 3 no matter what order is stored in the database. FileID comes from
        ' the item Tag set when the list was filled.
        For RowIndex = 0 To MasterRTFListView.Items.Count - 1
          LVItem = MasterRTFListView.Items(RowIndex)
          FileID = CInt(LVItem.Tag)
          drTmp = .NewRow
          drTmp("FileID") = FileID
          drTmp("FileOrder") = RowIndex + 1
          If LVItem.Checked Then
            drTmp("Included") = True
          Else
            drTmp("Included") = False
          End If
          .Rows.Add(drTmp)
        Next

      End With

      ' With no WHERE clause this updates every row of the style table. The table is created with
      ' a single row, so this overwrites the one saved choice.
      m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE " & m_StyleDBTblName & " SET StyleTab = '" & SqlText(m_SelStyleInfo.StyleTabTitle) & "', StyleName = '" & SqlText(m_SelStyleInfo.StyleName) & "'")

      Me.DialogResult = DialogResult.OK
    Catch ex As Exception
      ' On any failure the caller sees Cancel, and the Finally still closes the form.
      Me.DialogResult = DialogResult.Cancel
      MessageBox.Show(ex.Message, "Error in GenButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    Finally
      If Not KeepOpen Then
        Me.Close()
      End If
    End Try

  End Sub

  Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub TabControl1_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl1.SelectionChanged

    Dim TableLayoutPanelCtrl1 As Windows.Forms.TableLayoutPanel = Nothing
    Dim ctrl As Windows.Forms.Control
    Dim StylesTreeCtrl As TreeControl
    Dim RowCount As Integer

    Try
      ' Ignored until the second Load pass has finished. After that, it keeps the toolbar checks,
      ' the style-edit buttons and Back/Next in step with the page. Page 3, used briefly by
      ' Activated, matches no case.
      If Not m_IsFormLoaded Then Exit Sub
      Select Case TabControl1.SelectedIndex
        Case 0
          HDRFTRToolStripButton.Checked = True
          RptConToolStripButton.Checked = False
          StylesToolStripButton.Checked = False

          NewStyleToolStripButton.Visible = False
          ToolStripSeparator3.Visible = False
          EditStyleToolStripButton.Visible = False

          BackButton.Enabled = False
          NextButton.Enabled = True

        Case 1
          HDRFTRToolStripButton.Checked = False
          RptConToolStripButton.Checked = True
          StylesToolStripButton.Checked = False

          NewStyleToolStripButton.Visible = False
          ToolStripSeparator3.Visible = False
          EditStyleToolStripButton.Visible = False

          BackButton.Enabled = True
          NextButton.Enabled = True

          MasterRTFListView.Focus()

        Case 2
          HDRFTRToolStripButton.Checked = False
          RptConToolStripButton.Checked = False
          StylesToolStripButton.Checked = True

          NewStyleToolStripButton.Visible = False
          ToolStripSeparator3.Visible = False
          EditStyleToolStripButton.Visible = False

          BackButton.Enabled = True
          NextButton.Enabled = False

          ' With advanced styles shown, this finds the panel whose Tag equals the selected style
          ' tab's title and focuses its tree. PopulateStyleTabPages tags each panel with its tab
          ' title. Children without a Tag are skipped.
          If DefaultRadioButton.Checked = False Then

            For RowCount = 0 To TabControl2.Controls.Count - 1

              ctrl = TabControl2.Controls(RowCount)
              If ctrl.Tag Is Nothing Then
                Continue For
              Else
                TableLayoutPanelCtrl1 = CType(ctrl, Windows.Forms.TableLayoutPanel)

                If TabControl2.SelectedTab.Title = TableLayoutPanelCtrl1.Tag Then
                  Exit For
                End If
              End If

            Next

            ' Each panel holds exactly one control, the tree, so index 0 is always that tree.
            StylesTreeCtrl = CType(TableLayoutPanelCtrl1.Controls(0), TreeControl)
            StylesTreeCtrl.Focus()
          End If


      End Select


    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in TabControl1_SelectionChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try
  End Sub

  ''' <summary>
  ''' The toolbar buttons only change the page. TabControl1_SelectionChanged does the rest of the
  ''' state update.
  ''' </summary>
  Private Sub HDRFTRToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HDRFTRToolStripButton.Click
    TabControl1.SelectedIndex = 0
  End Sub

  Private Sub RptConToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RptConToolStripButton.Click
    TabControl1.SelectedIndex = 1
  End Sub

  Private Sub StylesToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StylesToolStripButton.Click
    TabControl1.SelectedIndex = 2
  End Sub

  '-------------------------------------------------------------------------------
  ' <名前>
  ' LoadMRTFTemplList
  ' </名前>
  ' <機能概要>
  ' MRTFCombiTempList の Select All, Default, MRTF テンプレートデータの取得
  ' テンプレートコンボボックスへデータを設定
  ' </機能概要>
  '-------------------------------------------------------------------------------
  Private Sub LoadMRTFTemplList()
    ' Before the combo is filled, MasterRTFContent gets the SecGroup and Hidden columns if they
    ' are missing. This must run before the list view is filled, because that code reads both
    ' columns.
    Dim drTmp As DataRow
    Dim dtMstrRTFCntnt As DataTable
    Dim QueryUpdated As Boolean
    Dim DRTmpArr() As DataRow
    Dim RowCount As Integer
    Dim i As Integer

    Try

      ' QueryUpdated is True only in the run that adds SecGroup. Only then are default labels
      ' written, in table order: the third row read gets "Group 3". Existing labels are never
      ' overwritten later.
      If Not m_IMDFileInst.DatabaseInst.DoesFieldExist("MasterRTFContent", "SecGroup") Then
        QueryUpdated = True
        m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE MasterRTFContent ADD SecGroup TEXT(100)")
      End If

      If Not m_IMDFileInst.DatabaseInst.DoesFieldExist("MasterRTFContent", "Hidden") Then
        m_IMDFileInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE MasterRTFContent ADD Hidden INTEGER")
      End If

      If QueryUpdated Then
        dtMstrRTFCntnt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent")
        For RowCount = 0 To dtMstrRTFCntnt.Rows.Count - 1
          m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE MasterRTFContent SET SecGroup = 'Group " & (RowCount + 1).ToString & "' WHERE FileID = " & dtMstrRTFCntnt.Rows(RowCount)("FileID"))
        Next
      End If

      Me.DisplayProgres(82, "Query 1 - MRTFCombiTemplate")
      dtMstrRTFCntnt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MRTFCombiTemplate")
      Me.DisplayProgres(82, "Query 2 - MRTFCombiTemplate")
      ' The filter and the sort by TemplateOrder run in memory on the fetched table. Only layouts
      ' of the current profile reach the combo.
      DRTmpArr = dtMstrRTFCntnt.Select("ProfileID=" & m_IMDFileInst.SelProfileID, "TemplateOrder")

      MRTFTemplComboBox.Items.Clear()
      ' Placeholder for the unsaved current order. Later handlers recognise it by checking whether
      ' the text contains "Default", so a saved layout whose name contains that word is handled
      ' the same way.
      MRTFTemplComboBox.Items.Add("------------- Default -------------")
      For i = 0 To DRTmpArr.Length - 1
        drTmp = DRTmpArr(i)
        MRTFTemplComboBox.Items.Add(drTmp("TemplateName"))

      Next

      Me.DisplayProgres(82, "Set Combo - MRTFCombiTemplate")
      ' Clearing the items reset the selection to -1, so setting 0 always raises
      ' SelectedIndexChanged. That event refills the list view, including after Save As and
      ' Delete.
      MRTFTemplComboBox.SelectedIndex = 0

      DRTmpArr = Nothing
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in LoadMRTFTemplList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try

    ' Runs even when the code above failed, so the progress step always advances.
    Me.DisplayProgres(83, "End - MRTFCombiTemplate")
    drTmp = Nothing
    dtMstrRTFCntnt = Nothing
  End Sub



#Region "Public Member Functions"

  ''' <summary>
  ''' The file instance must be passed in here. Load and every database step use it without checking
  ''' for Nothing.
  ''' </summary>
  Public Sub New(ByVal IMDFileInst As clsIMDFile)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    m_IMDFileInst = IMDFileInst

  End Sub

#End Region

  ''' <summary>
  ''' Each of the three checkbox handlers rebuilds the whole summary in the order header, footer,
  ''' page number. Click is raised after Checked has already toggled. In the demo build, unchecking
  ''' after load is undone, m_pForm.Timer2 is started, and the summary is left unchanged.
  ''' </summary>
  Private Sub HDRCheckBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HDRCheckBox.Click

    If HDRCheckBox.Checked Then
      HDRTextBox.Enabled = True
      HeaderComboBox.Enabled = True
      HDRFTRLabel.Text = "Header: On" + vbNewLine
    Else
      If m_IsFormLoaded Then
        If IsDemoVersion Then
          HDRCheckBox.Checked = True
          m_pForm.Timer2.Enabled = True
          Exit Sub
        End If
      End If
      HDRTextBox.Enabled = False
      HeaderComboBox.Enabled = False
      HDRFTRLabel.Text = "Header: Off" + vbNewLine
    End If

    If FTRCheckBox.Checked Then
      HDRFTRLabel.Text += "Footer: On" + vbNewLine
    Else
      HDRFTRLabel.Text += "Footer: Off" + vbNewLine
    End If

    If PgNumCheckBox.Checked Then
      HDRFTRLabel.Text += "Page Number: On"
    Else
      HDRFTRLabel.Text += "Page Number: Off"
    End If

  End Sub

  ''' <summary>
  ''' Same pattern as the header handler, but here the footer controls are enabled or disabled and
  ''' the footer uncheck is what the demo build blocks.
  ''' </summary>
  Private Sub FTRCheckBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FTRCheckBox.Click
    If HDRCheckBox.Checked Then
      HDRFTRLabel.Text = "Header: On" + vbNewLine
    Else
      HDRFTRLabel.Text = "Header: Off" + vbNewLine
    End If

    If FTRCheckBox.Checked Then
      FTRTextBox.Enabled = True
      FooterComboBox.Enabled = True
      HDRFTRLabel.Text += "Footer: On" + vbNewLine
    Else
      If m_IsFormLoaded Then
        If IsDemoVersion Then
          FTRCheckBox.Checked = True
          m_pForm.Timer2.Enabled = True
          Exit Sub
        End If
      End If
      FTRTextBox.Enabled = False
      FooterComboBox.Enabled = False
      HDRFTRLabel.Text += "Footer: Off" + vbNewLine
    End If

    If PgNumCheckBox.Checked Then
      HDRFTRLabel.Text += "Page Number: On"
    Else
      HDRFTRLabel.Text += "Page Number: Off"
    End If

  End Sub

  ''' <summary>
  ''' Page numbering has no controls to enable. This handler only rebuilds the summary and blocks
  ''' unchecking in the demo build.
  ''' </summary>
  Private Sub PgNumCheckBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PgNumCheckBox.Click
    If HDRCheckBox.Checked Then
      HDRFTRLabel.Text = "Header: On" + vbNewLine
    Else
      HDRFTRLabel.Text = "Header: Off" + vbNewLine
    End If

    If FTRCheckBox.Checked Then
      HDRFTRLabel.Text += "Footer: On" + vbNewLine
    Else
      HDRFTRLabel.Text += "Footer: Off" + vbNewLine
    End If

    If PgNumCheckBox.Checked Then
      HDRFTRLabel.Text += "Page Number: On"
    Else
      If m_IsFormLoaded Then
        If IsDemoVersion Then
          PgNumCheckBox.Checked = True
          m_pForm.Timer2.Enabled = True
          Exit Sub
        End If
      End If
      HDRFTRLabel.Text += "Page Number: Off"
    End If

  End Sub

  ''' <summary>
  ''' Builds one style tab per folder. The "Normal" tab lists the .sty files in the root style
  ''' folder, and each subfolder gets a tab of its own files. Every tab holds a padded panel
  ''' containing a list-style TreeControl. InitTabControl2 then restores the saved choice.
  ''' </summary>
  Private Sub PopulateStyleTabPages()

    Dim DirecInfo As DirectoryInfo
    Dim DirecInfoArr() As DirectoryInfo
    Dim TPage As TabPage
    Dim TreeCtrl As TreeControl
    Dim RowCount As Integer
    Dim TComp As TableLayoutPanel

    Try

      ' OnTheFly clears the existing tabs first, including the designer's Standard tab. MasterRTF
      ' keeps them, and its new tabs are added after them.
      If m_MergeOption = "OnTheFly" Then
        With TabControl2.TabPages
          .Clear()
        End With
        DirecInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\Styles_Fly")
        m_StyleDBTblName = "Styles_Fly"
      ElseIf m_MergeOption = "MasterRTF" Then
        DirecInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\Styles_MRTF")
        m_StyleDBTblName = "Styles_MRTF"
      Else
        ' An unknown mode stops the build here. The catch below reports it, and no style tabs are
        ' added.
        Throw New Exception
      End If

      ' Every tree gets the same three handlers: click to choose a style, double-click to
      ' generate, and focus to re-highlight the stored choice.
      TreeCtrl = New TreeControl
      TreeCtrl.SetTreeControlStyle(TreeControlStyles.List)
      TreeCtrl.BorderStyle = TreeBorderStyle.None
      TreeCtrl.AutoEdit = False
      TreeCtrl.LineVisibility = LineBoxVisibility.Nowhere

      TreeCtrl.Dock = DockStyle.Fill
      AddHandler TreeCtrl.MouseClick, AddressOf TreeControl1_MouseClick
      AddHandler TreeCtrl.DoubleClick, AddressOf TreeControl1_DoubleClick
      AddHandler TreeCtrl.GotFocus, AddressOf TreeControl1_GotFocus

      '.........................................................................................

      TComp = SetupTableLayoutPanel()
      ' Placed in column 1, row 1, so the 5-pixel column and 10-pixel row from
      ' SetupTableLayoutPanel act as left and top margins.
      TComp.Controls.Add(TreeCtrl, 1, 1)
      ' The Tag must equal the tab title. Every panel lookup matches TabControl2.SelectedTab.Title
      ' against it.
      TComp.Tag = "Normal"

      TPage = New TabPage("Normal", TComp)
      TabControl2.TabPages.Add(TPage)

      '.........................................................................................

      UpdateTreeCtrl(TreeCtrl, DirecInfo.GetFiles)

      ' Only direct subfolders are read, each becoming one tab named after the folder. In
      ' MasterRTF mode a folder named WEB, in any case, is skipped.
      DirecInfoArr = DirecInfo.GetDirectories()
      For RowCount = 0 To DirecInfoArr.Length - 1
        DirecInfo = CType(DirecInfoArr.GetValue(RowCount), DirectoryInfo)
        If m_MergeOption = "MasterRTF" Then
          If DirecInfo.Name.ToUpper <> "WEB" Then

            TreeCtrl = New TreeControl
            TreeCtrl.SetTreeControlStyle(TreeControlStyles.List)
            TreeCtrl.BorderStyle = TreeBorderStyle.None
            TreeCtrl.AutoEdit = False
            TreeCtrl.LineVisibility = LineBoxVisibility.Nowhere

            TreeCtrl.Dock = DockStyle.Fill
            AddHandler TreeCtrl.MouseClick, AddressOf TreeControl1_MouseClick
            AddHandler TreeCtrl.DoubleClick, AddressOf TreeControl1_DoubleClick
            AddHandler TreeCtrl.GotFocus, AddressOf TreeControl1_GotFocus

            '.........................................................................................
            TComp = SetupTableLayoutPanel()
            TComp.Controls.Add(TreeCtrl, 1, 1)
            TComp.Tag = DirecInfo.Name

            TPage = New TabPage(DirecInfo.Name, TComp)
            TabControl2.TabPages.Add(TPage)

            '.........................................................................................

            UpdateTreeCtrl(TreeCtrl, DirecInfo.GetFiles)

          End If
        Else

          TreeCtrl = New TreeControl
          TreeCtrl.SetTreeControlStyle(TreeControlStyles.List)
          TreeCtrl.BorderStyle = TreeBorderStyle.None
          TreeCtrl.AutoEdit = False
          TreeCtrl.LineVisibility = LineBoxVisibility.Nowhere

          TreeCtrl.Dock = DockStyle.Fill
          AddHandler TreeCtrl.MouseClick, AddressOf TreeControl1_MouseClick


          AddHandler TreeCtrl.DoubleClick, AddressOf TreeControl1_DoubleClick
          AddHandler TreeCtrl.GotFocus, AddressOf TreeControl1_GotFocus


          '.........................................................................................

          TComp = SetupTableLayoutPanel()
          TComp.Controls.Add(TreeCtrl, 1, 1)
          TComp.Tag = DirecInfo.Name

          TPage = New TabPage(DirecInfo.Name, TComp)
          TabControl2.TabPages.Add(TPage)

          '.........................................................................................

          UpdateTreeCtrl(TreeCtrl, DirecInfo.GetFiles)

        End If
      Next

      ' Runs only after every tab exists, because it selects tabs by index or title.
      InitTabControl2()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in PopulateStyleTabPages", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try

  End Sub

  ''' <summary>
  ''' Restores or seeds the style choice. On the first run it creates the table and picks the first
  ''' style of the second tab. Later runs reselect the saved tab and name. Any failure along the way
  ''' falls back to "Default" with an empty file path, saves that, and exits.
  ''' </summary>
  Private Sub InitTabControl2()
    Dim ctrl As Windows.Forms.Control
    Dim RowCount, ItemCount As Integer
    Dim StylesTreeCtrl As TreeControl
    Dim StyleDt As DataTable
    Dim TableLayoutPanelCtrl1 As Windows.Forms.TableLayoutPanel

    Try
      TableLayoutPanelCtrl1 = Nothing
      StylesTreeCtrl = Nothing

      If m_IMDFileInst.DatabaseInst.CheckIfTableExists(m_StyleDBTblName) = False Then
        m_IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [" & m_StyleDBTblName & "] (StyleTab TEXT(50),StyleName TEXT(50))")
        m_IMDFileInst.DatabaseInst.ExecuteNonQuery("INSERT INTO " & m_StyleDBTblName & " VALUES ('', '')")

        Try
          ' Index 1 is the first tab after the root tab. With only one tab this throws, which
          ' leads to the Default fallback.
          TabControl2.TabPages(1).Selected = True
          m_SelStyleInfo.StyleTabTitle = TabControl2.SelectedTab.Title
        Catch ex As Exception
          m_SelStyleInfo.StyleTabTitle = "Default"
          m_SelStyleInfo.StyleName = "Default"
          m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE " & m_StyleDBTblName & " SET StyleTab = '" & SqlText(m_SelStyleInfo.StyleTabTitle) & "', StyleName = '" & SqlText(m_SelStyleInfo.StyleName) & "'")
          m_SelStyleFilePath = String.Empty

          StylesLabel.Text = "Style Tab: " & m_SelStyleInfo.StyleTabTitle & vbNewLine
          StylesLabel.Text += "Style Name: " & m_SelStyleInfo.StyleName
          Exit Sub
        End Try

        Try


          ' Mismatched panels are reset to Nothing, so when no panel matches, the cast after the
          ' loop fails and the catch applies the Default fallback.
          For RowCount = 0 To TabControl2.Controls.Count - 1
            ctrl = TabControl2.Controls(RowCount)
            If ctrl.Tag Is Nothing Then
              Continue For
            Else
              TableLayoutPanelCtrl1 = CType(ctrl, Windows.Forms.TableLayoutPanel)

              If TabControl2.SelectedTab.Title = TableLayoutPanelCtrl1.Tag Then
                Exit For
              Else
                TableLayoutPanelCtrl1 = Nothing
              End If
            End If
          Next

          StylesTreeCtrl = CType(TableLayoutPanelCtrl1.Controls(0), TreeControl)

          StylesTreeCtrl.ClearSelection()

          ' The first node is chosen. With an empty folder no node is selected, reading
          ' SelectedNode fails, and the catch applies the Default fallback.
          If StylesTreeCtrl.Nodes.Count > 0 Then
            StylesTreeCtrl.Nodes(0).Select()

          End If

          m_SelStyleInfo.StyleName = StylesTreeCtrl.SelectedNode.Text
          m_SelStyleFilePath = CStr(StylesTreeCtrl.SelectedNode.Tag)

        Catch ex As Exception
          m_SelStyleInfo.StyleTabTitle = "Default"
          m_SelStyleInfo.StyleName = "Default"

          m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE " & m_StyleDBTblName & " SET StyleTab = '" & SqlText(m_SelStyleInfo.StyleTabTitle) & "', StyleName = '" & SqlText(m_SelStyleInfo.StyleName) & "'")
          m_SelStyleFilePath = String.Empty

          StylesLabel.Text = "Style Tab: " & m_SelStyleInfo.StyleTabTitle & vbNewLine
          StylesLabel.Text += "Style Name: " & m_SelStyleInfo.StyleName
          Exit Sub
        End Try

        m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE " & m_StyleDBTblName & " SET StyleTab = '" & SqlText(m_SelStyleInfo.StyleTabTitle) & "', StyleName = '" & SqlText(m_SelStyleInfo.StyleName) & "'")
        m_SelStyleFilePath = CStr(StylesTreeCtrl.SelectedNode.Tag)
      Else
        StyleDt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM " & m_StyleDBTblName)
        If StyleDt.Rows.Count > 0 Then
          Try


            ' A saved tab of "Default" or "Standard", in any case, throws on purpose so the catch
            ' below records Default. The tab is looked up by its title, so a saved title with no
            ' matching tab ends the same way.
            If StyleDt.Rows(0).Item("StyleTab").ToString.ToUpper = "DEFAULT" Or StyleDt.Rows(0).Item("StyleTab").ToString.ToUpper = "STANDARD" Then
              Throw New Exception
            Else
              TabControl2.TabPages(StyleDt.Rows(0).Item("StyleTab")).Selected = True
            End If
            m_SelStyleInfo.StyleTabTitle = TabControl2.SelectedTab.Title
          Catch ex As Exception
            m_SelStyleInfo.StyleTabTitle = "Default"
            m_SelStyleInfo.StyleName = "Default"
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE " & m_StyleDBTblName & " SET StyleTab = '" & SqlText(m_SelStyleInfo.StyleTabTitle) & "', StyleName = '" & SqlText(m_SelStyleInfo.StyleName) & "'")
            m_SelStyleFilePath = String.Empty

            StylesLabel.Text = "Style Tab: " & m_SelStyleInfo.StyleTabTitle & vbNewLine
            StylesLabel.Text += "Style Name: " & m_SelStyleInfo.StyleName
            Exit Sub
          End Try

          Try
            For RowCount = 0 To TabControl2.Controls.Count - 1
              ctrl = TabControl2.Controls(RowCount)
              If ctrl.Tag Is Nothing Then
                Continue For
              Else
                TableLayoutPanelCtrl1 = CType(ctrl, Windows.Forms.TableLayoutPanel)

                If TabControl2.SelectedTab.Title = TableLayoutPanelCtrl1.Tag Then
                  Exit For
                Else
                  TableLayoutPanelCtrl1 = Nothing
                End If
              End If
            Next

            StylesTreeCtrl = CType(TableLayoutPanelCtrl1.Controls(0), TreeControl)

            StylesTreeCtrl.ClearSelection()

            ' Selects the node whose text equals the saved style name. If none matches, nothing is
            ' selected here, and the following reads end in the Default fallback.
            For ItemCount = 0 To StylesTreeCtrl.Nodes.Count - 1
              If StylesTreeCtrl.Nodes(ItemCount).Text = StyleDt.Rows(0).Item("StyleName") Then
                StylesTreeCtrl.Nodes(ItemCount).Select()
                Exit For
              End If
            Next

            m_SelStyleInfo.StyleName = StylesTreeCtrl.SelectedNode.Text
            m_SelStyleFilePath = CStr(StylesTreeCtrl.SelectedNode.Tag)
          Catch ex As Exception
            m_SelStyleInfo.StyleTabTitle = "Default"
            m_SelStyleInfo.StyleName = "Default"
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery("UPDATE " & m_StyleDBTblName & " SET StyleTab = '" & SqlText(m_SelStyleInfo.StyleTabTitle) & "', StyleName = '" & SqlText(m_SelStyleInfo.StyleName) & "'")
            m_SelStyleFilePath = String.Empty

            StylesLabel.Text = "Style Tab: " & m_SelStyleInfo.StyleTabTitle & vbNewLine
            StylesLabel.Text += "Style Name: " & m_SelStyleInfo.StyleName
            Exit Sub
          End Try
        End If
      End If

      ' Reached only when a style was actually found. Every fallback path sets this label itself
      ' before exiting.
      StylesLabel.Text = "Style Tab: " & m_SelStyleInfo.StyleTabTitle & vbNewLine
      StylesLabel.Text += "Style Name: " & m_SelStyleInfo.StyleName
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in InitTabControl2", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try

  End Sub

  ''' <summary>
  ''' Returns a white panel with a 5-pixel first column, a 10-pixel first row, and a second row
  ''' taking the rest. Callers put their tree in cell (1, 1).
  ''' </summary>
  Private Function SetupTableLayoutPanel() As Windows.Forms.TableLayoutPanel
    Dim cs As Windows.Forms.ColumnStyle
    Dim rs As Windows.Forms.RowStyle

    Dim TComp As New Windows.Forms.TableLayoutPanel
    TComp.BackColor = Color.White

    cs = New Windows.Forms.ColumnStyle()
    cs.SizeType = SizeType.Absolute
    cs.Width = 5
    TComp.ColumnStyles.Add(cs)

    rs = New Windows.Forms.RowStyle()
    rs.SizeType = SizeType.Absolute
    rs.Height = 10
    TComp.RowStyles.Add(rs)

    rs = New Windows.Forms.RowStyle()
    rs.SizeType = SizeType.Percent
    rs.Height = 100
    TComp.RowStyles.Add(rs)

    Return TComp
  End Function

  ''' <summary>
  ''' Replaces the tree's nodes with one node per file whose extension is .sty, ignoring case; other
  ''' files are skipped. For "Blue.STY" the node text is "Blue" and its Tag is the full path, which
  ''' becomes m_SelStyleFilePath when the node is chosen.
  ''' </summary>
  Private Sub UpdateTreeCtrl(ByVal TreeCtrl As TreeControl, ByVal ArrFileInfo() As System.IO.FileInfo)
    Dim SFileInfo As System.IO.FileInfo
    Dim FileTitle As String
    Dim lItem As Crownwood.DotNetMagic.Controls.Node
    Dim RowCount As Integer

    TreeCtrl.Nodes.Clear()
    For RowCount = 0 To ArrFileInfo.Length - 1
      SFileInfo = CType(ArrFileInfo.GetValue(RowCount), System.IO.FileInfo)
      If UCase(SFileInfo.Extension) = ".STY" Then
        FileTitle = Path.GetFileNameWithoutExtension(SFileInfo.FullName)

        lItem = New Crownwood.DotNetMagic.Controls.Node(FileTitle)
        ' Image 0 is the "Style.ico" entry of ImageList1. The Tahoma 8 font is created anew for
        ' each node.
        lItem.Image = Me.ImageList1.Images.Item(0)
        lItem.NodeFont = New Font("Tahoma", 8)
        lItem.Tag = SFileInfo.FullName
        TreeCtrl.Nodes.Add(lItem)
      End If
    Next

  End Sub

  ''' <summary>
  ''' Any click with a node selected records that node as the current style and updates the summary.
  ''' A right-click also opens the Delete menu at the pointer, except in the demo build.
  ''' </summary>
  Private Sub TreeControl1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Dim TreeCtrl As TreeControl

    TreeCtrl = CType(sender, TreeControl)

    If TreeCtrl.SelectedNode Is Nothing Then
      Exit Sub
    End If

    m_SelStyleInfo.StyleTabTitle = TabControl2.SelectedTab.Title
    m_SelStyleInfo.StyleName = TreeCtrl.SelectedNode.Text
    StylesLabel.Text = "Style Tab: " & m_SelStyleInfo.StyleTabTitle & vbNewLine
    StylesLabel.Text += "Style Name: " & m_SelStyleInfo.StyleName

    m_SelStyleFilePath = CStr(TreeCtrl.SelectedNode.Tag)

    If e.Button = System.Windows.Forms.MouseButtons.Right Then
      If IsDemoVersion Then
        Exit Sub
      End If
      m_DelStyleFilePath = CStr(CType(TreeCtrl, Control).Tag)
      ContextMenuStrip1.Show(TreeCtrl, e.X, e.Y)
    End If

  End Sub

  ''' <summary>
  ''' Double-clicking a style runs the full Generate path, so the choice is saved and the dialog
  ''' closes.
  ''' </summary>
  Private Sub TreeControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    GenButton_Click(sender, e)
  End Sub

  Private Sub TabControl2_SelectionChanged(ByVal sender As Crownwood.DotNetMagic.Controls.TabControl, ByVal oldPage As Crownwood.DotNetMagic.Controls.TabPage, ByVal newPage As Crownwood.DotNetMagic.Controls.TabPage) Handles TabControl2.SelectionChanged
    Try

      ' Re-highlights the stored style when the user switches style tabs, but only after load and
      ' while advanced styles are active.
      If m_IsFormLoaded And DefaultRadioButton.Checked = False Then
        RefreshTreeNodesWithCurSelStyle()
      End If


    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in TabControl2_SelectionChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try
  End Sub

  ''' <summary>
  ''' Clears the selection in the tree of the selected style tab. It selects a node again only if
  ''' this tab is the one the stored style came from, so other tabs show no selection. If no panel's
  ''' Tag matches, the last tagged panel examined is used.
  ''' </summary>
  Private Sub RefreshTreeNodesWithCurSelStyle()
    Dim ItemCount As Integer
    Dim StylesTreeCtrl As TreeControl
    Dim ctrl As Windows.Forms.Control
    Dim TableLayoutPanelCtrl1 As Windows.Forms.TableLayoutPanel = Nothing
    Dim RowCount As Integer
    Dim tNode As Node

    For ItemCount = 0 To TabControl2.Controls.Count - 1
      ctrl = TabControl2.Controls(ItemCount)
      If ctrl.Tag Is Nothing Then
        Continue For
      Else
        TableLayoutPanelCtrl1 = CType(ctrl, Windows.Forms.TableLayoutPanel)

        If TabControl2.SelectedTab.Title = TableLayoutPanelCtrl1.Tag Then
          Exit For
        End If
      End If
    Next

    StylesTreeCtrl = CType(TableLayoutPanelCtrl1.Controls(0), TreeControl)
    StylesTreeCtrl.ClearSelection()

    For RowCount = 0 To StylesTreeCtrl.Nodes.Count - 1
      tNode = StylesTreeCtrl.Nodes(RowCount)
      If TabControl2.SelectedTab.Title = m_SelStyleInfo.StyleTabTitle And tNode.Text = m_SelStyleInfo.StyleName Then
        tNode.Select()
      End If
    Next
    StylesTreeCtrl.Focus()
  End Sub

  ''' <summary>
  ''' Focusing any style tree re-applies the stored selection. A user's click is then recorded by
  ''' the MouseClick handler.
  ''' </summary>
  Private Sub TreeControl1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    RefreshTreeNodesWithCurSelStyle()
  End Sub

  ''' <summary>
  ''' Moves the selected section up one place by removing it and inserting the same item at the new
  ''' index. Its check state and FileID Tag move with it: the item at index 2 lands at 1. The first
  ''' item cannot move, because its new index would be -1.
  ''' </summary>
  Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
    Dim lvItem As ListViewItem
    Dim SelIndex As Integer
    Dim NewSelIndex As Integer

    Try

      If MasterRTFListView.SelectedItems.Count > 0 Then

        lvItem = MasterRTFListView.SelectedItems(0)
        SelIndex = MasterRTFListView.SelectedIndices(0)
        NewSelIndex = SelIndex - 1
        If NewSelIndex < 0 Then Exit Sub

        MasterRTFListView.Items.RemoveAt(SelIndex)
        lvItem = MasterRTFListView.Items.Insert(NewSelIndex, lvItem)
        lvItem.Selected = True
        MasterRTFListView.Focus()

      Else
        ' With nothing selected the user is told so, and the page is reselected so the list is
        ' focused again.
        MessageBox.Show("Please select one of the report templates on the left you would like to move up.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        TabControl1.SelectedIndex = 1
        Exit Sub
      End If

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in UpButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try

  End Sub

  ''' <summary>
  ''' Mirror of UpButton_Click. The last item stops here because its new index would equal
  ''' Items.Count.
  ''' </summary>
  Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click
    Dim lvItem As ListViewItem
    Dim SelIndex As Integer
    Dim NewSelIndex As Integer

    Try

      If MasterRTFListView.SelectedItems.Count > 0 Then

        lvItem = MasterRTFListView.SelectedItems(0)
        SelIndex = MasterRTFListView.SelectedIndices(0)
        NewSelIndex = SelIndex + 1
        If NewSelIndex > MasterRTFListView.Items.Count - 1 Then Exit Sub

        MasterRTFListView.Items.RemoveAt(SelIndex)
        lvItem = MasterRTFListView.Items.Insert(NewSelIndex, lvItem)
        lvItem.Selected = True
        MasterRTFListView.Focus()

      Else
        MessageBox.Show("Please select one of the report templates on the left you would like to move down.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        TabControl1.SelectedIndex = 1
        Exit Sub
      End If

    Catch ex As Exception

      MessageBox.Show(ex.Message, "Error in DownButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

    End Try

  End Sub

  ''' <summary>
  ''' Ticks Select All only when the list has at least one item and every item is checked. An empty
  ''' list leaves it unticked. Setting Checked in code does not raise Click, so this does not
  ''' re-check the items.
  ''' </summary>
  Private Sub UpdateSelectAllChkBox()
    Dim IsAllChecked As Boolean
    Dim RowCount As Integer
    Dim FileID As Integer
    Dim LVItem As ListViewItem

    If MasterRTFListView.Items.Count > 0 Then
      IsAllChecked = True
    Else
      IsAllChecked = False
    End If

    For RowCount = 0 To MasterRTFListView.Items.Count - 1
      LVItem = MasterRTFListView.Items(RowCount)
      FileID = CInt(LVItem.Tag)

      If LVItem.Checked = False Then
        IsAllChecked = False
        Exit For
      End If
    Next

    SelectAllCheckBox.Checked = IsAllChecked
  End Sub

  ''' <summary>
  ''' Applies the box's new state to every section in the list. An empty list does nothing.
  ''' </summary>
  Private Sub SelectAllCheckBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllCheckBox.Click
    Dim RowCount As Integer
    Dim LVItem As ListViewItem

    For RowCount = 0 To MasterRTFListView.Items.Count - 1
      LVItem = MasterRTFListView.Items(RowCount)
      LVItem.Checked = SelectAllCheckBox.Checked
    Next

  End Sub

  ''' <summary>
  ''' OnTheFly mode skips Report Contents and goes from page 0 straight to Styles. On page 2, or
  ''' with an unknown mode, Next does nothing.
  ''' </summary>
  Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
    Select Case TabControl1.SelectedIndex
      Case 0
        If m_MergeOption = "OnTheFly" Then
          TabControl1.SelectedIndex = 2
        ElseIf m_MergeOption = "MasterRTF" Then
          TabControl1.SelectedIndex = 1
        End If
      Case 1
        TabControl1.SelectedIndex = 2

    End Select
  End Sub

  ''' <summary>
  ''' Mirror of Next: from Styles, OnTheFly returns to page 0 and MasterRTF to page 1.
  ''' </summary>
  Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
    Select Case TabControl1.SelectedIndex
      Case 1
        TabControl1.SelectedIndex = 0
      Case 2
        If m_MergeOption = "OnTheFly" Then
          TabControl1.SelectedIndex = 0
        ElseIf m_MergeOption = "MasterRTF" Then
          TabControl1.SelectedIndex = 1
        End If
    End Select
  End Sub

  ''' <summary>
  ''' Rebuilds the folder tabs and restores the saved style when advanced styles are switched on.
  ''' </summary>
  Private Sub AdvancedRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedRadioButton.CheckedChanged
    If AdvancedRadioButton.Checked Then

      PopulateStyleTabPages()

    End If
  End Sub

  ''' <summary>
  ''' Keeps only the first style tab and selects it. The summary then shows Default, and
  ''' m_SelStyleInfo and the style file path are set to the default choice.
  ''' </summary>
  Private Sub DefaultRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultRadioButton.CheckedChanged
    If DefaultRadioButton.Checked Then
      m_SelStyleInfo.StyleTabTitle = "Default"
      m_SelStyleInfo.StyleName = "Default"
      m_SelStyleFilePath = String.Empty

      TabControl2.TabPages(0).Selected = True
      While TabControl2.TabPages.Count > 1
        TabControl2.TabPages.RemoveAt(1)
      End While

      StylesLabel.Text = "Style Tab: Default" & vbNewLine
      StylesLabel.Text += "Style Name: Default"
    End If
  End Sub

  ''' <summary>
  ''' Saves the current list as a new named layout for the current profile. Visible sections are
  ''' written first, in list order with their check state. Sections not shown in the list are then
  ''' appended from the source table. Finally the combo is reloaded.
  ''' </summary>
  Private Sub SaveAsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsButton.Click
    Dim drTmp As DataRow
    Dim dtTempl As DataTable
    Dim FileID As Integer
    Dim FileIDArr As System.Collections.ArrayList

    Dim DRArr() As DataRow = Nothing
    Dim SecGroup As String
    Dim RowCount2 As Integer
    Dim RowCount3 As Integer
    Dim Included As Integer
    Dim NewTemplID As Integer
    Dim NewTemplOrder As Integer
    Dim lvItem As ListViewItem
    Dim DtMstrRTFCntnt As DataTable
    Dim DtMstrRTFCntntInst As DataTable
    Dim SqlStmnt As String


    Try

      Dim frmSaveLayout As New frmSaveAsTempl()

      If frmSaveLayout.ShowDialog() = DialogResult.OK Then

        ' Rejects a trimmed name that already exists for this profile. The same name may still
        ' exist under another profile.
        SqlStmnt = "SELECT * FROM MRTFCombiTemplate WHERE TemplateName = '" & SqlText(Trim(frmSaveLayout.TemplateName)) & "' " & _
                   "AND ProfileID = " & m_IMDFileInst.SelProfileID

        dtTempl = m_pForm.IMDFileInst.DatabaseInst.ExecuteReader(SqlStmnt)
        If dtTempl.Rows.Count > 0 Then
          MessageBox.Show(Trim(frmSaveLayout.TemplateName) & " already exists.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        ' The order comes from the last row by TemplateOrder across all profiles, plus 1: orders
        ' 1, 2 and 5 give 6, and an empty table gives 1.
        dtTempl = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MRTFCombiTemplate ORDER BY TemplateOrder")
        NewTemplID = m_IMDFileInst.DatabaseInst.GetNextNodeIDFromDtTable(dtTempl, "TemplateID")

        If dtTempl.Rows.Count > 0 Then
          drTmp = dtTempl.Rows(dtTempl.Rows.Count - 1)
          NewTemplOrder = drTmp("TemplateOrder") + 1
        Else
          NewTemplOrder = 1
        End If

        SqlStmnt = "INSERT INTO MRTFCombiTemplate (TemplateID, TemplateName, TemplateOrder, ProfileID) " & _
                   "VALUES (" & NewTemplID & ", '" & SqlText(frmSaveLayout.TemplateName) & "', " & NewTemplOrder & ", " & m_IMDFileInst.SelProfileID & ")"

        m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SqlStmnt)

        ' Profile -1 reads the shared MasterRTFContent; a positive profile reads
        ' MasterRTFContentInst. For 0 or other negative IDs neither table is loaded.
        If m_IMDFileInst.SelProfileID = -1 Then
          DtMstrRTFCntnt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContent")
        ElseIf m_IMDFileInst.SelProfileID > 0 Then
          DtMstrRTFCntntInst = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContentInst")
        End If

        FileIDArr = New System.Collections.ArrayList
        ' Each list item's position + 1 becomes its FileOrder. Included is 1 or 0 from the check
        ' box. Hidden is copied from the matching source row, with null or empty written as SQL
        ' NULL. FileIDArr records each FileID written here so the second loop can skip it.
        For RowCount2 = 0 To Me.MasterRTFListView.Items.Count - 1
          lvItem = MasterRTFListView.Items(RowCount2)
          FileID = CInt(lvItem.Tag)
          If m_IMDFileInst.SelProfileID = -1 Then
            DRArr = DtMstrRTFCntnt.Select("FileID = " & FileID)
          ElseIf m_IMDFileInst.SelProfileID > 0 Then
            DRArr = DtMstrRTFCntntInst.Select("FileID = " & FileID & " AND ProfileID = " & m_IMDFileInst.SelProfileID)
          End If

          ' Assumes every listed FileID has a row in the source table. A missing row makes this
          ' index fail, and the error is reported after the layout row has already been inserted.
          drTmp = DRArr(0)
          If lvItem.Checked Then
            Included = 1
          Else
            Included = 0
          End If

          If IsDBNull(drTmp("Hidden")) Then
            SecGroup = "NULL"
          Else
            If String.IsNullOrEmpty(drTmp("Hidden")) Then
              SecGroup = "NULL"
            Else
              SecGroup = drTmp("Hidden")
            End If
          End If

          SqlStmnt = "INSERT INTO MRTFCombiTempInst (FileID, FileOrder, Included, Hidden, TemplateID) " & _
                     "VALUES (" & drTmp("FileID") & ", " & RowCount2 + 1 & ", " & Included & ", " & SecGroup & ", " & NewTemplID & ")"
          m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SqlStmnt)
          FileIDArr.Add(FileID)

        Next

        ' After the first loop, RowCount2 equals Items.Count. Sections missing from the list
        ' therefore continue the numbering in source FileOrder: with 4 listed items, the first
        ' extra row gets FileOrder 5, the next 6. Their Included value is copied from the source
        ' row.
        If m_IMDFileInst.SelProfileID = -1 Then
          DRArr = DtMstrRTFCntnt.Select("", "FileOrder ASC")
        ElseIf m_IMDFileInst.SelProfileID > 0 Then
          DRArr = DtMstrRTFCntntInst.Select("ProfileID = " & m_IMDFileInst.SelProfileID, "FileOrder ASC")
        End If

        For RowCount3 = 0 To DRArr.GetUpperBound(0)
          drTmp = DRArr(RowCount3)
          If Not FileIDArr.Contains(drTmp("FileID")) Then

            If IsDBNull(drTmp("Hidden")) Then
              SecGroup = "NULL"
            Else
              If String.IsNullOrEmpty(drTmp("Hidden")) Then
                SecGroup = "NULL"
              Else
                SecGroup = drTmp("Hidden")
              End If
            End If

            SqlStmnt = "INSERT INTO MRTFCombiTempInst (FileID, FileOrder, Included, Hidden, TemplateID) " & _
                       "VALUES (" & drTmp("FileID") & ", " & RowCount2 + 1 & ", " & drTmp("Included") & ", " & SecGroup & ", " & NewTemplID & ")"
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SqlStmnt)
            RowCount2 += 1
          End If
        Next

        ' Reloading selects the Default entry again, so the list shows the default order rather
        ' than the layout just saved.
        LoadMRTFTemplList()

      End If

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in SaveAsButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    Finally
      ' Always returns to the Report Contents page, whether the save succeeded, was cancelled or
      ' failed.
      TabControl1.SelectedIndex = 1
    End Try

  End Sub

  ''' <summary>
  ''' Rebuilds the section list for the chosen combo entry. Default reads MasterRTFContent for
  ''' profile -1, or MasterRTFContentInst filtered by profile for a positive profile. A saved layout
  ''' reads its MRTFCombiTempInst rows. Both sources are sorted by FileOrder.
  ''' </summary>
  Private Sub MRTFTemplComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MRTFTemplComboBox.SelectedIndexChanged
    Dim drTmp As DataRow
    Dim dtTempl As DataTable
    Dim RowCount As Integer
    Dim TemplateID As Integer
    Dim DRArr() As DataRow = Nothing
    Dim DRArr2() As DataRow = Nothing
    Dim SecGroup As Integer
    Dim lvItem As ListViewItem
    Dim DtMstrRTFCntnt As DataTable
    Dim lvItemLabel As String = String.Empty
    Dim strType As String

    Try

      Me.DisplayProgres(84, "Start setting RTF List")

      ' The Default placeholder cannot be deleted, so the Delete button is hidden while it is
      ' selected.
      If MRTFTemplComboBox.SelectedItem.ToString.Contains("Default") Then
        DelButton.Visible = False
      Else
        DelButton.Visible = True
      End If

      ' Always loaded, even in profile mode, because each list label is taken from this table's
      ' SecGroup column for the row's FileID.
      DtMstrRTFCntnt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT FileID, FileName, FileOrder, Included, SecGroup, Hidden FROM MasterRTFContent")

      If m_IMDFileInst.SelProfileID = -1 Then

        If MRTFTemplComboBox.SelectedItem.ToString.Contains("Default") Then
          DRArr = DtMstrRTFCntnt.Select("", "FileOrder ASC")
        Else

          strType = "SELECT * FROM MRTFCombiTemplate WHERE TemplateName = '" & SqlText(MRTFTemplComboBox.SelectedItem.ToString) & "' " & _
                    "AND ProfileID = " & m_IMDFileInst.SelProfileID

          dtTempl = m_IMDFileInst.DatabaseInst.ExecuteReader(strType)
          ' Assumes the selected name exists for this profile. Otherwise Rows(0) fails and the
          ' catch reports the error.
          TemplateID = dtTempl.Rows(0).Item("TemplateID")
          dtTempl = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MRTFCombiTempInst WHERE TemplateID = " & TemplateID)
          DRArr = dtTempl.Select("", "FileOrder ASC")

        End If

      ElseIf m_IMDFileInst.SelProfileID > 0 Then

        If MRTFTemplComboBox.SelectedItem.ToString.Contains("Default") Then
          Me.DisplayProgres(84, "Querying MasterRTFContentInst")
          dtTempl = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MasterRTFContentInst")
          Me.DisplayProgres(84, "Filtering MasterRTFContentInst")
          DRArr = dtTempl.Select("ProfileID = " & m_IMDFileInst.SelProfileID, "FileOrder ASC")
        Else

          strType = "SELECT * FROM MRTFCombiTemplate WHERE TemplateName = '" & SqlText(MRTFTemplComboBox.SelectedItem.ToString) & "' " & _
                    "AND ProfileID = " & m_IMDFileInst.SelProfileID

          dtTempl = m_IMDFileInst.DatabaseInst.ExecuteReader(strType)
          TemplateID = dtTempl.Rows(0).Item("TemplateID")
          dtTempl = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MRTFCombiTempInst WHERE TemplateID = " & TemplateID)
          DRArr = dtTempl.Select("", "FileOrder ASC")
        End If

      End If

      Me.DisplayProgres(84, "Setting RTF")
      MasterRTFListView.Items.Clear()
      For RowCount = 0 To DRArr.GetUpperBound(0)

        drTmp = DRArr(RowCount)
        TemplateID = drTmp("FileID")
        ' A null Hidden counts as 0. Only rows with Hidden 0 become list items, so a row with
        ' Hidden 1 is left out here. Save As later adds such rows back after the visible ones.
        If Not IsDBNull(drTmp("Hidden")) Then
          SecGroup = drTmp("Hidden")
        Else
          SecGroup = 0
        End If
        If SecGroup = 0 Then
          DRArr2 = DtMstrRTFCntnt.Select("FileID = " & drTmp("FileID"))
          ' Requires the FileID to exist in MasterRTFContent, and the label is that row's SecGroup
          ' text.
          lvItemLabel = DRArr2(0).Item("SecGroup")
          lvItem = MasterRTFListView.Items.Add(lvItemLabel, 6)
          If CBool(drTmp("Included")) Then
            lvItem.Checked = True
          Else
            lvItem.Checked = False
          End If

          ' The FileID in the Tag is what Generate, Save As and the Up/Down moves carry, not the
          ' label.
          lvItem.Tag = drTmp("FileID")

        End If
      Next

      Me.DisplayProgres(84, "Select All Check Box")
      ' Brings Select All into line with the check states just loaded.
      UpdateSelectAllChkBox()

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in MRTFTemplComboBox_SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    Finally
      MasterRTFListView.Focus()
    End Try

  End Sub

  ''' <summary>
  ''' Deletes the selected saved layout after confirmation. Its section rows are removed before the
  ''' layout row, so no rows remain pointing at a deleted TemplateID. Reloading the combo then
  ''' selects Default and refills the list.
  ''' </summary>
  Private Sub DelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelButton.Click
    Dim dtTempl As DataTable
    Dim TemplateID As Integer

    Try
      If MessageBox.Show("Would you like to delete the template of '" & MRTFTemplComboBox.SelectedItem.ToString & "'", m_MDIParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
        Dim SqlStment As String
        SqlStment = "SELECT * FROM MRTFCombiTemplate WHERE TemplateName = '" & SqlText(MRTFTemplComboBox.SelectedItem.ToString) & "' " & _
                    "AND ProfileID = " & m_IMDFileInst.SelProfileID

        dtTempl = m_IMDFileInst.DatabaseInst.ExecuteReader(SqlStment)
        TemplateID = dtTempl.Rows(0).Item("TemplateID")

        SqlStment = "DELETE FROM MRTFCombiTempInst WHERE TemplateID = " & TemplateID
        m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SqlStment)

        SqlStment = "DELETE FROM MRTFCombiTemplate WHERE TemplateID = " & TemplateID
        m_IMDFileInst.DatabaseInst.ExecuteNonQuery(SqlStment)

        LoadMRTFTemplList()
      End If

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error in DelButton_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    Finally
      TabControl1.SelectedIndex = 1
    End Try

  End Sub

  ''' <summary>
  ''' Events from m_HDRFTRPgNumInst rerun the matching checkbox handler. This refreshes the summary
  ''' and the enabled state of the text box and combo box.
  ''' </summary>
  Private Sub m_HDRFTRPgNumInst_FTRCheckBoxClick() Handles m_HDRFTRPgNumInst.FTRCheckBoxClick
    FTRCheckBox_Click(Me, EventArgs.Empty)
  End Sub

  Private Sub m_HDRFTRPgNumInst_HDRCheckBoxClick() Handles m_HDRFTRPgNumInst.HDRCheckBoxClick
    HDRCheckBox_Click(Me, EventArgs.Empty)
  End Sub

  ''' <summary>
  ''' This tick is the only trigger for the second Load pass. Load disables the timer on that pass,
  ''' so it fires once per form load.
  ''' </summary>
  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    frmReportGenWizard2_Load(Nothing, Nothing)
  End Sub
End Class
