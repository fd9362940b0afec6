Partial Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.TmpPanel = New System.Windows.Forms.Panel()
        Me.ProgressBarPanel = New System.Windows.Forms.Panel()
        Me.ProgressBarLabel = New System.Windows.Forms.Label()
        Me.TreeControl1 = New Crownwood.DotNetMagic.Controls.TreeControl()
        Me.TreeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripPanel = New System.Windows.Forms.Panel()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.WorkbookView1 = New SpreadsheetGear.Windows.Forms.WorkbookView()
        Me.FormulaBar1 = New SpreadsheetGear.Windows.Forms.FormulaBar()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.AcceptTextButton = New System.Windows.Forms.Button()
        Me.ToolStripContainer2 = New System.Windows.Forms.ToolStripContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TabControlQ = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.QTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.QPanel = New System.Windows.Forms.Panel()
        Me.QTernContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TabControlA = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.ATableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ModifySampleTxButton = New System.Windows.Forms.Button()
        Me.InsSampleTxButton = New System.Windows.Forms.Button()
        Me.APanel = New System.Windows.Forms.Panel()
        Me.MTernContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.imageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.NewQuestionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteQuestionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormulaBarTSButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.RowColHeaderTSButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.WBTabTSButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarTernTSButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.RulersTernTSButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.EvalVerTSButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.AuthorModeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModulesToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TerminologyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OnTheFlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsingMasterRTFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QStyleToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.QFontToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.QSizeToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.QBoldToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QItalicToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QUnderlineToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.QLeftToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QCenterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QRightToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QJustifyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.QNumberingToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QBulletsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QDecIndentToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QIncIndentToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.QUndoContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QRedoContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.QCutContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QCopyContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QPasteContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.QFontContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QParagraphContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QBulletsContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QNumberingContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.QSelectAllContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.CloseReportToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ExpRep2ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StyleToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.FontToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.SizeToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.BoldToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ItalicToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.UnderlineToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.LeftToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CenterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.RightToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.JustifyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.NumberingToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BulletsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DecIndentToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.IncIndentToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ZoomToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.UndoContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdateFieldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.FontContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParagraphContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BulletsContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberingContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsTemplateAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSheetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportSheetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpellCheck2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeAutoCollapseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideTreeNodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainSpreadsheetxlsAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MasterReportTemplatertfAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeViewAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProfileManagerAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowHideWorksheetInExportAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllowSamplTxInTreeNodesAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.CategoryManagerAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResourceManagerAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PriceManagerAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewModuleUniqueIdAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParagraphToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BulletsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlignmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CellsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowHideSheetHeaderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnhideRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnhideColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageBreakToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrawingObjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeaderFooterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportContentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportStylesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportTitlePageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.GenerateReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewPreviousReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewSampleManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SampleTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BlankToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.navigationToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.goBackwardToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.goForwardToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.GenRepToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ReportContentToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrevRepToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExpRepToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.AutomateSmpTxToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowButtonsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.TmpPanel.SuspendLayout()
        Me.ProgressBarPanel.SuspendLayout()
        Me.TreeContextMenuStrip.SuspendLayout()
        Me.ToolStripPanel.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStripContainer2.ContentPanel.SuspendLayout()
        Me.ToolStripContainer2.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.QTableLayoutPanel.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.QTernContextMenuStrip.SuspendLayout()
        Me.ATableLayoutPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.MTernContextMenuStrip.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TmpPanel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TreeControl1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ToolStripPanel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ToolStripContainer2)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1016, 551)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1016, 600)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'TmpPanel
        '
        Me.TmpPanel.BackColor = System.Drawing.Color.White
        Me.TmpPanel.Controls.Add(Me.ProgressBarPanel)
        Me.TmpPanel.Location = New System.Drawing.Point(280, 40)
        Me.TmpPanel.Name = "TmpPanel"
        Me.TmpPanel.Size = New System.Drawing.Size(395, 164)
        Me.TmpPanel.TabIndex = 0
        '
        'ProgressBarPanel
        '
        Me.ProgressBarPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressBarPanel.Controls.Add(Me.ProgressBarLabel)
        Me.ProgressBarPanel.Location = New System.Drawing.Point(52, 64)
        Me.ProgressBarPanel.Name = "ProgressBarPanel"
        Me.ProgressBarPanel.Size = New System.Drawing.Size(290, 35)
        Me.ProgressBarPanel.TabIndex = 0
        '
        'ProgressBarLabel
        '
        Me.ProgressBarLabel.AutoSize = True
        Me.ProgressBarLabel.Location = New System.Drawing.Point(106, 10)
        Me.ProgressBarLabel.Name = "ProgressBarLabel"
        Me.ProgressBarLabel.Size = New System.Drawing.Size(78, 13)
        Me.ProgressBarLabel.TabIndex = 0
        Me.ProgressBarLabel.Text = "Loading data..."
        '
        'TreeControl1
        '
        Me.TreeControl1.ContextMenuStrip = Me.TreeContextMenuStrip
        Me.TreeControl1.Location = New System.Drawing.Point(12, 20)
        Me.TreeControl1.Name = "TreeControl1"
        Me.TreeControl1.Size = New System.Drawing.Size(250, 400)
        Me.TreeControl1.TabIndex = 1
        Me.TreeControl1.Text = "TreeControl1"
        '
        'TreeContextMenuStrip
        '
        Me.TreeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewQuestionToolStripMenuItem, Me.UpToolStripMenuItem, Me.DownToolStripMenuItem, Me.ToolStripSeparator17, Me.DeleteQuestionToolStripMenuItem})
        Me.TreeContextMenuStrip.Name = "TreeContextMenuStrip"
        Me.TreeContextMenuStrip.Size = New System.Drawing.Size(180, 110)
        '
        'NewQuestionToolStripMenuItem
        '
        Me.NewQuestionToolStripMenuItem.Name = "NewQuestionToolStripMenuItem"
        Me.NewQuestionToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.NewQuestionToolStripMenuItem.Text = "&New Question"
        '
        'UpToolStripMenuItem
        '
        Me.UpToolStripMenuItem.Name = "UpToolStripMenuItem"
        Me.UpToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UpToolStripMenuItem.Text = "Move &Up"
        '
        'DownToolStripMenuItem
        '
        Me.DownToolStripMenuItem.Name = "DownToolStripMenuItem"
        Me.DownToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.DownToolStripMenuItem.Text = "Move &Down"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(200, 6)
        '
        'DeleteQuestionToolStripMenuItem
        '
        Me.DeleteQuestionToolStripMenuItem.Name = "DeleteQuestionToolStripMenuItem"
        Me.DeleteQuestionToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.DeleteQuestionToolStripMenuItem.Text = "De&lete Question"
        '
        'ToolStripPanel
        '
        Me.ToolStripPanel.Controls.Add(Me.ToolStrip4)
        Me.ToolStripPanel.Location = New System.Drawing.Point(880, 20)
        Me.ToolStripPanel.Name = "ToolStripPanel"
        Me.ToolStripPanel.Size = New System.Drawing.Size(120, 400)
        Me.ToolStripPanel.TabIndex = 2
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormulaBarTSButton, Me.ToolStripSeparator34, Me.RowColHeaderTSButton, Me.ToolStripSeparator35, Me.WBTabTSButton, Me.ToolStripSeparator36, Me.ToolbarTernTSButton, Me.ToolStripSeparator37, Me.RulersTernTSButton, Me.ToolStripSeparator38, Me.EvalVerTSButton, Me.ToolStripSeparator39, Me.AuthorModeToolStripButton, Me.ToolStripSeparator28, Me.ModulesToolStripButton, Me.TerminologyToolStripButton, Me.ToolStripSeparator9, Me.ToolStripDropDownButton2})
        Me.ToolStrip4.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(120, 400)
        Me.ToolStrip4.TabIndex = 0
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'FormulaBarTSButton
        '
        Me.FormulaBarTSButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.FormulaBarTSButton.Name = "FormulaBarTSButton"
        Me.FormulaBarTSButton.Size = New System.Drawing.Size(118, 19)
        Me.FormulaBarTSButton.Text = "Formula Bar"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(118, 6)
        '
        'RowColHeaderTSButton
        '
        Me.RowColHeaderTSButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.RowColHeaderTSButton.Name = "RowColHeaderTSButton"
        Me.RowColHeaderTSButton.Size = New System.Drawing.Size(118, 19)
        Me.RowColHeaderTSButton.Text = "Headings"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(118, 6)
        '
        'WBTabTSButton
        '
        Me.WBTabTSButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.WBTabTSButton.Name = "WBTabTSButton"
        Me.WBTabTSButton.Size = New System.Drawing.Size(118, 19)
        Me.WBTabTSButton.Text = "Workbook Tabs"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(118, 6)
        '
        'ToolbarTernTSButton
        '
        Me.ToolbarTernTSButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolbarTernTSButton.Name = "ToolbarTernTSButton"
        Me.ToolbarTernTSButton.Size = New System.Drawing.Size(118, 19)
        Me.ToolbarTernTSButton.Text = "Editor Toolbar"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(118, 6)
        '
        'RulersTernTSButton
        '
        Me.RulersTernTSButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.RulersTernTSButton.Name = "RulersTernTSButton"
        Me.RulersTernTSButton.Size = New System.Drawing.Size(118, 19)
        Me.RulersTernTSButton.Text = "Rulers"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(118, 6)
        '
        'EvalVerTSButton
        '
        Me.EvalVerTSButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EvalVerTSButton.Name = "EvalVerTSButton"
        Me.EvalVerTSButton.Size = New System.Drawing.Size(118, 19)
        Me.EvalVerTSButton.Text = "Eval Version"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(118, 6)
        '
        'AuthorModeToolStripButton
        '
        Me.AuthorModeToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.AuthorModeToolStripButton.Name = "AuthorModeToolStripButton"
        Me.AuthorModeToolStripButton.Size = New System.Drawing.Size(118, 19)
        Me.AuthorModeToolStripButton.Text = "Author Mode"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(118, 6)
        '
        'ModulesToolStripButton
        '
        Me.ModulesToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ModulesToolStripButton.Name = "ModulesToolStripButton"
        Me.ModulesToolStripButton.Size = New System.Drawing.Size(118, 19)
        Me.ModulesToolStripButton.Text = "Modules..."
        '
        'TerminologyToolStripButton
        '
        Me.TerminologyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TerminologyToolStripButton.Name = "TerminologyToolStripButton"
        Me.TerminologyToolStripButton.Size = New System.Drawing.Size(118, 19)
        Me.TerminologyToolStripButton.Text = "Terminology..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(118, 6)
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnTheFlyToolStripMenuItem, Me.UsingMasterRTFToolStripMenuItem})
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(118, 19)
        Me.ToolStripDropDownButton2.Text = "Merge Option"
        '
        'OnTheFlyToolStripMenuItem
        '
        Me.OnTheFlyToolStripMenuItem.Name = "OnTheFlyToolStripMenuItem"
        Me.OnTheFlyToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.OnTheFlyToolStripMenuItem.Text = "On the &Fly"
        '
        'UsingMasterRTFToolStripMenuItem
        '
        Me.UsingMasterRTFToolStripMenuItem.Name = "UsingMasterRTFToolStripMenuItem"
        Me.UsingMasterRTFToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.UsingMasterRTFToolStripMenuItem.Text = "Using &Master RTF"
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(280, 220)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.PositionTop = True
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(395, 200)
        Me.TabControl1.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(280, 430)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.WorkbookView1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FormulaBar1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.RichTextBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.AcceptTextButton)
        Me.SplitContainer1.Size = New System.Drawing.Size(395, 110)
        Me.SplitContainer1.SplitterDistance = 66
        Me.SplitContainer1.TabIndex = 4
        '
        'WorkbookView1
        '
        Me.WorkbookView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorkbookView1.Location = New System.Drawing.Point(0, 20)
        Me.WorkbookView1.Name = "WorkbookView1"
        Me.WorkbookView1.Size = New System.Drawing.Size(395, 46)
        Me.WorkbookView1.TabIndex = 1
        '
        'FormulaBar1
        '
        Me.FormulaBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FormulaBar1.Location = New System.Drawing.Point(0, 0)
        Me.FormulaBar1.Name = "FormulaBar1"
        Me.FormulaBar1.Size = New System.Drawing.Size(395, 20)
        Me.FormulaBar1.TabIndex = 0
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(320, 40)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'AcceptTextButton
        '
        Me.AcceptTextButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.AcceptTextButton.Location = New System.Drawing.Point(320, 0)
        Me.AcceptTextButton.Name = "AcceptTextButton"
        Me.AcceptTextButton.Size = New System.Drawing.Size(75, 40)
        Me.AcceptTextButton.TabIndex = 1
        Me.AcceptTextButton.Text = "Accept Text"
        Me.AcceptTextButton.UseVisualStyleBackColor = False
        '
        'ToolStripContainer2
        '
        Me.ToolStripContainer2.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer2.ContentPanel
        '
        Me.ToolStripContainer2.ContentPanel.Controls.Add(Me.SplitContainer2)
        Me.ToolStripContainer2.ContentPanel.Size = New System.Drawing.Size(590, 500)
        Me.ToolStripContainer2.LeftToolStripPanelVisible = False
        Me.ToolStripContainer2.Location = New System.Drawing.Point(690, 20)
        Me.ToolStripContainer2.Name = "ToolStripContainer2"
        Me.ToolStripContainer2.RightToolStripPanelVisible = False
        Me.ToolStripContainer2.Size = New System.Drawing.Size(590, 500)
        Me.ToolStripContainer2.TabIndex = 5
        Me.ToolStripContainer2.Text = "ToolStripContainer2"
        Me.ToolStripContainer2.TopToolStripPanelVisible = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TabControlQ)
        Me.SplitContainer2.Panel1.Controls.Add(Me.QTableLayoutPanel)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TabControlA)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ATableLayoutPanel)
        Me.SplitContainer2.Size = New System.Drawing.Size(590, 500)
        Me.SplitContainer2.SplitterDistance = 100
        Me.SplitContainer2.SplitterWidth = 3
        Me.SplitContainer2.TabIndex = 0
        '
        'TabControlQ
        '
        Me.TabControlQ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlQ.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.ShowAlways
        Me.TabControlQ.Location = New System.Drawing.Point(0, 0)
        Me.TabControlQ.Name = "TabControlQ"
        Me.TabControlQ.PositionTop = True
        Me.TabControlQ.ShowDropSelect = False
        Me.TabControlQ.Size = New System.Drawing.Size(590, 100)
        Me.TabControlQ.TabIndex = 0
        '
        'QTableLayoutPanel
        '
        Me.QTableLayoutPanel.ColumnCount = 1
        Me.QTableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.QTableLayoutPanel.Controls.Add(Me.Panel6, 0, 0)
        Me.QTableLayoutPanel.Controls.Add(Me.QPanel, 0, 1)
        Me.QTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QTableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.QTableLayoutPanel.Name = "QTableLayoutPanel"
        Me.QTableLayoutPanel.RowCount = 2
        Me.QTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.QTableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.QTableLayoutPanel.Size = New System.Drawing.Size(590, 100)
        Me.QTableLayoutPanel.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ToolStrip5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(590, 31)
        Me.Panel6.TabIndex = 0
        '
        'ToolStrip5
        '
        Me.ToolStrip5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QStyleToolStripComboBox, Me.QFontToolStripComboBox, Me.QSizeToolStripComboBox, Me.QBoldToolStripButton, Me.QItalicToolStripButton, Me.QUnderlineToolStripButton, Me.ToolStripSeparator29, Me.QLeftToolStripButton, Me.QCenterToolStripButton, Me.QRightToolStripButton, Me.QJustifyToolStripButton, Me.ToolStripSeparator30, Me.QNumberingToolStripButton, Me.QBulletsToolStripButton, Me.QDecIndentToolStripButton, Me.QIncIndentToolStripButton, Me.ToolStripSeparator31})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(590, 31)
        Me.ToolStrip5.TabIndex = 0
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'QStyleToolStripComboBox
        '
        Me.QStyleToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.QStyleToolStripComboBox.Name = "QStyleToolStripComboBox"
        Me.QStyleToolStripComboBox.Size = New System.Drawing.Size(120, 25)
        '
        'QFontToolStripComboBox
        '
        Me.QFontToolStripComboBox.Name = "QFontToolStripComboBox"
        Me.QFontToolStripComboBox.Size = New System.Drawing.Size(150, 25)
        '
        'QSizeToolStripComboBox
        '
        Me.QSizeToolStripComboBox.Name = "QSizeToolStripComboBox"
        Me.QSizeToolStripComboBox.Size = New System.Drawing.Size(45, 25)
        '
        'QBoldToolStripButton
        '
        Me.QBoldToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QBoldToolStripButton.Image = CType(resources.GetObject("QBoldToolStripButton.Image"), System.Drawing.Image)
        Me.QBoldToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QBoldToolStripButton.Name = "QBoldToolStripButton"
        Me.QBoldToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QBoldToolStripButton.Text = "Bold"
        '
        'QItalicToolStripButton
        '
        Me.QItalicToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QItalicToolStripButton.Image = CType(resources.GetObject("QItalicToolStripButton.Image"), System.Drawing.Image)
        Me.QItalicToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QItalicToolStripButton.Name = "QItalicToolStripButton"
        Me.QItalicToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QItalicToolStripButton.Text = "Italic"
        '
        'QUnderlineToolStripButton
        '
        Me.QUnderlineToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QUnderlineToolStripButton.Image = CType(resources.GetObject("QUnderlineToolStripButton.Image"), System.Drawing.Image)
        Me.QUnderlineToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QUnderlineToolStripButton.Name = "QUnderlineToolStripButton"
        Me.QUnderlineToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QUnderlineToolStripButton.Text = "Underline"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(6, 25)
        '
        'QLeftToolStripButton
        '
        Me.QLeftToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QLeftToolStripButton.Image = CType(resources.GetObject("QLeftToolStripButton.Image"), System.Drawing.Image)
        Me.QLeftToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QLeftToolStripButton.Name = "QLeftToolStripButton"
        Me.QLeftToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QLeftToolStripButton.Text = "Align Left"
        '
        'QCenterToolStripButton
        '
        Me.QCenterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QCenterToolStripButton.Image = CType(resources.GetObject("QCenterToolStripButton.Image"), System.Drawing.Image)
        Me.QCenterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QCenterToolStripButton.Name = "QCenterToolStripButton"
        Me.QCenterToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QCenterToolStripButton.Text = "Center"
        '
        'QRightToolStripButton
        '
        Me.QRightToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QRightToolStripButton.Image = CType(resources.GetObject("QRightToolStripButton.Image"), System.Drawing.Image)
        Me.QRightToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QRightToolStripButton.Name = "QRightToolStripButton"
        Me.QRightToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QRightToolStripButton.Text = "Align Right"
        '
        'QJustifyToolStripButton
        '
        Me.QJustifyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QJustifyToolStripButton.Image = CType(resources.GetObject("QJustifyToolStripButton.Image"), System.Drawing.Image)
        Me.QJustifyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QJustifyToolStripButton.Name = "QJustifyToolStripButton"
        Me.QJustifyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QJustifyToolStripButton.Text = "Justify"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 25)
        '
        'QNumberingToolStripButton
        '
        Me.QNumberingToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QNumberingToolStripButton.Image = CType(resources.GetObject("QNumberingToolStripButton.Image"), System.Drawing.Image)
        Me.QNumberingToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QNumberingToolStripButton.Name = "QNumberingToolStripButton"
        Me.QNumberingToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QNumberingToolStripButton.Text = "Numbering"
        '
        'QBulletsToolStripButton
        '
        Me.QBulletsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QBulletsToolStripButton.Image = CType(resources.GetObject("QBulletsToolStripButton.Image"), System.Drawing.Image)
        Me.QBulletsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QBulletsToolStripButton.Name = "QBulletsToolStripButton"
        Me.QBulletsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QBulletsToolStripButton.Text = "Bullets"
        '
        'QDecIndentToolStripButton
        '
        Me.QDecIndentToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QDecIndentToolStripButton.Image = CType(resources.GetObject("QDecIndentToolStripButton.Image"), System.Drawing.Image)
        Me.QDecIndentToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QDecIndentToolStripButton.Name = "QDecIndentToolStripButton"
        Me.QDecIndentToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QDecIndentToolStripButton.Text = "Decrease Indent"
        '
        'QIncIndentToolStripButton
        '
        Me.QIncIndentToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.QIncIndentToolStripButton.Image = CType(resources.GetObject("QIncIndentToolStripButton.Image"), System.Drawing.Image)
        Me.QIncIndentToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.QIncIndentToolStripButton.Name = "QIncIndentToolStripButton"
        Me.QIncIndentToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.QIncIndentToolStripButton.Text = "Increase Indent"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
        '
        'QPanel
        '
        Me.QPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QPanel.Location = New System.Drawing.Point(0, 31)
        Me.QPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.QPanel.Name = "QPanel"
        Me.QPanel.Size = New System.Drawing.Size(590, 69)
        Me.QPanel.TabIndex = 1
        '
        'QTernContextMenuStrip
        '
        Me.QTernContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QUndoContextMenuItem, Me.QRedoContextMenuItem, Me.ToolStripSeparator27, Me.QCutContextMenuItem, Me.QCopyContextMenuItem, Me.QPasteContextMenuItem, Me.ToolStripSeparator32, Me.QFontContextMenuItem, Me.QParagraphContextMenuItem, Me.QBulletsContextMenuItem, Me.QNumberingContextMenuItem, Me.ToolStripSeparator33, Me.QSelectAllContextMenuItem})
        Me.QTernContextMenuStrip.Name = "QTernContextMenuStrip"
        Me.QTernContextMenuStrip.Size = New System.Drawing.Size(180, 286)
        '
        'QUndoContextMenuItem
        '
        Me.QUndoContextMenuItem.Name = "QUndoContextMenuItem"
        Me.QUndoContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QUndoContextMenuItem.Text = "&Undo"
        '
        'QRedoContextMenuItem
        '
        Me.QRedoContextMenuItem.Name = "QRedoContextMenuItem"
        Me.QRedoContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QRedoContextMenuItem.Text = "&Redo"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(200, 6)
        '
        'QCutContextMenuItem
        '
        Me.QCutContextMenuItem.Name = "QCutContextMenuItem"
        Me.QCutContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QCutContextMenuItem.Text = "Cu&t"
        '
        'QCopyContextMenuItem
        '
        Me.QCopyContextMenuItem.Name = "QCopyContextMenuItem"
        Me.QCopyContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QCopyContextMenuItem.Text = "&Copy"
        '
        'QPasteContextMenuItem
        '
        Me.QPasteContextMenuItem.Name = "QPasteContextMenuItem"
        Me.QPasteContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QPasteContextMenuItem.Text = "&Paste"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(200, 6)
        '
        'QFontContextMenuItem
        '
        Me.QFontContextMenuItem.Name = "QFontContextMenuItem"
        Me.QFontContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QFontContextMenuItem.Text = "&Font..."
        '
        'QParagraphContextMenuItem
        '
        Me.QParagraphContextMenuItem.Name = "QParagraphContextMenuItem"
        Me.QParagraphContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QParagraphContextMenuItem.Text = "&Paragraph..."
        '
        'QBulletsContextMenuItem
        '
        Me.QBulletsContextMenuItem.Name = "QBulletsContextMenuItem"
        Me.QBulletsContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QBulletsContextMenuItem.Text = "&Bullets"
        '
        'QNumberingContextMenuItem
        '
        Me.QNumberingContextMenuItem.Name = "QNumberingContextMenuItem"
        Me.QNumberingContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QNumberingContextMenuItem.Text = "&Numbering"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(200, 6)
        '
        'QSelectAllContextMenuItem
        '
        Me.QSelectAllContextMenuItem.Name = "QSelectAllContextMenuItem"
        Me.QSelectAllContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.QSelectAllContextMenuItem.Text = "Select &All"
        '
        'TabControlA
        '
        Me.TabControlA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlA.HideTabsMode = Crownwood.DotNetMagic.Controls.HideTabsModes.ShowAlways
        Me.TabControlA.Location = New System.Drawing.Point(0, 0)
        Me.TabControlA.Name = "TabControlA"
        Me.TabControlA.PositionTop = True
        Me.TabControlA.ShowDropSelect = False
        Me.TabControlA.Size = New System.Drawing.Size(590, 397)
        Me.TabControlA.TabIndex = 0
        '
        'ATableLayoutPanel
        '
        Me.ATableLayoutPanel.ColumnCount = 1
        Me.ATableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ATableLayoutPanel.Controls.Add(Me.Panel1, 0, 0)
        Me.ATableLayoutPanel.Controls.Add(Me.Panel3, 0, 1)
        Me.ATableLayoutPanel.Controls.Add(Me.APanel, 0, 2)
        Me.ATableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ATableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.ATableLayoutPanel.Name = "ATableLayoutPanel"
        Me.ATableLayoutPanel.RowCount = 3
        Me.ATableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.ATableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.ATableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ATableLayoutPanel.Size = New System.Drawing.Size(590, 397)
        Me.ATableLayoutPanel.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolStrip2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(590, 1)
        Me.Panel1.TabIndex = 0
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.CloseReportToolStripButton, Me.ToolStripLabel6, Me.ExpRep2ToolStripButton})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(590, 31)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(18, 22)
        Me.ToolStripLabel1.Text = " "
        '
        'CloseReportToolStripButton
        '
        Me.CloseReportToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.CloseReportToolStripButton.Image = CType(resources.GetObject("CloseReportToolStripButton.Image"), System.Drawing.Image)
        Me.CloseReportToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseReportToolStripButton.Name = "CloseReportToolStripButton"
        Me.CloseReportToolStripButton.Size = New System.Drawing.Size(104, 22)
        Me.CloseReportToolStripButton.Text = "Close Report"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(18, 22)
        Me.ToolStripLabel6.Text = " "
        '
        'ExpRep2ToolStripButton
        '
        Me.ExpRep2ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.ExpRep2ToolStripButton.Image = CType(resources.GetObject("ExpRep2ToolStripButton.Image"), System.Drawing.Image)
        Me.ExpRep2ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExpRep2ToolStripButton.Name = "ExpRep2ToolStripButton"
        Me.ExpRep2ToolStripButton.Size = New System.Drawing.Size(128, 22)
        Me.ExpRep2ToolStripButton.Text = "Export Report..."
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ToolStrip3)
        Me.Panel3.Controls.Add(Me.ModifySampleTxButton)
        Me.Panel3.Controls.Add(Me.InsSampleTxButton)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(590, 31)
        Me.Panel3.TabIndex = 1
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StyleToolStripComboBox, Me.FontToolStripComboBox, Me.SizeToolStripComboBox, Me.BoldToolStripButton, Me.ItalicToolStripButton, Me.UnderlineToolStripButton, Me.ToolStripSeparator12, Me.LeftToolStripButton, Me.CenterToolStripButton, Me.RightToolStripButton, Me.JustifyToolStripButton, Me.ToolStripSeparator13, Me.NumberingToolStripButton, Me.BulletsToolStripButton, Me.DecIndentToolStripButton, Me.IncIndentToolStripButton, Me.ToolStripSeparator22, Me.ZoomToolStripComboBox})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(350, 31)
        Me.ToolStrip3.TabIndex = 0
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'StyleToolStripComboBox
        '
        Me.StyleToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StyleToolStripComboBox.Name = "StyleToolStripComboBox"
        Me.StyleToolStripComboBox.Size = New System.Drawing.Size(120, 25)
        '
        'FontToolStripComboBox
        '
        Me.FontToolStripComboBox.Name = "FontToolStripComboBox"
        Me.FontToolStripComboBox.Size = New System.Drawing.Size(150, 25)
        '
        'SizeToolStripComboBox
        '
        Me.SizeToolStripComboBox.Name = "SizeToolStripComboBox"
        Me.SizeToolStripComboBox.Size = New System.Drawing.Size(45, 25)
        '
        'BoldToolStripButton
        '
        Me.BoldToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BoldToolStripButton.Image = CType(resources.GetObject("BoldToolStripButton.Image"), System.Drawing.Image)
        Me.BoldToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BoldToolStripButton.Name = "BoldToolStripButton"
        Me.BoldToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.BoldToolStripButton.Text = "Bold"
        '
        'ItalicToolStripButton
        '
        Me.ItalicToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ItalicToolStripButton.Image = CType(resources.GetObject("ItalicToolStripButton.Image"), System.Drawing.Image)
        Me.ItalicToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ItalicToolStripButton.Name = "ItalicToolStripButton"
        Me.ItalicToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ItalicToolStripButton.Text = "Italic"
        '
        'UnderlineToolStripButton
        '
        Me.UnderlineToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnderlineToolStripButton.Image = CType(resources.GetObject("UnderlineToolStripButton.Image"), System.Drawing.Image)
        Me.UnderlineToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnderlineToolStripButton.Name = "UnderlineToolStripButton"
        Me.UnderlineToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.UnderlineToolStripButton.Text = "Underline"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'LeftToolStripButton
        '
        Me.LeftToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LeftToolStripButton.Image = CType(resources.GetObject("LeftToolStripButton.Image"), System.Drawing.Image)
        Me.LeftToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LeftToolStripButton.Name = "LeftToolStripButton"
        Me.LeftToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.LeftToolStripButton.Text = "Align Left"
        '
        'CenterToolStripButton
        '
        Me.CenterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CenterToolStripButton.Image = CType(resources.GetObject("CenterToolStripButton.Image"), System.Drawing.Image)
        Me.CenterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CenterToolStripButton.Name = "CenterToolStripButton"
        Me.CenterToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CenterToolStripButton.Text = "Center"
        '
        'RightToolStripButton
        '
        Me.RightToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RightToolStripButton.Image = CType(resources.GetObject("RightToolStripButton.Image"), System.Drawing.Image)
        Me.RightToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RightToolStripButton.Name = "RightToolStripButton"
        Me.RightToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.RightToolStripButton.Text = "Align Right"
        '
        'JustifyToolStripButton
        '
        Me.JustifyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.JustifyToolStripButton.Image = CType(resources.GetObject("JustifyToolStripButton.Image"), System.Drawing.Image)
        Me.JustifyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.JustifyToolStripButton.Name = "JustifyToolStripButton"
        Me.JustifyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.JustifyToolStripButton.Text = "Justify"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'NumberingToolStripButton
        '
        Me.NumberingToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NumberingToolStripButton.Image = CType(resources.GetObject("NumberingToolStripButton.Image"), System.Drawing.Image)
        Me.NumberingToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NumberingToolStripButton.Name = "NumberingToolStripButton"
        Me.NumberingToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NumberingToolStripButton.Text = "Numbering"
        '
        'BulletsToolStripButton
        '
        Me.BulletsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BulletsToolStripButton.Image = CType(resources.GetObject("BulletsToolStripButton.Image"), System.Drawing.Image)
        Me.BulletsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BulletsToolStripButton.Name = "BulletsToolStripButton"
        Me.BulletsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.BulletsToolStripButton.Text = "Bullets"
        '
        'DecIndentToolStripButton
        '
        Me.DecIndentToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DecIndentToolStripButton.Image = CType(resources.GetObject("DecIndentToolStripButton.Image"), System.Drawing.Image)
        Me.DecIndentToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DecIndentToolStripButton.Name = "DecIndentToolStripButton"
        Me.DecIndentToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DecIndentToolStripButton.Text = "Decrease Indent"
        '
        'IncIndentToolStripButton
        '
        Me.IncIndentToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IncIndentToolStripButton.Image = CType(resources.GetObject("IncIndentToolStripButton.Image"), System.Drawing.Image)
        Me.IncIndentToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IncIndentToolStripButton.Name = "IncIndentToolStripButton"
        Me.IncIndentToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.IncIndentToolStripButton.Text = "Increase Indent"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        '
        'ZoomToolStripComboBox
        '
        Me.ZoomToolStripComboBox.Name = "ZoomToolStripComboBox"
        Me.ZoomToolStripComboBox.Size = New System.Drawing.Size(60, 25)
        '
        'ModifySampleTxButton
        '
        Me.ModifySampleTxButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.ModifySampleTxButton.Location = New System.Drawing.Point(350, 0)
        Me.ModifySampleTxButton.Name = "ModifySampleTxButton"
        Me.ModifySampleTxButton.Size = New System.Drawing.Size(120, 31)
        Me.ModifySampleTxButton.TabIndex = 1
        Me.ModifySampleTxButton.Text = "Modify Sample Text"
        Me.ModifySampleTxButton.UseVisualStyleBackColor = True
        Me.ModifySampleTxButton.Visible = False
        '
        'InsSampleTxButton
        '
        Me.InsSampleTxButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.InsSampleTxButton.Location = New System.Drawing.Point(470, 0)
        Me.InsSampleTxButton.Name = "InsSampleTxButton"
        Me.InsSampleTxButton.Size = New System.Drawing.Size(120, 31)
        Me.InsSampleTxButton.TabIndex = 2
        Me.InsSampleTxButton.Text = "Insert Sample Text"
        Me.InsSampleTxButton.UseVisualStyleBackColor = True
        Me.InsSampleTxButton.Visible = False
        '
        'APanel
        '
        Me.APanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.APanel.Location = New System.Drawing.Point(0, 31)
        Me.APanel.Margin = New System.Windows.Forms.Padding(0)
        Me.APanel.Name = "APanel"
        Me.APanel.Size = New System.Drawing.Size(590, 366)
        Me.APanel.TabIndex = 2
        '
        'MTernContextMenuStrip
        '
        Me.MTernContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoContextMenuItem, Me.RedoContextMenuItem, Me.ToolStripSeparator21, Me.CutContextMenuItem, Me.CopyContextMenuItem, Me.PasteContextMenuItem, Me.ToolStripSeparator23, Me.UpdateFieldToolStripMenuItem, Me.ToolStripSeparator24, Me.FontContextMenuItem, Me.ParagraphContextMenuItem, Me.BulletsContextMenuItem, Me.NumberingContextMenuItem, Me.ToolStripSeparator25, Me.SelectAllContextMenuItem})
        Me.MTernContextMenuStrip.Name = "MTernContextMenuStrip"
        Me.MTernContextMenuStrip.Size = New System.Drawing.Size(180, 330)
        '
        'UndoContextMenuItem
        '
        Me.UndoContextMenuItem.Name = "UndoContextMenuItem"
        Me.UndoContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UndoContextMenuItem.Text = "&Undo"
        '
        'RedoContextMenuItem
        '
        Me.RedoContextMenuItem.Name = "RedoContextMenuItem"
        Me.RedoContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.RedoContextMenuItem.Text = "&Redo"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(200, 6)
        '
        'CutContextMenuItem
        '
        Me.CutContextMenuItem.Name = "CutContextMenuItem"
        Me.CutContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.CutContextMenuItem.Text = "Cu&t"
        '
        'CopyContextMenuItem
        '
        Me.CopyContextMenuItem.Name = "CopyContextMenuItem"
        Me.CopyContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.CopyContextMenuItem.Text = "&Copy"
        '
        'PasteContextMenuItem
        '
        Me.PasteContextMenuItem.Name = "PasteContextMenuItem"
        Me.PasteContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.PasteContextMenuItem.Text = "&Paste"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(200, 6)
        '
        'UpdateFieldToolStripMenuItem
        '
        Me.UpdateFieldToolStripMenuItem.Name = "UpdateFieldToolStripMenuItem"
        Me.UpdateFieldToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UpdateFieldToolStripMenuItem.Text = "Update &Field"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(200, 6)
        '
        'FontContextMenuItem
        '
        Me.FontContextMenuItem.Name = "FontContextMenuItem"
        Me.FontContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.FontContextMenuItem.Text = "&Font..."
        '
        'ParagraphContextMenuItem
        '
        Me.ParagraphContextMenuItem.Name = "ParagraphContextMenuItem"
        Me.ParagraphContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ParagraphContextMenuItem.Text = "&Paragraph..."
        '
        'BulletsContextMenuItem
        '
        Me.BulletsContextMenuItem.Name = "BulletsContextMenuItem"
        Me.BulletsContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.BulletsContextMenuItem.Text = "&Bullets"
        '
        'NumberingContextMenuItem
        '
        Me.NumberingContextMenuItem.Name = "NumberingContextMenuItem"
        Me.NumberingContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.NumberingContextMenuItem.Text = "&Numbering"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(200, 6)
        '
        'SelectAllContextMenuItem
        '
        Me.SelectAllContextMenuItem.Name = "SelectAllContextMenuItem"
        Me.SelectAllContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SelectAllContextMenuItem.Text = "Select &All"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.FToolStripMenuItem, Me.InsertToolStripMenuItem, Me.ReportToolStripMenuItem, Me.SampleTestToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.SaveAsTemplateAdminToolStripMenuItem, Me.ToolStripSeparator19, Me.ExportImportToolStripMenuItem, Me.toolStripSeparator1, Me.PageSetupToolStripMenuItem, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(36, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.NewToolStripMenuItem.MergeIndex = 0
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.OpenToolStripMenuItem.MergeIndex = 1
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.toolStripSeparator.MergeIndex = 2
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(183, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.SaveToolStripMenuItem.MergeIndex = 3
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.SaveAsToolStripMenuItem.MergeIndex = 4
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As..."
        '
        'SaveAsTemplateAdminToolStripMenuItem
        '
        Me.SaveAsTemplateAdminToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.SaveAsTemplateAdminToolStripMenuItem.MergeIndex = 5
        Me.SaveAsTemplateAdminToolStripMenuItem.Name = "SaveAsTemplateAdminToolStripMenuItem"
        Me.SaveAsTemplateAdminToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SaveAsTemplateAdminToolStripMenuItem.Text = "Save As &Template..."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripSeparator19.MergeIndex = 6
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(183, 6)
        '
        'ExportImportToolStripMenuItem
        '
        Me.ExportImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportSheetsToolStripMenuItem, Me.ImportSheetsToolStripMenuItem})
        Me.ExportImportToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ExportImportToolStripMenuItem.MergeIndex = 7
        Me.ExportImportToolStripMenuItem.Name = "ExportImportToolStripMenuItem"
        Me.ExportImportToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExportImportToolStripMenuItem.Text = "&Export/Import"
        '
        'ExportSheetsToolStripMenuItem
        '
        Me.ExportSheetsToolStripMenuItem.Name = "ExportSheetsToolStripMenuItem"
        Me.ExportSheetsToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ExportSheetsToolStripMenuItem.Text = "&Export Sheets..."
        '
        'ImportSheetsToolStripMenuItem
        '
        Me.ImportSheetsToolStripMenuItem.Name = "ImportSheetsToolStripMenuItem"
        Me.ImportSheetsToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ImportSheetsToolStripMenuItem.Text = "&Import Sheets..."
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.toolStripSeparator1.MergeIndex = 8
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(183, 6)
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.PageSetupToolStripMenuItem.MergeIndex = 9
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PageSetupToolStripMenuItem.Text = "Page Set&up..."
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.PrintToolStripMenuItem.MergeIndex = 10
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.PrintPreviewToolStripMenuItem.MergeIndex = 11
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.toolStripSeparator2.MergeIndex = 12
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(183, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ExitToolStripMenuItem.MergeIndex = 13
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.toolStripSeparator3, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.toolStripSeparator4, Me.SelectAllToolStripMenuItem, Me.ToolStripSeparator26, Me.FindToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.EditToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(36, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.UndoToolStripMenuItem.Text = "&Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.RedoToolStripMenuItem.Text = "&Redo"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(129, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(129, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(129, 6)
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Enabled = False
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.FindToolStripMenuItem.Text = "&Find..."
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Enabled = False
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ReplaceToolStripMenuItem.Text = "R&eplace..."
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator40, Me.SpellCheck2ToolStripMenuItem, Me.TreeAutoCollapseToolStripMenuItem, Me.ShowHideTreeNodesToolStripMenuItem, Me.ToolStripSeparator15, Me.EditTemplateToolStripMenuItem, Me.CustomizeToolStripMenuItem})
        Me.ToolsToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(42, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(207, 6)
        '
        'SpellCheck2ToolStripMenuItem
        '
        Me.SpellCheck2ToolStripMenuItem.Name = "SpellCheck2ToolStripMenuItem"
        Me.SpellCheck2ToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.SpellCheck2ToolStripMenuItem.Text = "&Spell Check"
        Me.SpellCheck2ToolStripMenuItem.Visible = False
        '
        'TreeAutoCollapseToolStripMenuItem
        '
        Me.TreeAutoCollapseToolStripMenuItem.Name = "TreeAutoCollapseToolStripMenuItem"
        Me.TreeAutoCollapseToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TreeAutoCollapseToolStripMenuItem.Text = "Tree &Auto Collapse"
        '
        'ShowHideTreeNodesToolStripMenuItem
        '
        Me.ShowHideTreeNodesToolStripMenuItem.Name = "ShowHideTreeNodesToolStripMenuItem"
        Me.ShowHideTreeNodesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ShowHideTreeNodesToolStripMenuItem.Text = "Show/Hide Tree &Nodes..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(207, 6)
        '
        'EditTemplateToolStripMenuItem
        '
        Me.EditTemplateToolStripMenuItem.Name = "EditTemplateToolStripMenuItem"
        Me.EditTemplateToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.EditTemplateToolStripMenuItem.Text = "&Edit Template"
        '
        'CustomizeToolStripMenuItem
        '
        Me.CustomizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainSpreadsheetxlsAdminToolStripMenuItem, Me.MasterReportTemplatertfAdminToolStripMenuItem, Me.TreeViewAdminToolStripMenuItem, Me.ToolStripSeparator41, Me.ProfileManagerAdminToolStripMenuItem, Me.ToolStripSeparator42, Me.ShowHideWorksheetInExportAdminToolStripMenuItem, Me.AllowSamplTxInTreeNodesAdminToolStripMenuItem, Me.ToolStripSeparator45, Me.CategoryManagerAdminToolStripMenuItem, Me.ResourceManagerAdminToolStripMenuItem, Me.PriceManagerAdminToolStripMenuItem, Me.ToolStripSeparator46, Me.ViewModuleUniqueIdAdminToolStripMenuItem})
        Me.CustomizeToolStripMenuItem.Name = "CustomizeToolStripMenuItem"
        Me.CustomizeToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CustomizeToolStripMenuItem.Text = "&Customize"
        '
        'MainSpreadsheetxlsAdminToolStripMenuItem
        '
        Me.MainSpreadsheetxlsAdminToolStripMenuItem.Name = "MainSpreadsheetxlsAdminToolStripMenuItem"
        Me.MainSpreadsheetxlsAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.MainSpreadsheetxlsAdminToolStripMenuItem.Text = "Main &Spreadsheet (xls)..."
        '
        'MasterReportTemplatertfAdminToolStripMenuItem
        '
        Me.MasterReportTemplatertfAdminToolStripMenuItem.Name = "MasterReportTemplatertfAdminToolStripMenuItem"
        Me.MasterReportTemplatertfAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.MasterReportTemplatertfAdminToolStripMenuItem.Text = "&Master Report Template (rtf)..."
        '
        'TreeViewAdminToolStripMenuItem
        '
        Me.TreeViewAdminToolStripMenuItem.Name = "TreeViewAdminToolStripMenuItem"
        Me.TreeViewAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.TreeViewAdminToolStripMenuItem.Text = "&Tree View..."
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(273, 6)
        '
        'ProfileManagerAdminToolStripMenuItem
        '
        Me.ProfileManagerAdminToolStripMenuItem.Name = "ProfileManagerAdminToolStripMenuItem"
        Me.ProfileManagerAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.ProfileManagerAdminToolStripMenuItem.Text = "&Profile Manager..."
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(273, 6)
        '
        'ShowHideWorksheetInExportAdminToolStripMenuItem
        '
        Me.ShowHideWorksheetInExportAdminToolStripMenuItem.Name = "ShowHideWorksheetInExportAdminToolStripMenuItem"
        Me.ShowHideWorksheetInExportAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.ShowHideWorksheetInExportAdminToolStripMenuItem.Text = "Show/Hide &Worksheet in Export..."
        '
        'AllowSamplTxInTreeNodesAdminToolStripMenuItem
        '
        Me.AllowSamplTxInTreeNodesAdminToolStripMenuItem.Name = "AllowSamplTxInTreeNodesAdminToolStripMenuItem"
        Me.AllowSamplTxInTreeNodesAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.AllowSamplTxInTreeNodesAdminToolStripMenuItem.Text = "&Allow Sample Text in Tree Nodes..."
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(273, 6)
        '
        'CategoryManagerAdminToolStripMenuItem
        '
        Me.CategoryManagerAdminToolStripMenuItem.Name = "CategoryManagerAdminToolStripMenuItem"
        Me.CategoryManagerAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.CategoryManagerAdminToolStripMenuItem.Text = "&Category Manager..."
        '
        'ResourceManagerAdminToolStripMenuItem
        '
        Me.ResourceManagerAdminToolStripMenuItem.Name = "ResourceManagerAdminToolStripMenuItem"
        Me.ResourceManagerAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.ResourceManagerAdminToolStripMenuItem.Text = "&Resource Manager..."
        '
        'PriceManagerAdminToolStripMenuItem
        '
        Me.PriceManagerAdminToolStripMenuItem.Name = "PriceManagerAdminToolStripMenuItem"
        Me.PriceManagerAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.PriceManagerAdminToolStripMenuItem.Text = "Pri&ce Manager..."
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(273, 6)
        '
        'ViewModuleUniqueIdAdminToolStripMenuItem
        '
        Me.ViewModuleUniqueIdAdminToolStripMenuItem.Name = "ViewModuleUniqueIdAdminToolStripMenuItem"
        Me.ViewModuleUniqueIdAdminToolStripMenuItem.Size = New System.Drawing.Size(276, 22)
        Me.ViewModuleUniqueIdAdminToolStripMenuItem.Text = "&View Module Unique Id..."
        '
        'FToolStripMenuItem
        '
        Me.FToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontToolStripMenuItem, Me.ParagraphToolStripMenuItem, Me.BulletsToolStripMenuItem, Me.NumberingToolStripMenuItem, Me.ToolStripSeparator10, Me.AlignmentToolStripMenuItem, Me.CellsToolStripMenuItem, Me.AllFormatToolStripMenuItem, Me.ToolStripSeparator47, Me.ShowHideSheetHeaderToolStripMenuItem, Me.ShowHideRowsToolStripMenuItem, Me.ShowHideColumnsToolStripMenuItem, Me.UnhideRowsToolStripMenuItem, Me.UnhideColumnsToolStripMenuItem})
        Me.FToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.FToolStripMenuItem.MergeIndex = 3
        Me.FToolStripMenuItem.Name = "FToolStripMenuItem"
        Me.FToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.FToolStripMenuItem.Text = "F&ormat"
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.FontToolStripMenuItem.Text = "&Font..."
        '
        'ParagraphToolStripMenuItem
        '
        Me.ParagraphToolStripMenuItem.Name = "ParagraphToolStripMenuItem"
        Me.ParagraphToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ParagraphToolStripMenuItem.Text = "&Paragraph..."
        Me.ParagraphToolStripMenuItem.Visible = False
        '
        'BulletsToolStripMenuItem
        '
        Me.BulletsToolStripMenuItem.Name = "BulletsToolStripMenuItem"
        Me.BulletsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.BulletsToolStripMenuItem.Text = "&Bullets"
        Me.BulletsToolStripMenuItem.Visible = False
        '
        'NumberingToolStripMenuItem
        '
        Me.NumberingToolStripMenuItem.Name = "NumberingToolStripMenuItem"
        Me.NumberingToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.NumberingToolStripMenuItem.Text = "&Numbering"
        Me.NumberingToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(201, 6)
        '
        'AlignmentToolStripMenuItem
        '
        Me.AlignmentToolStripMenuItem.Name = "AlignmentToolStripMenuItem"
        Me.AlignmentToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AlignmentToolStripMenuItem.Text = "&Alignment..."
        '
        'CellsToolStripMenuItem
        '
        Me.CellsToolStripMenuItem.Name = "CellsToolStripMenuItem"
        Me.CellsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.CellsToolStripMenuItem.Text = "&Cells..."
        '
        'AllFormatToolStripMenuItem
        '
        Me.AllFormatToolStripMenuItem.Name = "AllFormatToolStripMenuItem"
        Me.AllFormatToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AllFormatToolStripMenuItem.Text = "All F&ormat..."
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(201, 6)
        '
        'ShowHideSheetHeaderToolStripMenuItem
        '
        Me.ShowHideSheetHeaderToolStripMenuItem.Name = "ShowHideSheetHeaderToolStripMenuItem"
        Me.ShowHideSheetHeaderToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ShowHideSheetHeaderToolStripMenuItem.Text = "Show/Hide Sheet &Header"
        '
        'ShowHideRowsToolStripMenuItem
        '
        Me.ShowHideRowsToolStripMenuItem.Name = "ShowHideRowsToolStripMenuItem"
        Me.ShowHideRowsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ShowHideRowsToolStripMenuItem.Text = "Hide &Rows"
        '
        'ShowHideColumnsToolStripMenuItem
        '
        Me.ShowHideColumnsToolStripMenuItem.Name = "ShowHideColumnsToolStripMenuItem"
        Me.ShowHideColumnsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ShowHideColumnsToolStripMenuItem.Text = "Hide Colu&mns"
        '
        'UnhideRowsToolStripMenuItem
        '
        Me.UnhideRowsToolStripMenuItem.Name = "UnhideRowsToolStripMenuItem"
        Me.UnhideRowsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.UnhideRowsToolStripMenuItem.Text = "&Unhide Rows"
        '
        'UnhideColumnsToolStripMenuItem
        '
        Me.UnhideColumnsToolStripMenuItem.Name = "UnhideColumnsToolStripMenuItem"
        Me.UnhideColumnsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.UnhideColumnsToolStripMenuItem.Text = "Unhide Co&lumns"
        '
        'InsertToolStripMenuItem
        '
        Me.InsertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PageBreakToolStripMenuItem, Me.ToolStripSeparator5, Me.FileToolStripMenuItem1, Me.PictureToolStripMenuItem, Me.DrawingObjectToolStripMenuItem})
        Me.InsertToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.InsertToolStripMenuItem.MergeIndex = 4
        Me.InsertToolStripMenuItem.Name = "InsertToolStripMenuItem"
        Me.InsertToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.InsertToolStripMenuItem.Text = "&Insert"
        Me.InsertToolStripMenuItem.Visible = False
        '
        'PageBreakToolStripMenuItem
        '
        Me.PageBreakToolStripMenuItem.Name = "PageBreakToolStripMenuItem"
        Me.PageBreakToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PageBreakToolStripMenuItem.Text = "Page &Break"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(171, 6)
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        Me.FileToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.FileToolStripMenuItem1.Text = "&File..."
        '
        'PictureToolStripMenuItem
        '
        Me.PictureToolStripMenuItem.Name = "PictureToolStripMenuItem"
        Me.PictureToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PictureToolStripMenuItem.Text = "&Picture..."
        '
        'DrawingObjectToolStripMenuItem
        '
        Me.DrawingObjectToolStripMenuItem.Name = "DrawingObjectToolStripMenuItem"
        Me.DrawingObjectToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.DrawingObjectToolStripMenuItem.Text = "&Drawing Object..."
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HeaderFooterToolStripMenuItem, Me.ReportContentToolStripMenuItem, Me.ReportStylesToolStripMenuItem, Me.ReportTitlePageToolStripMenuItem, Me.ToolStripSeparator8, Me.GenerateReportToolStripMenuItem, Me.ExportReportToolStripMenuItem, Me.ToolStripSeparator14, Me.ViewPreviousReportsToolStripMenuItem, Me.ToolStripSeparator11, Me.ViewSampleManualToolStripMenuItem})
        Me.ReportToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ReportToolStripMenuItem.MergeIndex = 6
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ReportToolStripMenuItem.Text = "&Report"
        '
        'HeaderFooterToolStripMenuItem
        '
        Me.HeaderFooterToolStripMenuItem.Name = "HeaderFooterToolStripMenuItem"
        Me.HeaderFooterToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.HeaderFooterToolStripMenuItem.Text = "&Header/Footer..."
        '
        'ReportContentToolStripMenuItem
        '
        Me.ReportContentToolStripMenuItem.Name = "ReportContentToolStripMenuItem"
        Me.ReportContentToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ReportContentToolStripMenuItem.Text = "Report &Contents..."
        '
        'ReportStylesToolStripMenuItem
        '
        Me.ReportStylesToolStripMenuItem.Name = "ReportStylesToolStripMenuItem"
        Me.ReportStylesToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ReportStylesToolStripMenuItem.Text = "Report &Styles..."
        '
        'ReportTitlePageToolStripMenuItem
        '
        Me.ReportTitlePageToolStripMenuItem.Name = "ReportTitlePageToolStripMenuItem"
        Me.ReportTitlePageToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ReportTitlePageToolStripMenuItem.Text = "Report &Title Page..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(207, 6)
        '
        'GenerateReportToolStripMenuItem
        '
        Me.GenerateReportToolStripMenuItem.Name = "GenerateReportToolStripMenuItem"
        Me.GenerateReportToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.GenerateReportToolStripMenuItem.Text = "&Generate Report..."
        '
        'ExportReportToolStripMenuItem
        '
        Me.ExportReportToolStripMenuItem.Name = "ExportReportToolStripMenuItem"
        Me.ExportReportToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ExportReportToolStripMenuItem.Text = "E&xport Report..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(207, 6)
        '
        'ViewPreviousReportsToolStripMenuItem
        '
        Me.ViewPreviousReportsToolStripMenuItem.Name = "ViewPreviousReportsToolStripMenuItem"
        Me.ViewPreviousReportsToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ViewPreviousReportsToolStripMenuItem.Text = "View &Previous Report..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(207, 6)
        '
        'ViewSampleManualToolStripMenuItem
        '
        Me.ViewSampleManualToolStripMenuItem.Name = "ViewSampleManualToolStripMenuItem"
        Me.ViewSampleManualToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ViewSampleManualToolStripMenuItem.Text = "View Sample Report..."
        '
        'SampleTestToolStripMenuItem
        '
        Me.SampleTestToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertAllToolStripMenuItem, Me.RemoveAllToolStripMenuItem, Me.AutomateToolStripMenuItem})
        Me.SampleTestToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.SampleTestToolStripMenuItem.MergeIndex = 7
        Me.SampleTestToolStripMenuItem.Name = "SampleTestToolStripMenuItem"
        Me.SampleTestToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.SampleTestToolStripMenuItem.Text = "&Sample Text"
        '
        'InsertAllToolStripMenuItem
        '
        Me.InsertAllToolStripMenuItem.Name = "InsertAllToolStripMenuItem"
        Me.InsertAllToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.InsertAllToolStripMenuItem.Text = "&Insert All..."
        '
        'RemoveAllToolStripMenuItem
        '
        Me.RemoveAllToolStripMenuItem.Name = "RemoveAllToolStripMenuItem"
        Me.RemoveAllToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RemoveAllToolStripMenuItem.Text = "&Remove All..."
        '
        'AutomateToolStripMenuItem
        '
        Me.AutomateToolStripMenuItem.Name = "AutomateToolStripMenuItem"
        Me.AutomateToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.AutomateToolStripMenuItem.Text = "&Automate"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.PrintToolStripButton, Me.toolStripSeparator6, Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.toolStripSeparator7, Me.HelpToolStripButton, Me.BlankToolStripLabel, Me.ToolStripSeparator18, Me.ToolStripLabel4, Me.navigationToolStripComboBox, Me.goBackwardToolStripButton, Me.ToolStripSeparator43, Me.goForwardToolStripButton, Me.ToolStripSeparator20, Me.ToolStripLabel3, Me.GenRepToolStripButton, Me.ReportContentToolStripButton, Me.PrevRepToolStripButton, Me.ToolStripSeparator44, Me.ExpRepToolStripButton, Me.ToolStripLabel5, Me.AutomateSmpTxToolStripButton, Me.ToolStripLabel2, Me.ToolStripSeparator16, Me.ShowButtonsToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1016, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 1
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "&New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "&Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "&Save"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "&Print"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'CutToolStripButton
        '
        Me.CutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CutToolStripButton.Image = CType(resources.GetObject("CutToolStripButton.Image"), System.Drawing.Image)
        Me.CutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripButton.Name = "CutToolStripButton"
        Me.CutToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CutToolStripButton.Text = "C&ut"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton.Image = CType(resources.GetObject("CopyToolStripButton.Image"), System.Drawing.Image)
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyToolStripButton.Text = "&Copy"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PasteToolStripButton.Image = CType(resources.GetObject("PasteToolStripButton.Image"), System.Drawing.Image)
        Me.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PasteToolStripButton.Text = "&Paste"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        Me.toolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'BlankToolStripLabel
        '
        Me.BlankToolStripLabel.Name = "BlankToolStripLabel"
        Me.BlankToolStripLabel.Size = New System.Drawing.Size(18, 22)
        Me.BlankToolStripLabel.Text = " "
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(48, 22)
        Me.ToolStripLabel4.Text = "Go to:"
        '
        'navigationToolStripComboBox
        '
        Me.navigationToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.navigationToolStripComboBox.Name = "navigationToolStripComboBox"
        Me.navigationToolStripComboBox.Size = New System.Drawing.Size(220, 25)
        '
        'goBackwardToolStripButton
        '
        Me.goBackwardToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.goBackwardToolStripButton.Image = CType(resources.GetObject("goBackwardToolStripButton.Image"), System.Drawing.Image)
        Me.goBackwardToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.goBackwardToolStripButton.Name = "goBackwardToolStripButton"
        Me.goBackwardToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.goBackwardToolStripButton.Text = "Go Backward"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(6, 25)
        '
        'goForwardToolStripButton
        '
        Me.goForwardToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.goForwardToolStripButton.Image = CType(resources.GetObject("goForwardToolStripButton.Image"), System.Drawing.Image)
        Me.goForwardToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.goForwardToolStripButton.Name = "goForwardToolStripButton"
        Me.goForwardToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.goForwardToolStripButton.Text = "Go Forward"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(18, 22)
        Me.ToolStripLabel3.Text = " "
        '
        'GenRepToolStripButton
        '
        Me.GenRepToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.GenRepToolStripButton.Image = CType(resources.GetObject("GenRepToolStripButton.Image"), System.Drawing.Image)
        Me.GenRepToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GenRepToolStripButton.Name = "GenRepToolStripButton"
        Me.GenRepToolStripButton.Size = New System.Drawing.Size(140, 22)
        Me.GenRepToolStripButton.Text = "Generate Report..."
        '
        'ReportContentToolStripButton
        '
        Me.ReportContentToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReportContentToolStripButton.Image = CType(resources.GetObject("ReportContentToolStripButton.Image"), System.Drawing.Image)
        Me.ReportContentToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReportContentToolStripButton.Name = "ReportContentToolStripButton"
        Me.ReportContentToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ReportContentToolStripButton.Text = "Report Contents"
        '
        'PrevRepToolStripButton
        '
        Me.PrevRepToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrevRepToolStripButton.Image = CType(resources.GetObject("PrevRepToolStripButton.Image"), System.Drawing.Image)
        Me.PrevRepToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrevRepToolStripButton.Name = "PrevRepToolStripButton"
        Me.PrevRepToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrevRepToolStripButton.Text = "View Previous Reports"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(6, 25)
        '
        'ExpRepToolStripButton
        '
        Me.ExpRepToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpRepToolStripButton.Image = CType(resources.GetObject("ExpRepToolStripButton.Image"), System.Drawing.Image)
        Me.ExpRepToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExpRepToolStripButton.Name = "ExpRepToolStripButton"
        Me.ExpRepToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExpRepToolStripButton.Text = "Export Report"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(18, 22)
        Me.ToolStripLabel5.Text = " "
        '
        'AutomateSmpTxToolStripButton
        '
        Me.AutomateSmpTxToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AutomateSmpTxToolStripButton.Image = CType(resources.GetObject("AutomateSmpTxToolStripButton.Image"), System.Drawing.Image)
        Me.AutomateSmpTxToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AutomateSmpTxToolStripButton.Name = "AutomateSmpTxToolStripButton"
        Me.AutomateSmpTxToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.AutomateSmpTxToolStripButton.Text = "Automate Sample Text"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(18, 22)
        Me.ToolStripLabel2.Text = " "
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'ShowButtonsToolStripButton
        '
        Me.ShowButtonsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ShowButtonsToolStripButton.Image = CType(resources.GetObject("ShowButtonsToolStripButton.Image"), System.Drawing.Image)
        Me.ShowButtonsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ShowButtonsToolStripButton.Name = "ShowButtonsToolStripButton"
        Me.ShowButtonsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ShowButtonsToolStripButton.Text = "Show Buttons"
        '
        'imageList
        '
        Me.imageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList.TransparentColor = System.Drawing.Color.Magenta
        Me.imageList.Images.AddStrip(CType(resources.GetObject("imageList.ImageStrip"), System.Drawing.Image))
        '
        'Timer1
        '
        '
        'Timer2
        '
        Me.Timer2.Interval = 100
        '
        'Timer3
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'SaveFileDialog1
        '
        '
        'FontDialog1
        '
        '
        'FolderBrowserDialog1
        '
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Write the Plan"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.TmpPanel.ResumeLayout(False)
        Me.ProgressBarPanel.ResumeLayout(False)
        Me.ProgressBarPanel.PerformLayout()
        Me.TreeContextMenuStrip.ResumeLayout(False)
        Me.ToolStripPanel.ResumeLayout(False)
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStripContainer2.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer2.ResumeLayout(False)
        Me.ToolStripContainer2.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.QTableLayoutPanel.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.QTernContextMenuStrip.ResumeLayout(False)
        Me.ATableLayoutPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.MTernContextMenuStrip.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents TreeControl1 As Crownwood.DotNetMagic.Controls.TreeControl
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents imageList As System.Windows.Forms.ImageList
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents WorkbookView1 As SpreadsheetGear.Windows.Forms.WorkbookView
    Friend WithEvents FormulaBar1 As SpreadsheetGear.Windows.Forms.FormulaBar
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents MTernContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UndoContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UpdateFieldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FontContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParagraphContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BulletsContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NumberingContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripContainer2 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControlQ As Crownwood.DotNetMagic.Controls.TabControl
    Friend WithEvents ATableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents APanel As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CloseReportToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents StyleToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents FontToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SizeToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BoldToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ItalicToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnderlineToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
End Class
