Imports System.IO
''' <summary>
''' Lists the .sty files found under the Styles folder beside the executable, one tab per folder,
''' and returns the chosen path through SelStyleFilePath after closing with OK. The caller must set
''' MDIParent1Form first, because the delete and edit messages read its ProdTitle as their caption.
''' </summary>
Public Class frmPlanStyle
    ''' <summary>
    ''' Path of the item that was selected at the last right-click; ListView_MouseClick sets it and
    ''' DeleteToolStripMenuItem_Click reads it.
    ''' </summary>
    Private DelStyleFilePath As String
    ''' <summary>
    ''' Only btnOK_Click sets this, and only when the selected item's file still exists on disk.
    ''' </summary>
    Private m_SelStyleFilePath As String
    ''' <summary>
    ''' Used for message box captions and handed on to frmNewStyle.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1
    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal Value As MDIParent1)
            m_MDIParent1Form = Value
        End Set
    End Property

    Public ReadOnly Property SelStyleFilePath() As String
        Get
            Return m_SelStyleFilePath
        End Get
    End Property

    ''' <summary>
    ''' The tabs are rebuilt first and the first tab is selected. TabControl1_Click is then called
    ''' directly so the first list gets focus and its first item is preselected. TabPages(0) always
    ''' exists because PopulateTabPages always adds the "Styles" tab.
    ''' </summary>
    Private Sub frmPlanStyle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Select the plan style to use"
        Call PopulateTabPages()
        Me.TabControl1.TabPages(0).Selected = True
        Call TabControl1_Click(sender, e)

        Me.NewStyleButton.Enabled = Not (IsDemoVersion)
        Me.EditStyleButton.Enabled = Not (IsDemoVersion)

    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Every tab's Control is a TableLayoutPanel from SetupTableLayoutPanel whose only child is
        ' the ListView, so Controls(0) is the list.
        Dim tp As Crownwood.DotNetMagic.Controls.TabPage = Me.TabControl1.SelectedTab
        Dim TabLayoutPanel As TableLayoutPanel = tp.Control
        Dim LstVw As ListView = TabLayoutPanel.Controls(0)
        ' With nothing selected the click does nothing and the dialog stays open.
        If LstVw.SelectedItems.Count > 0 Then
            If File.Exists(LstVw.SelectedItems(0).Tag) Then
                m_SelStyleFilePath = LstVw.SelectedItems(0).Tag
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears and rebuilds every tab. Files directly in Styles go to a tab named "Styles", and each
    ''' immediate subfolder gets a tab named after it, even when it holds no .sty files. Deeper
    ''' folders are not read. This is called again after a delete and after the new-style dialog.
    ''' </summary>
    Private Sub PopulateTabPages()
        Me.TabControl1.TabPages.Clear()
        Dim DirInfo As System.IO.DirectoryInfo
        Dim ArrDirInfo() As System.IO.DirectoryInfo

        Dim ArrFileInfo As System.IO.FileInfo()
        ' The GetDirectoryInfo method returns the specified directory and its subdirectory structure.
        DirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\Styles")
        ArrFileInfo = DirInfo.GetFiles
        Dim AllStylesLstVw As New ListView
        AllStylesLstVw.View = View.List
        AllStylesLstVw.SmallImageList = ImageList1
        AllStylesLstVw.BorderStyle = BorderStyle.None
        AllStylesLstVw.MultiSelect = False
        AllStylesLstVw.FullRowSelect = True
        AllStylesLstVw.HideSelection = False
        ' These lists are created at run time, so their handlers are attached here: a double-click
        ' acts as Generate and a right-click offers Delete.
        AddHandler AllStylesLstVw.DoubleClick, AddressOf ListView_DoubleClick
        AddHandler AllStylesLstVw.MouseClick, AddressOf ListView_MouseClick
        Call UpdateListView(AllStylesLstVw, ArrFileInfo)


        Dim NewTabPage As Crownwood.DotNetMagic.Controls.TabPage
        Dim TabLayoutPanel As TableLayoutPanel = SetupTableLayoutPanel()
        AllStylesLstVw.Dock = DockStyle.Fill
        ' Column 1, row 1 sits below the 10-pixel top row and right of the 5-pixel left column,
        ' which gives the list a margin.
        TabLayoutPanel.Controls.Add(AllStylesLstVw, 1, 1)
        NewTabPage = New Crownwood.DotNetMagic.Controls.TabPage("Styles", TabLayoutPanel)
        TabControl1.TabPages.Add(NewTabPage)


        ' DirInfo is reused inside the loop for each subfolder once the root files have been
        ' listed.
        ArrDirInfo = DirInfo.GetDirectories
        For Counter As Integer = 0 To ArrDirInfo.Length - 1
            DirInfo = CType(ArrDirInfo.GetValue(Counter), System.IO.DirectoryInfo)
            Dim StylesLstVw As New ListView
            StylesLstVw.View = View.List
            StylesLstVw.SmallImageList = ImageList1
            StylesLstVw.BorderStyle = BorderStyle.None
            StylesLstVw.MultiSelect = False
            StylesLstVw.FullRowSelect = True
            StylesLstVw.HideSelection = False
            AddHandler StylesLstVw.DoubleClick, AddressOf ListView_DoubleClick
            AddHandler StylesLstVw.MouseClick, AddressOf ListView_MouseClick
            ArrFileInfo = DirInfo.GetFiles
            Call UpdateListView(StylesLstVw, ArrFileInfo)


            TabLayoutPanel = SetupTableLayoutPanel()
            StylesLstVw.Dock = DockStyle.Fill
            TabLayoutPanel.Controls.Add(StylesLstVw, 1, 1)
            NewTabPage = New Crownwood.DotNetMagic.Controls.TabPage(DirInfo.Name, TabLayoutPanel)
            TabControl1.TabPages.Add(NewTabPage)
        Next Counter

    End Sub

    ''' <summary>
    ''' Matches extensions case-insensitively through UCase, so "a.sty" and "A.STY" both show. Each
    ''' item shows the name without its extension, uses image 0 and carries the full path in Tag,
    ''' which the click handlers read back.
    ''' </summary>
    Private Sub UpdateListView(ByVal LstVw As ListView, ByVal ArrFileInfo() As System.IO.FileInfo)
        LstVw.Items.Clear()
        For Counter As Integer = 0 To ArrFileInfo.Length - 1
            Dim FileInfo As System.IO.FileInfo = CType(ArrFileInfo.GetValue(Counter), System.IO.FileInfo)
            If UCase(FileInfo.Extension) = ".STY" Then
                Dim FileName As String = Path.GetFileNameWithoutExtension(FileInfo.FullName)
                Dim ListItem As ListViewItem = LstVw.Items.Add(FileName, 0)
                ListItem.Tag = FileInfo.FullName
            End If
        Next Counter
    End Sub

    ''' <summary>
    ''' Builds a white panel with a fixed 5-pixel column and a fixed 10-pixel top row, followed by a
    ''' 100% row that takes the remaining height.
    ''' </summary>
    Private Function SetupTableLayoutPanel() As TableLayoutPanel
        Dim TabLayoutPanel As New TableLayoutPanel
        TabLayoutPanel.BackColor = Color.White

        Dim ColumnStyl1 As New ColumnStyle
        ColumnStyl1.SizeType = SizeType.Absolute
        ColumnStyl1.Width = 5
        TabLayoutPanel.ColumnStyles.Add(ColumnStyl1)

        Dim RowStyl1 As New RowStyle
        RowStyl1.SizeType = SizeType.Absolute
        RowStyl1.Height = 10
        TabLayoutPanel.RowStyles.Add(RowStyl1)

        Dim RowStyl2 As New RowStyle
        RowStyl2.SizeType = SizeType.Percent
        RowStyl2.Height = 100
        TabLayoutPanel.RowStyles.Add(RowStyl2)

        Return TabLayoutPanel

    End Function

    Private Sub ListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' btnOK_Click ignores sender and reads the selected tab, so this works from any list.
        Call btnOK_Click(sender, e)
    End Sub

    Private Sub ListView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim LstVw As ListView = CType(sender, System.Windows.Forms.ListView)
        ' Demo versions never show the delete menu.
        If Not (IsDemoVersion) Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The menu is shown only when an item is selected, so DelStyleFilePath always
                ' holds a selected item's Tag.
                If LstVw.SelectedIndices.Count > 0 Then
                    DelStyleFilePath = LstVw.SelectedItems(0).Tag
                    Me.ContextMenuStrip1.Show(LstVw, e.X, e.Y)

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Also called from Load. Selecting the first item lets Generate work without a click in the
    ''' list.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim tp As Crownwood.DotNetMagic.Controls.TabPage = Me.TabControl1.SelectedTab
        Dim TabLayoutPanel As TableLayoutPanel = tp.Control
        Dim LstVw As ListView = TabLayoutPanel.Controls(0)
        LstVw.Focus()
        If LstVw.Items.Count > 0 Then
            LstVw.Items(0).Selected = True
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ' The file is checked again because it may have been removed since the right-click.
        If File.Exists(DelStyleFilePath) Then
            If MessageBox.Show("Would you like to delete [" & IO.Path.GetFileName(DelStyleFilePath) & "]?", _
                                m_MDIParent1Form.ProdTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information, _
                                  MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                FileSystem.Kill(DelStyleFilePath)
                ' Rebuilding the tabs removes the deleted style from its list.
                Call PopulateTabPages()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens frmNewStyle on the selected file. If that file no longer exists, nothing happens, and
    ''' the lists are not rebuilt afterwards.
    ''' </summary>
    Private Sub EditStyleButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditStyleButton.Click
        Dim tp As Crownwood.DotNetMagic.Controls.TabPage = Me.TabControl1.SelectedTab
        Dim TabLayoutPanel As TableLayoutPanel = tp.Control
        Dim LstVw As ListView = TabLayoutPanel.Controls(0)
        If LstVw.SelectedItems.Count > 0 Then
            If File.Exists(LstVw.SelectedItems(0).Tag) Then
                Dim NewStyleFrm As New frmNewStyle()
                NewStyleFrm.MDIParent1Form = m_MDIParent1Form
                NewStyleFrm.StyleFilePath = LstVw.SelectedItems(0).Tag
                NewStyleFrm.ShowDialog()
            End If
        Else
            Call MessageBox.Show("Please, choose a style in the above first.", _
                                      m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, _
                                      MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub NewStyleButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewStyleButton.Click
        Dim NewStyleFrm As New frmNewStyle()
        NewStyleFrm.MDIParent1Form = m_MDIParent1Form
        NewStyleFrm.ShowDialog()
        ' The tabs are rebuilt however the dialog was closed, so a newly saved style appears.
        Call PopulateTabPages()
    End Sub

End Class
