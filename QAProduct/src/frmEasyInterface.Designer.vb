<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEasyInterface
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEasyInterface))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FrontPanel = New System.Windows.Forms.Panel
        Me.PicPanel7 = New System.Windows.Forms.Panel
        Me.YearVersionLabel = New System.Windows.Forms.Label
        Me.PicPanel1 = New System.Windows.Forms.Panel
        Me.PicPanel6 = New System.Windows.Forms.Panel
        Me.PicPanel5 = New System.Windows.Forms.Panel
        Me.PicPanel4 = New System.Windows.Forms.Panel
        Me.PicPanel3 = New System.Windows.Forms.Panel
        Me.PicPanel2 = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.imageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList4 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList5 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FrontPanel.SuspendLayout()
        Me.PicPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel1)
        Me.ToolStripContainer1.ContentPanel.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1014, 532)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1014, 557)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.FrontPanel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1014, 532)
        Me.Panel1.TabIndex = 2
        '
        'FrontPanel
        '
        Me.FrontPanel.BackColor = System.Drawing.Color.White
        Me.FrontPanel.Controls.Add(Me.PicPanel7)
        Me.FrontPanel.Controls.Add(Me.PicPanel1)
        Me.FrontPanel.Controls.Add(Me.PicPanel6)
        Me.FrontPanel.Controls.Add(Me.PicPanel5)
        Me.FrontPanel.Controls.Add(Me.PicPanel4)
        Me.FrontPanel.Controls.Add(Me.PicPanel3)
        Me.FrontPanel.Controls.Add(Me.PicPanel2)
        Me.FrontPanel.Location = New System.Drawing.Point(169, 129)
        Me.FrontPanel.Name = "FrontPanel"
        Me.FrontPanel.Size = New System.Drawing.Size(677, 431)
        Me.FrontPanel.TabIndex = 18
        '
        'PicPanel7
        '
        Me.PicPanel7.Controls.Add(Me.YearVersionLabel)
        Me.PicPanel7.Location = New System.Drawing.Point(30, 348)
        Me.PicPanel7.Name = "PicPanel7"
        Me.PicPanel7.Size = New System.Drawing.Size(615, 69)
        Me.PicPanel7.TabIndex = 34
        '
        'YearVersionLabel
        '
        Me.YearVersionLabel.AutoSize = True
        Me.YearVersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.YearVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YearVersionLabel.ForeColor = System.Drawing.Color.White
        Me.YearVersionLabel.Location = New System.Drawing.Point(444, 42)
        Me.YearVersionLabel.Name = "YearVersionLabel"
        Me.YearVersionLabel.Size = New System.Drawing.Size(63, 20)
        Me.YearVersionLabel.TabIndex = 0
        Me.YearVersionLabel.Text = "Label1"
        '
        'PicPanel1
        '
        Me.PicPanel1.Location = New System.Drawing.Point(30, 14)
        Me.PicPanel1.Name = "PicPanel1"
        Me.PicPanel1.Size = New System.Drawing.Size(615, 56)
        Me.PicPanel1.TabIndex = 33
        '
        'PicPanel6
        '
        Me.PicPanel6.Location = New System.Drawing.Point(526, 70)
        Me.PicPanel6.Name = "PicPanel6"
        Me.PicPanel6.Size = New System.Drawing.Size(119, 278)
        Me.PicPanel6.TabIndex = 32
        '
        'PicPanel5
        '
        Me.PicPanel5.Location = New System.Drawing.Point(401, 70)
        Me.PicPanel5.Name = "PicPanel5"
        Me.PicPanel5.Size = New System.Drawing.Size(125, 278)
        Me.PicPanel5.TabIndex = 31
        '
        'PicPanel4
        '
        Me.PicPanel4.Location = New System.Drawing.Point(276, 70)
        Me.PicPanel4.Name = "PicPanel4"
        Me.PicPanel4.Size = New System.Drawing.Size(125, 278)
        Me.PicPanel4.TabIndex = 30
        '
        'PicPanel3
        '
        Me.PicPanel3.Location = New System.Drawing.Point(150, 70)
        Me.PicPanel3.Name = "PicPanel3"
        Me.PicPanel3.Size = New System.Drawing.Size(126, 278)
        Me.PicPanel3.TabIndex = 29
        '
        'PicPanel2
        '
        Me.PicPanel2.Location = New System.Drawing.Point(30, 70)
        Me.PicPanel2.Name = "PicPanel2"
        Me.PicPanel2.Size = New System.Drawing.Size(120, 278)
        Me.PicPanel2.TabIndex = 28
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1014, 25)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 0
        '
        'imageList
        '
        Me.imageList.ImageStream = CType(resources.GetObject("imageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList.TransparentColor = System.Drawing.Color.Magenta
        Me.imageList.Images.SetKeyName(0, "")
        Me.imageList.Images.SetKeyName(1, "")
        Me.imageList.Images.SetKeyName(2, "")
        Me.imageList.Images.SetKeyName(3, "")
        Me.imageList.Images.SetKeyName(4, "")
        Me.imageList.Images.SetKeyName(5, "")
        Me.imageList.Images.SetKeyName(6, "document.png")
        Me.imageList.Images.SetKeyName(7, "1.ico")
        Me.imageList.Images.SetKeyName(8, "manual16color.ico")
        Me.imageList.Images.SetKeyName(9, "CR.ico")
        Me.imageList.Images.SetKeyName(10, "wi0063-48.gif")
        Me.imageList.Images.SetKeyName(11, "wi0062-32.ico")
        Me.imageList.Images.SetKeyName(12, "tray.ico")
        Me.imageList.Images.SetKeyName(13, "BD21301_.GIF")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "PDF.ico")
        Me.ImageList1.Images.SetKeyName(1, "config.ico")
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "website1616.ico")
        Me.ImageList2.Images.SetKeyName(1, "NewPage.ico")
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "word.ico")
        Me.ImageList3.Images.SetKeyName(1, "excel2.ico")
        Me.ImageList3.Images.SetKeyName(2, "excel.ico")
        Me.ImageList3.Images.SetKeyName(3, "folder2.ico")
        Me.ImageList3.Images.SetKeyName(4, "Folder.ico")
        Me.ImageList3.Images.SetKeyName(5, "FolderOpen.ico")
        Me.ImageList3.Images.SetKeyName(6, "linkpop16.ico")
        Me.ImageList3.Images.SetKeyName(7, "linkpop.ico")
        Me.ImageList3.Images.SetKeyName(8, "media2.ico")
        Me.ImageList3.Images.SetKeyName(9, "PDF.ico")
        Me.ImageList3.Images.SetKeyName(10, "powerpoint.ico")
        Me.ImageList3.Images.SetKeyName(11, "url.ico")
        Me.ImageList3.Images.SetKeyName(12, "url_verify.ico")
        Me.ImageList3.Images.SetKeyName(13, "website1616.ico")
        Me.ImageList3.Images.SetKeyName(14, "document_gear.ico")
        Me.ImageList3.Images.SetKeyName(15, "flash_player_32x32.jpg")
        '
        'ImageList4
        '
        Me.ImageList4.ImageStream = CType(resources.GetObject("ImageList4.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList4.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList4.Images.SetKeyName(0, "paste.ico")
        '
        'ImageList5
        '
        Me.ImageList5.ImageStream = CType(resources.GetObject("ImageList5.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList5.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList5.Images.SetKeyName(0, "Create-Pen.jpg")
        '
        'frmEasyInterface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 557)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Name = "frmEasyInterface"
        Me.Text = " "
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.FrontPanel.ResumeLayout(False)
        Me.PicPanel7.ResumeLayout(False)
        Me.PicPanel7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private WithEvents imageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImageList4 As System.Windows.Forms.ImageList
    Friend WithEvents FrontPanel As System.Windows.Forms.Panel
    Friend WithEvents PicPanel7 As System.Windows.Forms.Panel
    Friend WithEvents YearVersionLabel As System.Windows.Forms.Label
    Friend WithEvents PicPanel1 As System.Windows.Forms.Panel
    Friend WithEvents PicPanel6 As System.Windows.Forms.Panel
    Friend WithEvents PicPanel5 As System.Windows.Forms.Panel
    Friend WithEvents PicPanel4 As System.Windows.Forms.Panel
    Friend WithEvents PicPanel3 As System.Windows.Forms.Panel
    Friend WithEvents PicPanel2 As System.Windows.Forms.Panel
    Friend WithEvents ImageList5 As System.Windows.Forms.ImageList
End Class
