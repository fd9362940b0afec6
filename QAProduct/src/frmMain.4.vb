Imports System.IO
Imports SubSystems
Imports Microsoft.Office.Interop
Imports ___Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word
Imports QAProduct.modCustomFunctions
Imports QAProduct.modGlobalVariables
Imports System.Web.UI
Imports CrownWood.Win.Dialogs
Imports AxDSOFramer
Imports SpreadsheetGear
Imports BRADANOR_Product_Activation

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm
    
#Region "FORM LOAD"

    ''' <summary>
    ''' Sets up menus for the product type and licensed edition. It then makes sure the settings
    ''' tables exist in the IMD database and mirrors their stored values in check states. Last, it
    ''' builds the tree, worksheet and RTF tabs and opens the IMD file if it is on disk. Any
    ''' exception stops the rest of the setup at that point and only shows a message box; GC.Collect
    ''' runs either way.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Write the Plan"
            ' The search and replace keyword lists start empty each time the form loads.
            m_ArrSrchKeyword = New ArrayList
            m_ArrRepKeyword = New ArrayList

            WorkbookView1.ContextMenuStrip = Nothing

            ' The main menu strip and toolbar start hidden.
            Me.MenuStrip1.Visible = False
            ToolStrip1.Visible = False
            'need to hide row/col menu here
            If gbProdType = ProductType.BT Then
                Me.ViewSampleManualToolStripMenuItem.Visible = False
                Me.ToolStripSeparator11.Visible = False
            End If
            ' Row and column hide/unhide items are kept only for the CN product type. For CN, the
            ' HidddenCells table is created on first load. Its primary key is (SheetName,
            ' CellType, Seq), so a second row with the same sheet, cell type and sequence is
            ' rejected.
            If gbProdType <> ProductType.CN Then
                Me.ShowHideRowsToolStripMenuItem.Visible = False
                Me.ShowHideColumnsToolStripMenuItem.Visible = False
                Me.UnhideRowsToolStripMenuItem.Visible = False
                Me.UnhideColumnsToolStripMenuItem.Visible = False
            Else
                'create hidden cells table if not exists 
                If Not m_IMDFileInst.DatabaseInst.CheckIfTableExists("HidddenCells") Then
                    m_IMDFileInst.DatabaseInst.ExecuteNonQuery("create table HidddenCells (SheetName Text(50), [CellType] Text(1), [Seq] integer, [CVALUE] Text(5), CONSTRAINT PrimaryKey PRIMARY KEY(SheetName, [CellType], [Seq])  )")
                End If
            End If

            ' MDIParentForm must be set here, before the edition checks below read ActivationInst
            ' through it and before the tree label handlers use its ProdTitle.
            MDIParentForm = Me.MdiParent
            Me.ReportTitlePageToolStripMenuItem.Visible = False
            ShowButtonsToolStripButton.Visible = gbShowButton

            AcceptTextButton.BackColor = Color.FromArgb(191, 219, 255)

            ' The question and answer context menus reuse the main Edit menu icons, so both show
            ' the same images.
            QCutContextMenuItem.Image = CutToolStripMenuItem.Image
            QCopyContextMenuItem.Image = CopyToolStripMenuItem.Image
            QPasteContextMenuItem.Image = PasteToolStripMenuItem.Image
            CutContextMenuItem.Image = CutToolStripMenuItem.Image
            CopyContextMenuItem.Image = CopyToolStripMenuItem.Image
            PasteContextMenuItem.Image = PasteToolStripMenuItem.Image

            Me.MasterReportTemplatertfAdminToolStripMenuItem.Enabled = False
            Me.TreeViewAdminToolStripMenuItem.Enabled = False

            ' Edition is read from the activation instance when IsNewPiracy is True, and from
            ' MyAppInfo otherwise. Both branches map the same way: the top edition (Author or
            ' ConsultantAuthor) gets export/import, template editing and save-as-template.
            ' Consultant loses template editing. Individual or Enterprise keep only export/import.
            ' Any other edition gets none of them.
            If (IsNewPiracy = True) Then
                If MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Author Then
                    Me.ToolStripSeparator19.Visible = True
                    Me.ExportImportToolStripMenuItem.Visible = True
                    Me.ToolStripSeparator15.Visible = True
                    Me.EditTemplateToolStripMenuItem.Visible = True
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = True
                ElseIf MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant Then
                    Me.ToolStripSeparator19.Visible = True
                    Me.ExportImportToolStripMenuItem.Visible = True
                    Me.ToolStripSeparator15.Visible = False
                    Me.EditTemplateToolStripMenuItem.Visible = False
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = True
                ElseIf MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Individual Then
                    Me.ToolStripSeparator19.Visible = True
                    Me.ExportImportToolStripMenuItem.Visible = True
                    Me.ToolStripSeparator15.Visible = False
                    Me.EditTemplateToolStripMenuItem.Visible = False
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = False
                Else
                    Me.ToolStripSeparator19.Visible = False
                    Me.ExportImportToolStripMenuItem.Visible = False
                    Me.ToolStripSeparator15.Visible = False
                    Me.EditTemplateToolStripMenuItem.Visible = False
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = False
                End If
            Else
                If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                    Me.ToolStripSeparator19.Visible = True
                    Me.ExportImportToolStripMenuItem.Visible = True
                    Me.ToolStripSeparator15.Visible = True
                    Me.EditTemplateToolStripMenuItem.Visible = True
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = True
                ElseIf MyAppInfo.CurProdEdition = ProductEdition.Consultant Then
                    Me.ToolStripSeparator19.Visible = True
                    Me.ExportImportToolStripMenuItem.Visible = True
                    Me.ToolStripSeparator15.Visible = False
                    Me.EditTemplateToolStripMenuItem.Visible = False
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = True
                ElseIf MyAppInfo.CurProdEdition = ProductEdition.Enterprise Then
                    Me.ToolStripSeparator19.Visible = True
                    Me.ExportImportToolStripMenuItem.Visible = True
                    Me.ToolStripSeparator15.Visible = False
                    Me.EditTemplateToolStripMenuItem.Visible = False
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = False
                Else
                    Me.ToolStripSeparator19.Visible = False
                    Me.ExportImportToolStripMenuItem.Visible = False
                    Me.ToolStripSeparator15.Visible = False
                    Me.EditTemplateToolStripMenuItem.Visible = False
                    Me.SaveAsTemplateAdminToolStripMenuItem.Visible = False
                End If
            End If

            ' These items are hidden or disabled for every edition, after the edition-specific
            ' settings above.
            InsertAllToolStripMenuItem.Visible = False
            CustomizeToolStripMenuItem.Visible = False
            Me.HeaderFooterToolStripMenuItem.Enabled = False

            ' Every report caption uses the Singular column of the row whose Term is 'Report'. If
            ' Singular is "Manual", this item reads "&Manual" and the button below reads "Generate
            ' Manual...". If no such row exists, indexing (0) throws and the Catch ends the load
            ' here.
            ReportToolStripMenuItem.Text = "&" & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString
            ViewSampleManualToolStripMenuItem.Text = "View Sample " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "..."
            ReportStylesToolStripMenuItem.Text = TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & " &Styles..."
            GenerateReportToolStripMenuItem.Text = "&Generate " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "..."
            ExportReportToolStripMenuItem.Text = "E&xport " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "..."
            ViewPreviousReportsToolStripMenuItem.Text = "View &Previous " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "..."
            GenRepToolStripButton.Text = "Generate " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "..."
            ExpRep2ToolStripButton.Text = "Export " & TerminologyDtTable.Select("Term = 'Report'")(0)("Singular").ToString & "..."

            ' Report generation, export and history items start disabled when the form opens.
            Me.GenerateReportToolStripMenuItem.Enabled = False
            Me.ExportReportToolStripMenuItem.Enabled = False
            Me.ExpRepToolStripButton.Enabled = False
            Me.ViewPreviousReportsToolStripMenuItem.Enabled = False

            'hide formulabar in workbook with no data
            Me.FormulaBar1.Visible = False


            ' dt is reused for the MergeOption, AllSampleText and TreeAutoCollapse queries in
            ' turn.
            Dim dt As DataTable
            ' On first use, MergeOption is created with a single row holding 1, and the On-the-fly
            ' item is checked directly instead of by comparing that value.
            If Not m_IMDFileInst.DatabaseInst.CheckIfTableExists("MergeOption") Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [MergeOption] ([pOption]" & " " & "INT)")
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("INSERT INTO MergeOption VALUES (" & 1 & ")")

                OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked

            Else
                ' Only the first row is read. A stored value matching neither merge option leaves
                ' both items unchecked, and then neither branch below changes the report content
                ' controls.
                dt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM MergeOption")

                If dt.Rows.Count > 0 Then

                    If dt.Rows(0).Item("pOption") = MergeOption.OntheFly Then
                        Me.OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked
                    ElseIf dt.Rows(0).Item("pOption") = MergeOption.UsingMasterRTF Then
                        Me.UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked

                    End If
                End If
            End If

            ' The report content button and menu item are shown only when merging uses the master
            ' RTF. With on-the-fly merging they are hidden.
            If UsingMasterRTFToolStripMenuItem.CheckState = CheckState.Checked Then
                ReportContentToolStripButton.Visible = True
                ReportContentToolStripMenuItem.Visible = True

            ElseIf Me.OnTheFlyToolStripMenuItem.CheckState = CheckState.Checked Then
                ReportContentToolStripButton.Visible = False
                ReportContentToolStripMenuItem.Visible = False
            End If
            ' Unlike the other settings tables, AllSampleText is not created here, so it must
            ' already exist. An empty table or a first-row sOption other than 1 leaves automation
            ' unchecked. The menu item and toolbar button are always set together.
            dt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM AllSampleText")

            If dt.Rows.Count = 0 Then
                AutomateToolStripMenuItem.CheckState = CheckState.Unchecked
                AutomateSmpTxToolStripButton.CheckState = CheckState.Unchecked
            Else
                If dt.Rows(0).Item("sOption") = 1 Then
                    AutomateToolStripMenuItem.CheckState = CheckState.Checked
                    AutomateSmpTxToolStripButton.CheckState = CheckState.Checked

                Else
                    AutomateToolStripMenuItem.CheckState = CheckState.Unchecked
                    AutomateSmpTxToolStripButton.CheckState = CheckState.Unchecked
                End If
            End If

          

            ' TreeAutoCollapse defaults to a single row of 0, meaning unchecked. A stored value
            ' other than 0 or 1 leaves the item in its designer state.
            If Not m_IMDFileInst.DatabaseInst.CheckIfTableExists("TreeAutoCollapse") Then
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [TreeAutoCollapse] ([pOption]" & " " & "INT)")
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery("INSERT INTO TreeAutoCollapse VALUES (" & 0 & ")")

                TreeAutoCollapseToolStripMenuItem.CheckState = CheckState.Unchecked

            Else
                dt = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM TreeAutoCollapse")

                If dt.Rows.Count > 0 Then

                    If dt.Rows(0).Item("pOption") = 1 Then
                        TreeAutoCollapseToolStripMenuItem.CheckState = CheckState.Checked
                    ElseIf dt.Rows(0).Item("pOption") = 0 Then
                        TreeAutoCollapseToolStripMenuItem.CheckState = CheckState.Unchecked

                    End If
                End If
            End If

            ' Both Tern helpers get their ParentForm before LoadTabPageTern calls their
            ' InitTernToolBar and Create methods.
            m_TernInst = New clsTern()
            m_TernQInst = New clsTernQ()

            m_TernInst.ParentForm = Me
            m_TernQInst.ParentForm = Me
            m_IMDFileInst.ParentForm = Me


            ' The tree is docked first, then the worksheet tab is added, so it becomes the first
            ' tab page, followed by the RTF tab.
            InitTreeControl()
            LoadTabPageWorkSheet()

            LoadTabPageTern()

            ' Row 0 of the question layout starts collapsed to zero height.
            QTableLayoutPanel.RowStyles(0).Height = 0

            ' The IMD file is opened only if its path exists. Otherwise the form stays with the
            ' formula bar hidden and report items disabled.
            If File.Exists(m_IMDFileInst.IMDFilePath) Then
                OpenIMDFile()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in frmMain_Load", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        GC.Collect()
    End Sub


#End Region

 
  
    ''' <summary>
    ''' Both license keys are registered before InitializeComponent creates the designer controls.
    ''' The docking manager is built around the content panel with TabControl1 as its inner control,
    ''' so docked windows sit around the tab control. The spell checker loads its dictionary from
    ''' the application folder, and FormClosing later resets its user dictionary.
    ''' </summary>
    Public Sub New()
        m_LabelQMargin = 10
        SubSystems.TE.Tern.TerSetLicenseKey("YOUR-TERN-LICENSE-KEY")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_dockingManager = New Crownwood.DotNetMagic.Docking.DockingManager(ToolStripContainer1.ContentPanel, Crownwood.DotNetMagic.Common.VisualStyle.IDE2005)
        m_dockingManager.InnerControl = TabControl1
        TabControl1.Dock = DockStyle.Fill

        TabControl1.PositionTop = True

        TmpPanel.Dock = DockStyle.Fill

        ST.SpellTime.StSetLicenseKey("YOUR-SPELLTIME-LICENSE-KEY")
        m_st = New ST.SpellTime(Application.StartupPath & "\DICT35.d", 0)

    End Sub

#Region "WINDOWS"
    ''' <summary>
    ''' Brings the navigation tree back after InitTreeControl hid it or the user closed it with its
    ''' close button.
    ''' </summary>
    Public Sub ViewNavigationWindow()
        m_dockingManager.ShowContent(m_c1)
    End Sub
    
    ''' <summary>
    ''' Gets the tree width stored in the database, where 0 means none is stored; in that case 260
    ''' pixels is used. A stored width of 300 gives a docked and auto-hide width of 300 and a
    ''' floating size of 300x600.
    ''' </summary>
    Private Sub InitTreeControl()
        m_c1 = CreateTreeControl1Content()
        Dim tvw As Integer = m_IMDFileInst.TreeViewInst.GetTreeViewWindowWidth(m_IMDFileInst.DatabaseInst)
        Dim trvDisplaySize As Integer
        If tvw = 0 Then 'not saved in DB 
            trvDisplaySize = 260
        Else
            trvDisplaySize = tvw
        End If
        m_c1.HideButton = False
        m_c1.DisplaySize = New Size(trvDisplaySize, 0)
        m_c1.FloatingSize = New Size(trvDisplaySize, 600)
        m_c1.AutoHideSize = New Size(trvDisplaySize, 0)
        ' The width is saved only when none was stored, so later loads read a non-zero value and
        ' skip this step.
        If tvw = 0 Then 'not saved in DB 
            m_IMDFileInst.TreeViewInst.SaveTreeViewWindowWidth(m_IMDFileInst.DatabaseInst)
        End If
        m_c1.CaptionBar = True
        m_c1.CloseButton = True
        wc = m_dockingManager.AddContentWithState(m_c1, Crownwood.DotNetMagic.Docking.State.DockLeft)

        ' The right-hand settings panel is docked only when gbShowButton is True. It has no close
        ' button, so the user cannot dismiss it. Without the flag, the panel is hidden.
        If gbShowButton = True Then

            m_c3 = CreateToolStripContent()
            m_c3.HideButton = False
            m_c3.DisplaySize = New Size(120, 0)
            m_c3.FloatingSize = New Size(120, 600)
            m_c3.AutoHideSize = New Size(120, 0)
            m_c3.CaptionBar = True
            m_c3.Title = "Change Settings"
            m_c3.FullTitle = "Change Settings"
            m_c3.CloseButton = False
            m_dockingManager.AddContentWithState(m_c3, Crownwood.DotNetMagic.Docking.State.DockRight)
        Else
            ToolStripPanel.Visible = False
        End If


        ' Every docked content is hidden after being added, so neither the tree nor the settings
        ' panel shows until ShowContent is called, as in ViewNavigationWindow.
        m_dockingManager.HideAllContents()

    End Sub
    ''' <summary>
    ''' Styles TreeControl1 and registers it with the docking manager under the form's caption. Load
    ''' sets that caption to "Write the Plan" before InitTreeControl runs.
    ''' </summary>
    Private Function CreateTreeControl1Content() As Crownwood.DotNetMagic.Docking.Content
        TreeControl1.SetTreeControlStyle(Crownwood.DotNetMagic.Controls.TreeControlStyles.Button)
        TreeControl1.BorderStyle = Crownwood.DotNetMagic.Controls.TreeBorderStyle.None
        TreeControl1.Indicators = Crownwood.DotNetMagic.Controls.Indicators.All

        ' With AutoEdit off, a label edit starts only when code begins it, not when the user
        ' clicks a node.
        TreeControl1.AutoEdit = False
        ' The background image is used only for the MP product type. Bitmap.FromFile throws if the
        ' file is missing, and Load's Catch reports it.
        If gbProdType = ProductType.MP Then
            TreeControl1.BackgroundImage = Bitmap.FromFile(IO.Path.Combine(Application.StartupPath, "Images", "treeback.jpg"))

        End If

        TreeControl1.LineVisibility = Crownwood.DotNetMagic.Controls.LineBoxVisibility.Nowhere
        Return m_dockingManager.Contents.Add(TreeControl1, Me.Text)

    End Function
    ''' <summary>
    ''' Registers the settings panel with the docking manager, using the form's caption as its title
    ''' until InitTreeControl replaces it.
    ''' </summary>
    Private Function CreateToolStripContent() As Crownwood.DotNetMagic.Docking.Content

        Return m_dockingManager.Contents.Add(ToolStripPanel, Me.Text)
    End Function
#End Region
#Region "WORKSHEET TAB" 'Assumption
    ''' <summary>
    ''' Wraps SplitContainer1 in the "WorkSheet" tab and selects it, so the worksheet is the page
    ''' shown when loading ends.
    ''' </summary>
    Private Sub LoadTabPageWorkSheet()


        TabPageAssumption = New Crownwood.DotNetMagic.Controls.TabPage("WorkSheet", SplitContainer1)
        TabControl1.TabPages.Add(TabPageAssumption)

        TabPageAssumption.Selected = True


    End Sub
   

    ''' <summary>
    ''' Keeps the lower pane 40 pixels high whenever the window is tall enough: a height of 500 puts
    ''' the splitter at 460.
    ''' </summary>
    Private Sub SplitContainer1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitContainer1.Resize
        If SplitContainer1.Height - 40 >= SplitContainer1.Panel1MinSize Then
            SplitContainer1.SplitterDistance = SplitContainer1.Height - 40
        End If
    End Sub


#End Region
#Region "TERN TAB" ' Report

    ''' <summary>
    ''' Builds the "RTF" tab with question and answer sub-tabs. The question editor goes into QPanel
    ''' and the main editor into APanel. A third editor, m_TempTern, is placed in no panel and is
    ''' cleared in FormClosing before an RTF save. Any failure is reported under this method's name
    ''' and does not reach Load's Catch.
    ''' </summary>
    Private Sub LoadTabPageTern()
        Try
            m_TernQInst.InitTernToolBar()
            m_TernInst.InitTernToolBar()

            ' A 3-pixel splitter placed 70 pixels from the top.
            Me.SplitContainer2.SplitterWidth = 3
            SplitContainer2.SplitterDistance = 70
            SplitContainer2.Dock = DockStyle.Fill

            'Report tab
            TabPageReport = New Crownwood.DotNetMagic.Controls.TabPage("RTF", ToolStripContainer2)
            TabControl1.TabPages.Add(TabPageReport)

            'Question and Answer sub tabs
            TabControlQ.Dock = DockStyle.Fill
            TabControlA.Dock = DockStyle.Fill

            TabControlQ.PositionTop = True
            TabControlA.PositionTop = True


            m_QTern = m_TernQInst.CreateQTern()
            m_MTern = m_TernInst.CreateTern()
            m_TempTern = m_TernInst.CreateTern()
            m_HtmlTern = m_TernInst.CreateTern()

            QPanel.Controls.Add(m_QTern)
            ' m_MTern is added to APanel before the progress label, so it is APanel.Controls(0),
            ' the control FormClosing inspects by its Tag.
            APanel.Controls.Add(m_MTern)
            m_ProgLabel = New Label
            m_ProgLabel.AutoSize = True
            m_ProgLabel.BorderStyle = BorderStyle.FixedSingle
            m_ProgLabel.TextAlign = ContentAlignment.MiddleCenter
            m_ProgLabel.Text = "Loading Sample Text..."
            APanel.Controls.Add(m_ProgLabel)
            ' The "Loading Sample Text..." label is added hidden and sits above the editor in
            ' APanel.
            m_ProgLabel.Visible = False

            ' The question and answer tabs use images 10 and 11 from imageList.
            TabPageQ = New Crownwood.DotNetMagic.Controls.TabPage("Question", QTableLayoutPanel, imageList, 10)
            TabControlQ.TabPages.Add(TabPageQ)

            TabPageQ.Selected = True


            TabPageA = New Crownwood.DotNetMagic.Controls.TabPage("Answer", ATableLayoutPanel, imageList, 11)

            TabControlA.TabPages.Add(TabPageA)

            TabPageA.Selected = True


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadTabPageTern", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "TREE VIEW"
    ''' <summary>
    ''' A blank label cancels the edit and shows an error. Only nodes of type RTF, compared without
    ''' regard to case, are written back with the new and old labels. Other node types show a
    ''' message and nothing is written to the database.
    ''' </summary>
    Private Sub TreeControl1_AfterLabelEdit(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.LabelEditEventArgs) Handles TreeControl1.AfterLabelEdit
        If String.IsNullOrEmpty(e.Label) Then
            e.Cancel = True
            MessageBox.Show("Question cannot be blank.", "" & MDIParentForm.ProdTitle & "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' The node's Tag is expected to hold a TNodeInfo, which gives its type and database id.
        Dim nodeInfo As clsTreeView.TNodeInfo = e.Node.Tag
        If nodeInfo.NodeType.ToUpper = "RTF" Then
            m_IMDFileInst.TreeViewInst.UpdateTreeNodeText(m_IMDFileInst.DatabaseInst, nodeInfo.NodeID, e.Label, _beforeLabelEdit)
        Else
            e.Cancel = True
            MessageBox.Show("This item cannot be edited.", "" & MDIParentForm.ProdTitle & "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    ''' <summary>
    ''' Selection is routed through the click handler, so selecting by keyboard or by code takes the
    ''' same path as a mouse click.
    ''' </summary>
    Private Sub TreeControl1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles TreeControl1.AfterSelect
        Me.TreeControl1_Click(tc, e)
    End Sub

    Private Sub TreeControl1_BeforeLabelEdit(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.LabelEditEventArgs) Handles TreeControl1.BeforeLabelEdit
        _beforeLabelEdit = e.Label
    End Sub

#End Region


#Region "FORM CLOSING"
    ''' <summary>
    ''' Decides what to prompt for from what the answer panel shows. It offers YesNo when
    ''' m_ClosedByFileOpen is set, so no Cancel is possible, and YesNoCancel otherwise. Cancel sets
    ''' e.Cancel and leaves before the spreadsheet file is deleted. The Finally block still runs on
    ''' Cancel, but the user dictionary is reset only when the form closes.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim visibleReport As Boolean
        Dim cCon As System.Windows.Forms.Control = Nothing
        Dim saving As Boolean
        Try
            ' With no IMD instance there is nothing to save or delete, though the Finally block
            ' still runs.
            If m_IMDFileInst Is Nothing Then
                Exit Sub
            End If
            ' The Tag of APanel.Controls(0) tells the cases apart: "Report" means a generated
            ' report is shown, and "RTemplate" means the title template is being edited. Either
            ' one sets visibleReport, which skips the node-based save prompts below.
            If APanel.Controls.Count > 0 Then
                cCon = APanel.Controls(0)
                If cCon.Tag = "Report" Then 'Wordview
                    visibleReport = True
                    Dim MsgBoxStyleinst As MessageBoxButtons
                    If m_ClosedByFileOpen = True Then
                        MsgBoxStyleinst = MessageBoxButtons.YesNo

                    Else
                        MsgBoxStyleinst = MessageBoxButtons.YesNoCancel

                    End If

                    ' Yes runs the export handler right away with the closing form as sender; No
                    ' closes without exporting.
                    Select Case MessageBox.Show("Would you like to export the manual you have generated?", MDIParentForm.ProdTitle, MsgBoxStyleinst, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        Case DialogResult.Yes
                            Call ExportReportToolStripMenuItem_Click(sender, System.EventArgs.Empty)
                        Case DialogResult.No
                            'ok
                        Case DialogResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case DialogResult.Abort
                        Case DialogResult.Retry
                        Case DialogResult.Ignore
                    End Select

                ElseIf cCon.Tag = "RTemplate" Then
                    visibleReport = True ''this is a report, we need to catch ourselves here, and check if there are any unsaved changes in ternviewer before we exit
                    Dim MsgBoxStyleinst As MessageBoxButtons
                    If m_ClosedByFileOpen = True Then
                        MsgBoxStyleinst = MessageBoxButtons.YesNo
                    Else
                        MsgBoxStyleinst = MessageBoxButtons.YesNoCancel
                    End If

                    ' The template is saved into the "Title.rtf" entry only when m_MTern reports
                    ' changes; otherwise there is no prompt.
                    If m_MTern.TerIsModified Then

                        Select Case MessageBox.Show("Would you like to save the changes?", MDIParentForm.ProdTitle, MsgBoxStyleinst, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            Case DialogResult.Yes
                                Dim objrtf As New clsRTF(m_IMDFileInst)
                                objrtf.ParentForm = Me
                                saving = True
                                objrtf.SaveMRTFFromTernToBLOB("Title.rtf")
                                saving = False
                            Case DialogResult.No
                            Case DialogResult.Cancel
                                e.Cancel = True
                                Exit Sub
                            Case DialogResult.Abort
                            Case DialogResult.Retry
                            Case DialogResult.Ignore
                        End Select
                    End If
                   
                End If
            End If
            ' Node checks run only when no report or template is shown and a node is selected; a
            ' NodeID of 0 means no node is selected.
            If visibleReport = False AndAlso m_TreeNodeInfo.NodeID <> 0 Then
                If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then

                     ' For a worksheet node, both Yes, once the spreadsheet file is stored, and No
                     ' clear m_IsWorkbookModified, so the prompt is not repeated.
                     If m_IsWorkbookModified = True Then
                        Dim MsgBoxStyleinst As MessageBoxButtons
                        If m_ClosedByFileOpen = True Then
                            MsgBoxStyleinst = MessageBoxButtons.YesNo
                        Else
                            MsgBoxStyleinst = MessageBoxButtons.YesNoCancel
                        End If

                        Select Case MessageBox.Show("Would you like to save the changes in Spread Sheets?", MDIParentForm.ProdTitle, MsgBoxStyleinst, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                            Case DialogResult.Yes
                                ' TmpPanel is shown during the save, and the Finally block hides
                                ' it again.
                                TmpPanel.Visible = True
                                saving = True
                                m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                                saving = False
                                If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                            Case DialogResult.No
                                m_IsWorkbookModified = False
                            Case DialogResult.Cancel
                                e.Cancel = True
                                Exit Sub
                            Case DialogResult.Abort
                            Case DialogResult.Retry
                            Case DialogResult.Ignore
                        End Select
                    End If
                ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                    If APanel.Controls.Count > 0 Then
                        cCon = APanel.Controls(0)
                        If cCon.Tag = "RTF" Then
                            ' Changes in either the question editor or the answer editor trigger
                            ' the prompt. A Yes clears m_TempTern and saves the RTF under the
                            ' selected node's id.
                            If (m_MTern.TerIsModified Or m_QTern.TerIsModified) Then
                                Dim MsgBoxStyleinst As MessageBoxButtons
                                If m_ClosedByFileOpen = True Then
                                    MsgBoxStyleinst = MessageBoxButtons.YesNo
                                Else
                                    MsgBoxStyleinst = MessageBoxButtons.YesNoCancel
                                End If

                                Select Case MessageBox.Show("Would you like to save the changes?", MDIParentForm.ProdTitle, MsgBoxStyleinst, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                                    Case DialogResult.Yes
                                        TmpPanel.Visible = True
                                        m_TempTern.Data = String.Empty
                                        Dim objrtf As New clsRTF(m_IMDFileInst)
                                        objrtf.ParentForm = Me
                                        saving = True
                                        objrtf.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                                        saving = False
                                    Case DialogResult.No

                                    Case DialogResult.Cancel

                                        e.Cancel = True
                                        Exit Sub

                                    Case DialogResult.Abort

                                    Case DialogResult.Retry

                                    Case DialogResult.Ignore

                                End Select
                            End If
                        End If
                    End If
                End If
            End If
            ' The working spreadsheet file is deleted only when closing was not cancelled above.
            If IO.File.Exists(m_IMDFileInst.WorkSheetInst.SpreadsheetFilePath) Then
                FileSystem.Kill(m_IMDFileInst.WorkSheetInst.SpreadsheetFilePath)
            End If
        Catch ex As Exception
            ' After an error, a message is shown; closing is cancelled if a save failed, and
            ' otherwise the form still closes unless e.Cancel was set before the failure.
            MessageBox.Show(ex.Message, "Error in frmAssumption_FormClosing", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            If saving Then e.Cancel = True
        Finally
            TmpPanel.Visible = False
            ' The spell checker's user dictionary is reset only when closing goes ahead. The
            ' dict35.u file in the application folder is deleted only when m_isDictCleared is True.
            If Not e.Cancel Then
                m_st.StResetUserDict("", "")
                If m_isDictCleared = True AndAlso File.Exists(Application.StartupPath & "\dict35.u") Then
                    FileSystem.Kill(Application.StartupPath & "\dict35.u")
                End If
            End If

            cCon = Nothing
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Mono repaints a merged menu or toolbar item only with the strip it sits on. When a modal
    ''' dialog closes, this form is enabled again after the shell, so the shell's strips are redrawn
    ''' to show this form's merged items enabled.
    ''' </summary>
    Private Sub frmMain_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled AndAlso Me.MdiParent IsNot Nothing Then
            For Each ctrl As System.Windows.Forms.Control In Me.MdiParent.Controls
                If TypeOf ctrl Is ToolStrip Then ctrl.Invalidate()
            Next
        End If
    End Sub
 End Class
