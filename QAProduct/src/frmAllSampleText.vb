''' <summary>
''' Dialog that previews every section before a bulk insert or remove. pMainForm and OpType must
''' both be set before the form loads, because the Load handler reads the database through
''' m_pMainForm and picks its query by m_OpType.
''' </summary>
Public Class frmAllSampleText

#Region "Public Defnitions"
    'The operation type is provided to allow different operations
    'On all sections. InsertAll operation type will fill all sections
    'by a predefined data.
    Public Enum OperationType
        InsertAll
        ''' <summary>
        ''' Unlike InsertAll, RemoveAll lists the nodes of the selected profile when one is chosen.
        ''' </summary>
        RemoveAll
    End Enum
#End Region

#Region "Private Members"
    ''' <summary>
    ''' Defaults to InsertAll, the enum's zero value, so a dialog shown without setting OpType
    ''' queries as an insert but keeps the designer captions.
    ''' </summary>
    Private m_OpType As OperationType

    Private m_pMainForm As frmMain

    ''' <summary>
    ''' Taken from the main form's MdiParent and used only for the ProdTitle caption of every
    ''' message box in btnOk_Click.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

#End Region

#Region "Public Properties"
    Public Property pMainForm() As frmMain
        Get
            Return m_pMainForm
        End Get
        Set(ByVal Value As frmMain)
            m_pMainForm = Value
            ' CType of a Nothing MdiParent gives Nothing here, and btnOk_Click would then fail on
            ' the first ProdTitle read and show its error box.
            m_MDIParent1Form = CType(m_pMainForm.MdiParent, MDIParent1)
        End Set
    End Property

    ''' <summary>
    ''' Write-only. Setting it after Load changes the captions but not the rows already listed,
    ''' since the list is built once in Load.
    ''' </summary>
    Public WriteOnly Property OpType() As OperationType
        Set(ByVal Value As OperationType)
            m_OpType = Value
            If m_OpType = OperationType.InsertAll Then
                Me.Text = "Insert All Sample Text"
                Label1.Text = "To insert sample text into all sections click on the [Insert All] button below." & vbCrLf & _
                              "(All existing text you have entered will be overwritten.)" & vbCrLf & _
                              "- This operation will take effect across all the profiles."
                btnOk.Text = "Insert All"
            ElseIf m_OpType = OperationType.RemoveAll Then
                Me.Text = "Remove All User Text"
                Label1.Text = "Remove user text of all sections by clicking [OK] button below."
                btnOk.Text = "OK"
            End If
        End Set
    End Property

#End Region

#Region "Form Event Handlers"
    Private Sub frmAllSampleText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Setup listview
        TreeListView.View = View.Details

        ' Headers can't be clicked, so the rows always stay in the parent-then-children order
        ' built by LoadTreeViewOntoListView.
        TreeListView.HeaderStyle = ColumnHeaderStyle.Nonclickable

        TreeListView.MultiSelect = False
        TreeListView.FullRowSelect = True
        ' Keeps the selected row highlighted while focus is on the OK or Cancel button.
        TreeListView.HideSelection = False

        ' 305 + 70 = 375 pixels, which fits inside the 393-pixel list and leaves room for a
        ' vertical scrollbar.
        TreeListView.Columns.Add("Item Node", 305, HorizontalAlignment.Center)
        TreeListView.Columns.Add("Status", 70, HorizontalAlignment.Center)

        ' Runs after the columns exist, so each child row's first SubItem lands in the Status
        ' column.
        LoadTreeViewOntoListView()
    End Sub

#End Region

#Region "Control Event Handlers"
    ''' <summary>
    ''' Builds a flat list from the node table. Each shown top-level node is followed by its shown
    ''' children. A child whose parent is skipped is never listed.
    ''' </summary>
    Private Sub LoadTreeViewOntoListView()
        Dim DR As DataRow
        Dim iNodeID As Integer
        Dim sNodeName As String
        Dim SubDataRows() As DataRow
        Dim iHidden As Integer
        Dim iCounter As Integer
        Dim lvItem As ListViewItem
        Dim sSubNodeName As String
        Dim TreeViewNodeInfo As clsTreeView.TNodeInfo
        Dim sSQL As String = String.Empty

        Try
            ' Insert always reads the master TreeNodes table whatever profile is selected,
            ' matching the "across all the profiles" caption.
            If m_OpType = OperationType.InsertAll Then
                sSQL = "SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"
            ElseIf m_OpType = OperationType.RemoveAll Then
                ' A profile ID of -1 uses the master table. A positive ID joins the per-profile
                ' TreeNodesInst rows and aliases the columns to the master names, so the code
                ' below reads both results the same way. Any other value leaves sSQL empty.
                If m_pMainForm.IMDFileInst.SelProfileID = -1 Then
                    sSQL = "SELECT * FROM TreeNodes ORDER BY NodeOrder ASC"
                ElseIf m_pMainForm.IMDFileInst.SelProfileID > 0 Then
                    sSQL = "SELECT TreeNodesInst.NodeID AS NodeID, " & _
                                                    "TreeNodesInst.NodeOrder AS NodeOrder, " & _
                                                    "TreeNodesInst.Hidden AS Hidden, " & _
                                                    "TreeNodes.NodeName AS NodeName, " & _
                                                    "TreeNodes.NodeType AS NodeType, " & _
                                                    "TreeNodes.PNodeID AS PNodeID, " & _
                                                    "TreeNodes.AllowSampTx AS AllowSampTx " & _
                                                    "FROM TreeNodesInst INNER JOIN TreeNodes " & _
                                                    "ON TreeNodesInst.NodeID = TreeNodes.NodeID " & _
                                                    "WHERE TreeNodesInst.ProfileID = " & CLng(m_pMainForm.IMDFileInst.SelProfileID) & " " & _
                                                    "ORDER BY TreeNodesInst.NodeOrder ASC"

                End If
            End If

            Dim TreeNodeRows As DataTable = m_pMainForm.IMDFileInst.DatabaseInst.ExecuteReader(sSQL)
            ' Top-level rows have PNodeID 0. 'Available Sheets' is left out of the list.
            Dim CurrDataRows() As DataRow = TreeNodeRows.Select("NodeName <> 'Available Sheets' AND PNodeID = 0", "NodeOrder ASC")
            ' Cleared before the empty check, so an empty result leaves an empty list rather than
            ' stale rows.
            TreeListView.Items.Clear()
            If CurrDataRows.Length <= 0 Then
                Exit Sub
            End If

            For iCounter = 0 To CurrDataRows.GetUpperBound(0)
                DR = CurrDataRows(iCounter)
                ' A Hidden value that is DBNull or an empty string counts as 0. Rows are shown
                ' when Hidden is below 2, e.g. "1" is listed and "2" is skipped.
                If IsDBNull(DR("Hidden")) Then
                    iHidden = 0
                ElseIf String.IsNullOrEmpty(CType(DR("Hidden"), String)) Then
                    iHidden = 0
                Else
                    iHidden = CInt(DR("Hidden"))
                End If

                If iHidden < 2 Then
                    iNodeID = CInt(DR("NodeID"))
                    sNodeName = CStr(DR("NodeName"))
                    TreeViewNodeInfo.NodeID = iNodeID
                    TreeViewNodeInfo.NodeType = CStr(DR("NodeType"))
                    lvItem = TreeListView.Items.Add(sNodeName)
                    lvItem.Tag = TreeViewNodeInfo
                    ' Parent rows are shaded blue and get no Status entry.
                    lvItem.BackColor = Drawing.Color.FromArgb(191, 219, 255)

                    'Find any sub nodes
                    SubDataRows = TreeNodeRows.Select("PNodeID = " & iNodeID.ToString, "NodeOrder ASC")

                    ' A node with no children gives an empty array, whose upper bound is -1, so
                    ' the loop body never runs.
                    For I As Integer = 0 To SubDataRows.GetUpperBound(0)
                        DR = SubDataRows(I)
                        If IsDBNull(DR("Hidden")) Then
                            iHidden = 0
                        ElseIf String.IsNullOrEmpty(CType(DR("Hidden"), String)) Then
                            iHidden = 0
                        Else
                            iHidden = CInt(DR("Hidden"))
                        End If

                        If iHidden < 2 Then
                            sSubNodeName = CStr(DR("NodeName"))
                            TreeViewNodeInfo.NodeID = CInt(DR("NodeID"))
                            TreeViewNodeInfo.NodeType = CStr(DR("NodeType"))

                            lvItem = TreeListView.Items.Add(sSubNodeName)
                            lvItem.Tag = TreeViewNodeInfo
                            ' Compared in upper case, so "rtf" or "Rtf" also match. Only RTF
                            ' children are marked Queued; other types are shaded yellow and marked
                            ' N/A.
                            If TreeViewNodeInfo.NodeType.ToUpper = "RTF" Then
                                lvItem.SubItems.Add("Queued")
                            Else
                                lvItem.BackColor = System.Drawing.Color.LightGoldenrodYellow
                                lvItem.SubItems.Add("N/A")
                            End If
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            ' Rows added before the error stay in the list.
            MessageBox.Show(ex.Message, "Error in LoadTreeViewOntoListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Try

            ' Answering No returns to the dialog with nothing changed.
            If MessageBox.Show("Do you really want to proceed?", _
                           m_MDIParent1Form.ProdTitle, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                Dim cRTF As New clsRTF(m_pMainForm.IMDFileInst)
                If m_OpType = OperationType.InsertAll Then
                    ' excelVersion 0 stops the insert before any section is touched. The RemoveAll
                    ' branch does not check it.
                    If excelVersion = 0 Then
                        MessageBox.Show("There is no Microsoft Excel application installed on the computer." & vbCrLf & _
                                         "Please, install Microsoft Excel 2000 or later first in order to use this feature.", _
                                         m_MDIParent1Form.ProdTitle, _
                                         MessageBoxButtons.OK, _
                                         MessageBoxIcon.Information, _
                                         MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    ' On success the dialog stays open, and Cancel is relabelled Close because
                    ' there is nothing left to cancel. A False result is reported as suspended.
                    If cRTF.InsertAllSampleText(Me) = True Then
                        btnCancel.Text = "Close"
                        MessageBox.Show("All Sample Text Inserted Successfully!", _
                                   m_MDIParent1Form.ProdTitle, _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show("Inserting Suspended!", _
                                   m_MDIParent1Form.ProdTitle, _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
                    End If

                ElseIf m_OpType = OperationType.RemoveAll Then
                    ' Follows the same pattern as the insert: True relabels Cancel to Close, False
                    ' reports suspension.
                    If cRTF.RemoveAllSampleText(Me) = True Then
                        btnCancel.Text = "Close"
                        MessageBox.Show("All Sample Text Removed Successfully!", _
                                   m_MDIParent1Form.ProdTitle, _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show("Removing Suspended!", _
                                   m_MDIParent1Form.ProdTitle, _
                                   MessageBoxButtons.OK, _
                                   MessageBoxIcon.Information, _
                                   MessageBoxDefaultButton.Button1)
                    End If

                End If

            End If

        Catch ex As Exception
            ' Exceptions from the clsRTF calls are reported here, and the dialog stays open.
            MessageBox.Show(ex.Message, "Error in btnOk_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
#End Region


End Class
