<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrontNavigator
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrontNavigator))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.assessmentSlidingTitleBar = New Crownwood.DotNetMagic.Controls.SlidingTitleBar
        Me.workflowSlidingTitleBar = New Crownwood.DotNetMagic.Controls.SlidingTitleBar
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel
        Me.category3Button = New Crownwood.DotNetMagic.Controls.ButtonWithStyle
        Me.category4Button = New Crownwood.DotNetMagic.Controls.ButtonWithStyle
        Me.category1Button = New Crownwood.DotNetMagic.Controls.ButtonWithStyle
        Me.category2Button = New Crownwood.DotNetMagic.Controls.ButtonWithStyle
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.clientProfileSlidingTitleBar = New Crownwood.DotNetMagic.Controls.SlidingTitleBar
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.displayAllButton = New System.Windows.Forms.Button
        Me.addToWfButton = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.resRefSlidingTitleBar = New Crownwood.DotNetMagic.Controls.SlidingTitleBar
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.expandAllButton = New System.Windows.Forms.Button
        Me.collapseAllButton = New System.Windows.Forms.Button
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel
        Me.btnAddSibling = New System.Windows.Forms.Button
        Me.btnAddResource = New System.Windows.Forms.Button
        Me.btnDelResource = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveFromWorkflowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnDelCategory = New System.Windows.Forms.Button
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.assessmentSlidingTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.workflowSlidingTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.clientProfileSlidingTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.resRefSlidingTitleBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(950, 598)
        Me.SplitContainer1.SplitterDistance = 528
        Me.SplitContainer1.SplitterWidth = 2
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(7, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer2.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer2.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.SplitContainer2.Size = New System.Drawing.Size(515, 598)
        Me.SplitContainer2.SplitterDistance = 162
        Me.SplitContainer2.SplitterWidth = 2
        Me.SplitContainer2.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.assessmentSlidingTitleBar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.workflowSlidingTitleBar, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(515, 162)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'assessmentSlidingTitleBar
        '
        Me.assessmentSlidingTitleBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.assessmentSlidingTitleBar.GradientDirection = Crownwood.DotNetMagic.Controls.GradientDirection.Horizontal
        Me.assessmentSlidingTitleBar.Location = New System.Drawing.Point(8, 8)
        Me.assessmentSlidingTitleBar.Margin = New System.Windows.Forms.Padding(8)
        Me.assessmentSlidingTitleBar.MouseOverColor = System.Drawing.Color.Empty
        Me.assessmentSlidingTitleBar.Name = "assessmentSlidingTitleBar"
        '
        'assessmentSlidingTitleBar.Panel
        '
        Me.assessmentSlidingTitleBar.Panel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.assessmentSlidingTitleBar.Panel.Location = New System.Drawing.Point(0, 26)
        Me.assessmentSlidingTitleBar.Panel.Name = ""
        Me.assessmentSlidingTitleBar.Panel.Size = New System.Drawing.Size(239, 118)
        Me.assessmentSlidingTitleBar.Panel.TabIndex = 1
        Me.assessmentSlidingTitleBar.Size = New System.Drawing.Size(241, 146)
        Me.assessmentSlidingTitleBar.TabIndex = 2
        Me.assessmentSlidingTitleBar.Text = "Initial Client Needs Analysis"
        Me.assessmentSlidingTitleBar.TextAlignment = System.Drawing.StringAlignment.Center
        Me.assessmentSlidingTitleBar.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'workflowSlidingTitleBar
        '
        Me.workflowSlidingTitleBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.workflowSlidingTitleBar.GradientDirection = Crownwood.DotNetMagic.Controls.GradientDirection.Horizontal
        Me.workflowSlidingTitleBar.Location = New System.Drawing.Point(265, 8)
        Me.workflowSlidingTitleBar.Margin = New System.Windows.Forms.Padding(8)
        Me.workflowSlidingTitleBar.MouseOverColor = System.Drawing.Color.Empty
        Me.workflowSlidingTitleBar.Name = "workflowSlidingTitleBar"
        '
        'workflowSlidingTitleBar.Panel
        '
        Me.workflowSlidingTitleBar.Panel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.workflowSlidingTitleBar.Panel.Location = New System.Drawing.Point(0, 26)
        Me.workflowSlidingTitleBar.Panel.Name = ""
        Me.workflowSlidingTitleBar.Panel.Size = New System.Drawing.Size(240, 118)
        Me.workflowSlidingTitleBar.Panel.TabIndex = 1
        Me.workflowSlidingTitleBar.Size = New System.Drawing.Size(242, 146)
        Me.workflowSlidingTitleBar.TabIndex = 3
        Me.workflowSlidingTitleBar.Text = "Client Workflow"
        Me.workflowSlidingTitleBar.TextAlignment = System.Drawing.StringAlignment.Center
        Me.workflowSlidingTitleBar.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel7, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel8, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(515, 434)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.category3Button, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.category4Button, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.category1Button, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.category2Button, 1, 0)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(515, 394)
        Me.TableLayoutPanel7.TabIndex = 1
        '
        'category3Button
        '
        Me.category3Button.BackColor = System.Drawing.Color.Transparent
        Me.category3Button.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Button
        Me.category3Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.category3Button.Location = New System.Drawing.Point(8, 205)
        Me.category3Button.Margin = New System.Windows.Forms.Padding(8)
        Me.category3Button.Name = "category3Button"
        Me.category3Button.Size = New System.Drawing.Size(241, 181)
        Me.category3Button.TabIndex = 14
        Me.category3Button.TextEdge = Crownwood.DotNetMagic.Common.TextEdge.Bottom
        '
        'category4Button
        '
        Me.category4Button.BackgroundImage = CType(resources.GetObject("category4Button.BackgroundImage"), System.Drawing.Image)
        Me.category4Button.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.category4Button.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Button
        Me.category4Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.category4Button.Location = New System.Drawing.Point(265, 205)
        Me.category4Button.Margin = New System.Windows.Forms.Padding(8)
        Me.category4Button.Name = "category4Button"
        Me.category4Button.Size = New System.Drawing.Size(242, 181)
        Me.category4Button.TabIndex = 13
        Me.category4Button.TextEdge = Crownwood.DotNetMagic.Common.TextEdge.Bottom
        '
        'category1Button
        '
        Me.category1Button.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Button
        Me.category1Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.category1Button.Location = New System.Drawing.Point(8, 8)
        Me.category1Button.Margin = New System.Windows.Forms.Padding(8)
        Me.category1Button.Name = "category1Button"
        Me.category1Button.Size = New System.Drawing.Size(241, 181)
        Me.category1Button.TabIndex = 11
        Me.category1Button.TextEdge = Crownwood.DotNetMagic.Common.TextEdge.Bottom
        '
        'category2Button
        '
        Me.category2Button.ButtonStyle = Crownwood.DotNetMagic.Common.ButtonStyle.Button
        Me.category2Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.category2Button.Location = New System.Drawing.Point(265, 8)
        Me.category2Button.Margin = New System.Windows.Forms.Padding(8)
        Me.category2Button.Name = "category2Button"
        Me.category2Button.Size = New System.Drawing.Size(242, 181)
        Me.category2Button.TabIndex = 12
        Me.category2Button.TextEdge = Crownwood.DotNetMagic.Common.TextEdge.Bottom
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 2
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 394)
        Me.TableLayoutPanel8.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(515, 40)
        Me.TableLayoutPanel8.TabIndex = 2
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(6, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer3.Panel1.Controls.Add(Me.TableLayoutPanel3)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer3.Panel2.Controls.Add(Me.TableLayoutPanel5)
        Me.SplitContainer3.Size = New System.Drawing.Size(407, 598)
        Me.SplitContainer3.SplitterDistance = 299
        Me.SplitContainer3.SplitterWidth = 2
        Me.SplitContainer3.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.clientProfileSlidingTitleBar, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(407, 299)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'clientProfileSlidingTitleBar
        '
        Me.clientProfileSlidingTitleBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clientProfileSlidingTitleBar.GradientDirection = Crownwood.DotNetMagic.Controls.GradientDirection.Horizontal
        Me.clientProfileSlidingTitleBar.Location = New System.Drawing.Point(8, 8)
        Me.clientProfileSlidingTitleBar.Margin = New System.Windows.Forms.Padding(8)
        Me.clientProfileSlidingTitleBar.MouseOverColor = System.Drawing.Color.Empty
        Me.clientProfileSlidingTitleBar.Name = "clientProfileSlidingTitleBar"
        '
        'clientProfileSlidingTitleBar.Panel
        '
        Me.clientProfileSlidingTitleBar.Panel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.clientProfileSlidingTitleBar.Panel.Location = New System.Drawing.Point(0, 26)
        Me.clientProfileSlidingTitleBar.Panel.Name = ""
        Me.clientProfileSlidingTitleBar.Panel.Size = New System.Drawing.Size(389, 225)
        Me.clientProfileSlidingTitleBar.Panel.TabIndex = 1
        Me.clientProfileSlidingTitleBar.Size = New System.Drawing.Size(391, 253)
        Me.clientProfileSlidingTitleBar.TabIndex = 0
        Me.clientProfileSlidingTitleBar.Text = "Client Diagnostic & Audit Tools"
        Me.clientProfileSlidingTitleBar.TextAlignment = System.Drawing.StringAlignment.Center
        Me.clientProfileSlidingTitleBar.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.displayAllButton, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.addToWfButton, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.LinkLabel1, 2, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(8, 269)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(391, 30)
        Me.TableLayoutPanel4.TabIndex = 1
        '
        'displayAllButton
        '
        Me.displayAllButton.Location = New System.Drawing.Point(0, 0)
        Me.displayAllButton.Margin = New System.Windows.Forms.Padding(0)
        Me.displayAllButton.Name = "displayAllButton"
        Me.displayAllButton.Size = New System.Drawing.Size(90, 24)
        Me.displayAllButton.TabIndex = 8
        Me.displayAllButton.Text = "Display &All"
        Me.displayAllButton.UseVisualStyleBackColor = True
        '
        'addToWfButton
        '
        Me.addToWfButton.Location = New System.Drawing.Point(110, 0)
        Me.addToWfButton.Margin = New System.Windows.Forms.Padding(0)
        Me.addToWfButton.Name = "addToWfButton"
        Me.addToWfButton.Size = New System.Drawing.Size(110, 24)
        Me.addToWfButton.TabIndex = 9
        Me.addToWfButton.Text = "Add to &Workflow"
        Me.addToWfButton.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(316, 4)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(72, 13)
        Me.LinkLabel1.TabIndex = 10
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Show buttons"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.resRefSlidingTitleBar, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel6, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel9, 0, 2)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 3
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(407, 297)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'resRefSlidingTitleBar
        '
        Me.resRefSlidingTitleBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.resRefSlidingTitleBar.GradientDirection = Crownwood.DotNetMagic.Controls.GradientDirection.Horizontal
        Me.resRefSlidingTitleBar.Location = New System.Drawing.Point(8, 38)
        Me.resRefSlidingTitleBar.Margin = New System.Windows.Forms.Padding(8)
        Me.resRefSlidingTitleBar.MouseOverColor = System.Drawing.Color.Empty
        Me.resRefSlidingTitleBar.Name = "resRefSlidingTitleBar"
        '
        'resRefSlidingTitleBar.Panel
        '
        Me.resRefSlidingTitleBar.Panel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.resRefSlidingTitleBar.Panel.Location = New System.Drawing.Point(0, 26)
        Me.resRefSlidingTitleBar.Panel.Name = ""
        Me.resRefSlidingTitleBar.Panel.Size = New System.Drawing.Size(389, 193)
        Me.resRefSlidingTitleBar.Panel.TabIndex = 1
        Me.resRefSlidingTitleBar.Size = New System.Drawing.Size(391, 221)
        Me.resRefSlidingTitleBar.TabIndex = 10
        Me.resRefSlidingTitleBar.Text = "Resources & References"
        Me.resRefSlidingTitleBar.TextAlignment = System.Drawing.StringAlignment.Center
        Me.resRefSlidingTitleBar.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 3
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.expandAllButton, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.collapseAllButton, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.LinkLabel2, 2, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(8, 0)
        Me.TableLayoutPanel6.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(391, 30)
        Me.TableLayoutPanel6.TabIndex = 0
        '
        'expandAllButton
        '
        Me.expandAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.expandAllButton.Location = New System.Drawing.Point(0, 6)
        Me.expandAllButton.Margin = New System.Windows.Forms.Padding(0)
        Me.expandAllButton.Name = "expandAllButton"
        Me.expandAllButton.Size = New System.Drawing.Size(90, 24)
        Me.expandAllButton.TabIndex = 0
        Me.expandAllButton.Text = "Expand All"
        Me.expandAllButton.UseVisualStyleBackColor = True
        '
        'collapseAllButton
        '
        Me.collapseAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.collapseAllButton.Location = New System.Drawing.Point(110, 6)
        Me.collapseAllButton.Margin = New System.Windows.Forms.Padding(0)
        Me.collapseAllButton.Name = "collapseAllButton"
        Me.collapseAllButton.Size = New System.Drawing.Size(90, 24)
        Me.collapseAllButton.TabIndex = 1
        Me.collapseAllButton.Text = "Collapse All"
        Me.collapseAllButton.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel2.Location = New System.Drawing.Point(316, 11)
        Me.LinkLabel2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(72, 13)
        Me.LinkLabel2.TabIndex = 2
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Show buttons"
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 4
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.btnAddSibling, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.btnAddResource, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.btnDelResource, 2, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.btnDelCategory, 3, 0)
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 270)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(401, 24)
        Me.TableLayoutPanel9.TabIndex = 11
        '
        'btnAddSibling
        '
        Me.btnAddSibling.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddSibling.Location = New System.Drawing.Point(0, 0)
        Me.btnAddSibling.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAddSibling.Name = "btnAddSibling"
        Me.btnAddSibling.Size = New System.Drawing.Size(90, 24)
        Me.btnAddSibling.TabIndex = 1
        Me.btnAddSibling.Text = "Add Category"
        Me.btnAddSibling.UseVisualStyleBackColor = True
        '
        'btnAddResource
        '
        Me.btnAddResource.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddResource.Location = New System.Drawing.Point(100, 0)
        Me.btnAddResource.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAddResource.Name = "btnAddResource"
        Me.btnAddResource.Size = New System.Drawing.Size(90, 24)
        Me.btnAddResource.TabIndex = 3
        Me.btnAddResource.Text = "Add Resource"
        Me.btnAddResource.UseVisualStyleBackColor = True
        '
        'btnDelResource
        '
        Me.btnDelResource.Location = New System.Drawing.Point(200, 0)
        Me.btnDelResource.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDelResource.Name = "btnDelResource"
        Me.btnDelResource.Size = New System.Drawing.Size(90, 24)
        Me.btnDelResource.TabIndex = 4
        Me.btnDelResource.Text = "Del Resource"
        Me.btnDelResource.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "word.ico")
        Me.ImageList1.Images.SetKeyName(1, "excel2.ico")
        Me.ImageList1.Images.SetKeyName(2, "excel.ico")
        Me.ImageList1.Images.SetKeyName(3, "folder2.ico")
        Me.ImageList1.Images.SetKeyName(4, "Folder.ico")
        Me.ImageList1.Images.SetKeyName(5, "FolderOpen.ico")
        Me.ImageList1.Images.SetKeyName(6, "linkpop16.ico")
        Me.ImageList1.Images.SetKeyName(7, "linkpop.ico")
        Me.ImageList1.Images.SetKeyName(8, "media2.ico")
        Me.ImageList1.Images.SetKeyName(9, "PDF.ico")
        Me.ImageList1.Images.SetKeyName(10, "powerpoint.ico")
        Me.ImageList1.Images.SetKeyName(11, "url.ico")
        Me.ImageList1.Images.SetKeyName(12, "url_verify.ico")
        Me.ImageList1.Images.SetKeyName(13, "website1616.ico")
        Me.ImageList1.Images.SetKeyName(14, "document_gear.ico")
        Me.ImageList1.Images.SetKeyName(15, "flash_player_32x32.jpg")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveFromWorkflowToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(187, 26)
        '
        'RemoveFromWorkflowToolStripMenuItem
        '
        Me.RemoveFromWorkflowToolStripMenuItem.Name = "RemoveFromWorkflowToolStripMenuItem"
        Me.RemoveFromWorkflowToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.RemoveFromWorkflowToolStripMenuItem.Text = "Remove from Workflow"
        '
        'btnDelCategory
        '
        Me.btnDelCategory.Location = New System.Drawing.Point(300, 0)
        Me.btnDelCategory.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDelCategory.Name = "btnDelCategory"
        Me.btnDelCategory.Size = New System.Drawing.Size(90, 24)
        Me.btnDelCategory.TabIndex = 5
        Me.btnDelCategory.Text = "Del Category"
        Me.btnDelCategory.UseVisualStyleBackColor = True
        '
        'FrontNavigator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrontNavigator"
        Me.Size = New System.Drawing.Size(950, 610)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.assessmentSlidingTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.workflowSlidingTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        CType(Me.clientProfileSlidingTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        CType(Me.resRefSlidingTitleBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents assessmentSlidingTitleBar As Crownwood.DotNetMagic.Controls.SlidingTitleBar
    Friend WithEvents workflowSlidingTitleBar As Crownwood.DotNetMagic.Controls.SlidingTitleBar
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents clientProfileSlidingTitleBar As Crownwood.DotNetMagic.Controls.SlidingTitleBar
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents displayAllButton As System.Windows.Forms.Button
    Friend WithEvents addToWfButton As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents expandAllButton As System.Windows.Forms.Button
    Friend WithEvents collapseAllButton As System.Windows.Forms.Button
    Friend WithEvents resRefSlidingTitleBar As Crownwood.DotNetMagic.Controls.SlidingTitleBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveFromWorkflowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents category3Button As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Friend WithEvents category4Button As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Friend WithEvents category1Button As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Friend WithEvents category2Button As Crownwood.DotNetMagic.Controls.ButtonWithStyle
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAddResource As System.Windows.Forms.Button
    Friend WithEvents btnAddSibling As System.Windows.Forms.Button
    Friend WithEvents btnDelResource As System.Windows.Forms.Button
    Friend WithEvents btnDelCategory As System.Windows.Forms.Button

End Class
