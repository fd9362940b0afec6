#Region "Imports"
Imports System.IO
Imports SpreadsheetGear
#End Region

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    ''' <summary>
    ''' Runs on a click in the navigation tree. It syncs the navigation combo box and sets the
    ''' sample-text buttons for the clicked node's type and edition. When the clicked node differs
    ''' from m_TreeNodeInfo, it first saves the previous node's pending spreadsheet or rich-text
    ''' edits and then loads the new node into the worksheet or RTF tab. The workbook view stays
    ''' locked for the whole run. The Finally block resets the cursor and releases the lock, even
    ''' after an error.
    ''' </summary>
    Private Sub TreeControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeControl1.Click
        'Click event is occuring before NodeMouseDoubleClick

        WorkbookView1.GetLock()

        ' Any exception is shown in a message box titled with this method's name and is not
        ' rethrown, so the click handler never fails outward.
        Try
            ' Both the no-selection case and a node whose Tag is Nothing fall to the Else branches
            ' below, which cover the content area with TmpPanel and hide the progress bar.
            If TreeControl1.SelectedNode IsNot Nothing Then

                If TreeControl1.SelectedNode.Tag IsNot Nothing Then
                    ' The tag is converted with CType, so a tag of any other type throws here and
                    ' is reported by the Catch block.
                    Dim _TreeNodeInfoInst As clsTreeView.TNodeInfo = CType(TreeControl1.SelectedNode.Tag, clsTreeView.TNodeInfo)

                    ' The combo box is synced on every click, including a repeat click on the node
                    ' already shown.
                    m_IMDFileInst.TreeViewInst.SyncNavigationComboBox(_TreeNodeInfoInst.NodeID)

                    ' Node types are compared in upper case, so "ws" and "WS" match alike; a node
                    ' type other than WS or RTF leaves both buttons as they were.
                    If _TreeNodeInfoInst.NodeType.ToUpper = "WS" Then
                        InsSampleTxButton.Visible = False
                        ModifySampleTxButton.Visible = False
                    ElseIf _TreeNodeInfoInst.NodeType.ToUpper = "RTF" Then
                        ' Read-only rich-text nodes never show either button; for them the sample
                        ' text is inserted automatically once the page loads further down.
                        If _TreeNodeInfoInst.ReadOnlyTx = True Then
                            InsSampleTxButton.Visible = False
                            ModifySampleTxButton.Visible = False
                        Else
                            InsSampleTxButton.Visible = True
                            ' The edition comes from MDIParentForm's activation info when
                            ' IsNewPiracy is set, and from MyAppInfo otherwise; both branches
                            ' apply the same rule.
                            If IsNewPiracy Then
                                'comment the if statement if enable sample text modification for all versions
                                If MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor _
                                              Or MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant _
                                              Or MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Enterprise Then
                                    ' The modify button appears only for the ConsultantAuthor,
                                    ' Consultant and Enterprise editions, outside author mode and
                                    ' with template editing unchecked, and then follows the node's
                                    ' AllowSampTx flag. Example: Enterprise edition, author mode
                                    ' off, template unchecked and AllowSampTx False gives a hidden
                                    ' button.
                                    If Not m_IsAuthorMode = True And EditTemplateToolStripMenuItem.Checked = False Then
                                        ModifySampleTxButton.Visible = _TreeNodeInfoInst.AllowSampTx
                                    Else
                                        ModifySampleTxButton.Visible = False
                                    End If
                                Else
                                    ModifySampleTxButton.Visible = False
                                End If
                            Else
                                'comment the if statement if enable sample text modification for all versions
                                If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor _
                                                Or MyAppInfo.CurProdEdition = ProductEdition.Consultant _
                                                Or MyAppInfo.CurProdEdition = ProductEdition.Enterprise Then
                                    ' This is the same rule as above, using the MyAppInfo edition.
                                    If Not m_IsAuthorMode = True And EditTemplateToolStripMenuItem.Checked = False Then
                                        ModifySampleTxButton.Visible = _TreeNodeInfoInst.AllowSampTx
                                    Else
                                        ModifySampleTxButton.Visible = False
                                    End If
                                Else
                                    ModifySampleTxButton.Visible = False
                                End If
                            End If
                        End If

                    End If

                    ' A click on the node already shown stops here, so nothing is saved or
                    ' reloaded and unsaved edits stay in the editor.
                    If _TreeNodeInfoInst.NodeID <> m_TreeNodeInfo.NodeID Then
                        Me.Cursor = Cursors.WaitCursor
                        TmpPanel.Visible = True

                        ' Refresh repaints the label at once, because the load that follows runs
                        ' on the UI thread and would otherwise delay the paint.
                        If _TreeNodeInfoInst.NodeType.ToUpper = "WS" Or _TreeNodeInfoInst.NodeType.ToUpper = "RTF" Then
                            ProgressBarPanel.Visible = True
                            ProgressBarLabel.Refresh()
                        Else
                            ProgressBarPanel.Visible = False
                        End If

                        ' A previous NodeID of 0 skips the save step entirely.
                        If m_TreeNodeInfo.NodeID <> 0 Then
                            If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then
                                ' Spreadsheet edits are written only when RangeChanged has set the
                                ' flag. The flag is cleared afterwards so that a second switch
                                ' does not save again.
                                If m_IsWorkbookModified Then
                                    m_IMDFileInst.WorkSheetInst.SaveSpreadSheetFile()
                                    If m_IMDFileInst.WorkSheetInst.LastSaveSucceeded Then m_IsWorkbookModified = False
                                End If
                            ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                                ' The rich-text save runs only when APanel's first control carries
                                ' the "RTF" tag, which is set on load below, and one of the two
                                ' editors reports a change. m_TempTern is emptied before clsRTF
                                ' writes the old node's text back under the old NodeID.
                                If APanel.Controls.Count > 0 Then
                                    Dim ctrl As Control = APanel.Controls.Item(0)
                                    If ctrl.Tag = "RTF" Then
                                        If m_MTern.TerIsModified Or m_QTern.TerIsModified Then
                                            m_TempTern.Data = String.Empty
                                            Dim oRTF As New clsRTF(m_IMDFileInst)
                                            oRTF.ParentForm = Me
                                            oRTF.SaveRTFFromTernToString(m_TreeNodeInfo.NodeID)
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' The new node becomes current only after the save step, because that step
                        ' reads m_TreeNodeInfo.NodeID. Reversing the order would store the old
                        ' text under the new node.
                        m_TreeNodeInfo = _TreeNodeInfoInst
                        MDIParentForm.NodeID = m_TreeNodeInfo.NodeID

                        If m_TreeNodeInfo.NodeType.ToUpper = "WS" Then

                            ' The sheet is looked up by the tree node's display text, so node text
                            ' must equal a worksheet name. If no sheet matches, the tab is not
                            ' switched, but TmpPanel is still hidden below.
                            If WorkbookView1.ActiveWorkbook.Worksheets.Item(TreeControl1.SelectedNode.Text) IsNot Nothing Then
                                TabControl1.TabPages("WorkSheet").Selected = True
                                ' The reference is cleared first so that a sheet without a print
                                ' area shows the whole sheet. Example: workbook "Plan", sheet
                                ' "Revenue" and print area "$A$1:$H$40" give
                                ' "'[Plan]Revenue'!$A$1:$H$40", and ExtraColor paints the space
                                ' outside that area white.
                                WorkbookView1.DisplayReference = String.Empty

                                Dim iWorkbook As IWorkbook = WorkbookView1.ActiveWorkbook
                                Dim iWorksheet As IWorksheet = iWorkbook.Worksheets(TreeControl1.SelectedNode.Text)

                                Dim _PrintArea As String = iWorksheet.PageSetup.PrintArea

                                If Not String.IsNullOrEmpty(_PrintArea) Then
                                    WorkbookView1.DisplayReference = "'[" & iWorkbook.Name & "]" & iWorksheet.Name & "'!" & _PrintArea
                                    WorkbookView1.ExtraColor = Color.White
                                End If

                                WorkbookView1.ActiveWorksheet = iWorksheet
                                Dim iWindowInfo As IWorksheetWindowInfo = iWorksheet.WindowInfo

                                ' Headings follow the toolbar toggle, the same rule
                                ' WorkbookView1_ActiveTabChanged applies on tab changes.
                                If RowColHeaderTSButton.CheckState = CheckState.Checked Then
                                    iWindowInfo.DisplayHeadings = True
                                Else
                                    iWindowInfo.DisplayHeadings = False
                                End If

                                ' The flag is cleared after the sheet is shown, so only later
                                ' edits mark the workbook for saving on the next switch.
                                WorkbookView1.ActiveWorksheet.Cells(0, 0).Select()
                                m_IsWorkbookModified = False
                            End If
                            TmpPanel.Visible = False
                        ElseIf m_TreeNodeInfo.NodeType.ToUpper = "RTF" Then
                            ' Row 0 of the layout panel collapses to zero height for rich-text
                            ' pages, and the second editor is reset to editable and empty.
                            ATableLayoutPanel.RowStyles(0).Height = 0
                            TabControl1.TabPages("RTF").Selected = True
                            m_QTern.ReadOnlyMode = False
                            m_QTern.Data = String.Empty

                            ' The main editor is created only for the first RTF page and added as
                            ' APanel's first control, which is the position the save check reads
                            ' through Controls.Item(0). The progress label is added after it and
                            ' starts hidden.
                            If APanel.Controls.Count = 0 Then
                                m_MTern = m_TernInst.CreateTern()

                                APanel.Controls.Add(m_MTern)

                                ' Author mode or template editing gives the new editor a yellow
                                ' background. Pages loaded outside those modes set their own color
                                ' further down.
                                If m_IsAuthorMode = True Or EditTemplateToolStripMenuItem.Checked = True Then
                                    m_MTern.BackColor = Color.LightGoldenrodYellow
                                End If

                                m_ProgLabel = New Label()
                                m_ProgLabel.AutoSize = True
                                m_ProgLabel.BorderStyle = BorderStyle.FixedSingle
                                m_ProgLabel.TextAlign = ContentAlignment.MiddleCenter
                                m_ProgLabel.Text = "Loading Sample Text..."
                                APanel.Controls.Add(m_ProgLabel)
                                m_ProgLabel.Visible = False
                            End If

                            ' The editor is emptied and tagged "RTF" before loading, so the save
                            ' check recognises it on the next switch.
                            m_MTern.Data = String.Empty
                            'For rich text
                            m_MTern.Tag = "RTF"
                            m_MTern.ReadOnlyMode = False
                            m_TempTern.Data = String.Empty

                            Dim oRTF As New clsRTF(m_IMDFileInst)
                            oRTF.ParentForm = Me
                            ' The stored rich text for the new NodeID is read into the editor.
                            oRTF.LoadRTFFromStringToTern(m_TreeNodeInfo.NodeID)

                            ' Outside author and template modes, a read-only node gets its sample
                            ' text inserted and is then locked. Its modify flag is cleared so that
                            ' the inserted text is not saved as an edit when the page is left.
                            If Not m_IsAuthorMode = True And EditTemplateToolStripMenuItem.Checked = False Then
                                If m_TreeNodeInfo.ReadOnlyTx Then
                                    InsSampleTxButton_Click(sender, e)
                                    m_MTern.BackColor = Color.AliceBlue
                                    m_MTern.ReadOnlyMode = True
                                    m_MTern.TerSetModify(False)
                                Else
                                    m_MTern.BackColor = Color.White
                                    m_MTern.TerSetModify(False)

                                    ' An editable page with no words gets sample text
                                    ' automatically only when the first row of AllSampleText has
                                    ' sOption equal to 1. Later rows are never consulted, and an
                                    ' empty table inserts nothing.
                                    Dim wCnt As Integer = m_MTern.TerGetWordCount(1)
                                    If wCnt = 0 Then
                                        Dim _AllSampleTexDBTable As DataTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM AllSampleText")
                                        If _AllSampleTexDBTable.Rows.Count > 0 Then
                                            If _AllSampleTexDBTable.Rows(0).Item("sOption") = 1 Then
                                                InsSampleTxButton_Click(sender, e)
                                            End If
                                        End If
                                    End If

                                End If
                            End If

                            ' Both editors' style lists are refreshed after the new content is in
                            ' place.
                            m_TernQInst.PopulateStyleComboBox()
                            m_TernInst.PopulateStyleComboBox()
                            TmpPanel.Visible = False
                        End If
                    End If

                Else
                    TmpPanel.Visible = True
                    ProgressBarPanel.Visible = False

                End If

            Else
                TmpPanel.Visible = True
                ProgressBarPanel.Visible = False

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in TreeControl1_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            WorkbookView1.ReleaseLock()
        End Try

        ' This collection runs after the Try block, so it also follows a failed load.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Opens the current plan file and fills the worksheets from the plan's own client details and
    ''' the global consultant and company tables. If no spreadsheet exists, an import dialog must
    ''' first end with OK, or the method returns before changing anything. After a successful load
    ''' it enables the admin and report menus and sets the title. When no group exists it opens tree
    ''' administration, and for MP products it applies the row layout. Errors are reported in a
    ''' message box.
    ''' </summary>
    Private Sub OpenIMDFile()
        Try
            ' Cancelling the import dialog returns here, before the docking content is hidden or
            ' the file is loaded.
            If (m_IMDFileInst.CheckIfXLSExists = False) Then
                Dim T2DFORM As New frmImportXLSToMDB
                T2DFORM.MDIParent1Form = MDIParentForm
                T2DFORM.IsIMDTemplate = False
                T2DFORM.IMDFilePath = m_IMDFileInst.IMDFilePath
                If T2DFORM.ShowDialog <> DialogResult.OK Then
                    T2DFORM = Nothing
                    Return
                Else
                    T2DFORM = Nothing
                End If
            End If

            ' The docking content is hidden during loading and shown again only on the success
            ' path. An early return or an error leaves it hidden and TmpPanel visible.
            m_dockingManager.HideContent(m_c1)

            TmpPanel.Visible = True
            RaiseEvent UpdateProgressMsg("execute m_IMDFileInst.Load()")
            If m_IMDFileInst.Load() = False Then
                MessageBox.Show("Couldn't load the file.", MDIParentForm.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If


            RaiseEvent UpdateProgressMsg("check database")
            ' Each table is read only when it exists; a missing table leaves its field unassigned
            ' by this method.
            If m_IMDFileInst.DatabaseInst.CheckIfTableExists("ClientDetails") = True Then
                IMDClientDetailsDtTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
            End If

            If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails") = True Then
                GINIConsultantDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
            End If

            If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("CompanyDetails") = True Then
                GINICompanyDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
            End If

            ' Non-CN products use the two public fill methods below. CN products fill the
            ' worksheets inline with different arguments. When IsNewPiracy is set, client details
            ' are passed with False, and options are always filled from consultant details.
            ' Otherwise True is passed and options are not filled.
            If gbProdType <> ProductType.CN Then
                RaiseEvent UpdateProgressMsg("execute UpdateClientOverviewWS")
                UpdateClientOverviewWS()
                RaiseEvent UpdateProgressMsg("execute UpdateOptionsWS")
                UpdateOptionsWS()
            Else
                RaiseEvent UpdateProgressMsg("UpdateWS")
                If IsNewPiracy Then
                    If MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Or MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                        m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(IMDClientDetailsDtTable, False)
                        m_IMDFileInst.WorkSheetInst.UpdateOptionsWS(GINIConsultantDetailsDtTable, True)
                    Else
                        m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(GINICompanyDetailsDtTable, False)
                        m_IMDFileInst.WorkSheetInst.UpdateOptionsWS(GINIConsultantDetailsDtTable, True)
                    End If
                Else
                    If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Or MyAppInfo.CurProdEdition = ProductEdition.Consultant Then
                        m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(IMDClientDetailsDtTable, True)
                    Else
                        m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(GINICompanyDetailsDtTable, True)
                    End If
                End If

                ' The flag is cleared so that the fill itself does not count as a pending edit
                ' when the user leaves the first sheet.
                m_IsWorkbookModified = False
            End If

            RaiseEvent UpdateProgressMsg("ShowContent")
            m_dockingManager.ShowContent(m_c1)

            TreeViewAdminToolStripMenuItem.Enabled = True
            MasterReportTemplatertfAdminToolStripMenuItem.Enabled = True
            HeaderFooterToolStripMenuItem.Enabled = True

            Me.GenerateReportToolStripMenuItem.Enabled = True
            Me.ViewPreviousReportsToolStripMenuItem.Enabled = True

            ' Path.GetFileName keeps only the file name. Example: a path ending "\Alpha.xyz" with
            ' profile "Default" gives "Write the Plan (Alpha.xyz) - Default".
            Me.Text = "Write the Plan (" & Path.GetFileName(m_IMDFileInst.IMDFilePath) & ") - " & m_IMDFileInst.SelProfileName

            ' A plan with no groups opens tree administration at once.
            If m_IMDFileInst.CheckIfAnyGroupExists() = False Then
                TreeViewAdminToolStripMenuItem_Click(Me, EventArgs.Empty)
            End If

            RaiseEvent UpdateProgressMsg("execute ToolbarTernTSButton_Click()")
            ToolbarTernTSButton_Click(Me, EventArgs.Empty)

            ' For MP products, the flag that ReOrganiseProductList_MP requires is set first. The
            ' method then hides unused product and benefit rows as soon as the file is open.
            If gbProdType = ProductType.MP Then
                m_IsIntialCalculatCallMade = True
                ReOrganiseProductList_MP()
            End If

            RaiseEvent UpdateProgressMsg("")
            TmpPanel.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in OpenIMDFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        GC.Collect()
    End Sub

    ''' <summary>
    ''' Consultant editions write the plan's own client details into the client overview sheet, and
    ''' all other editions write the global company details. True is always passed. The modified
    ''' flag is cleared so that the fill is not saved as a user edit.
    ''' </summary>
    Public Sub UpdateClientOverviewWS()
        If IsNewPiracy Then
            If MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Or MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(IMDClientDetailsDtTable, True)
            Else
                m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(GINICompanyDetailsDtTable, True)
            End If
        Else
            If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Or MyAppInfo.CurProdEdition = ProductEdition.Consultant Then
                m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(IMDClientDetailsDtTable, True)
            Else
                m_IMDFileInst.WorkSheetInst.UpdateClientOverviewWS(GINICompanyDetailsDtTable, True)
            End If
        End If

        m_IsWorkbookModified = False
    End Sub

    ''' <summary>
    ''' Only consultant editions fill the options sheet from the global consultant details; other
    ''' editions write nothing. The modified flag is cleared in both cases.
    ''' </summary>
    Public Sub UpdateOptionsWS()
        If IsNewPiracy Then
            If MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.ConsultantAuthor Or MDIParentForm.ActivationInst.MyProdInfo.CurProdEdition = BRADANOR_Product_Activation.clsActivation.ProductEdition.Consultant Then
                m_IMDFileInst.WorkSheetInst.UpdateOptionsWS(GINIConsultantDetailsDtTable, True)
            End If
        Else
            If MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Or MyAppInfo.CurProdEdition = ProductEdition.Consultant Then
                m_IMDFileInst.WorkSheetInst.UpdateOptionsWS(GINIConsultantDetailsDtTable, True)
            End If
        End If

        m_IsWorkbookModified = False
    End Sub

    ''' <summary>
    ''' On every sheet tab change, this applies the headings toggle and scrolls the new sheet to its
    ''' top-left cell, with the view locked.
    ''' </summary>
    Private Sub WorkbookView1_ActiveTabChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ActiveTabChangedEventArgs) Handles WorkbookView1.ActiveTabChanged
        WorkbookView1.GetLock()

        Try
            Dim iWindowInfo As IWorksheetWindowInfo = WorkbookView1.ActiveWorksheetWindowInfo

            If RowColHeaderTSButton.CheckState = CheckState.Checked Then
                iWindowInfo.DisplayHeadings = True
            Else
                iWindowInfo.DisplayHeadings = False
            End If

            ' Resetting both scroll positions means a sheet always opens at row 0 and column 0,
            ' whatever position it was left at.
            iWindowInfo.ScrollRow = 0
            iWindowInfo.ScrollColumn = 0

        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the product count from D3 and the benefit count from D5 on "Product Overview". On each
    ''' of five sheets it shows the first N rows of every product block (18 rows) and benefit block
    ''' (4 rows) and hides the rest. Example: D3 = 5 shows Product Overview rows 10 to 14 and hides
    ''' 15 to 27; D5 = 2 shows rows 37 to 38 and hides 39 to 40.
    ''' </summary>
    Private Sub ReOrganiseProductList_MP()
        ' Nothing runs until OpenIMDFile sets this flag, so Calculate events raised while the file
        ' is still loading are ignored.
        If m_IsIntialCalculatCallMade = False Then Return
        WorkbookView1.GetLock()

        Try
            ' CInt throws on a non-numeric cell value, and the Catch block below reports it. For
            ' counts of 18 or more, the hide step is skipped.
            Dim iNoOfDpts As Integer = CInt(WorkbookView1.ActiveWorkbook.Worksheets.Item("Product Overview").Range.Item("D3").Value)
            Dim iWorksheet As IWorksheet

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Product Overview")
            ' Each sheet is unprotected around its row changes and protected again with the same
            ' password, but only when IsWorkSheetProtected is set.
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B10:B" & (10 + (iNoOfDpts - 1))).EntireRow.Hidden = False
            If iNoOfDpts < 18 Then iWorksheet.Range.Item("B" & (10 + iNoOfDpts) & ":B27").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Long Forecast")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            ' The Long Forecast product block starts at row 7 instead of row 10, so D3 = 5 shows
            ' rows 7 to 11 and hides 12 to 24.
            iWorksheet.Range.Item("B7:B" & (7 + (iNoOfDpts - 1))).EntireRow.Hidden = False
            If iNoOfDpts < 18 Then iWorksheet.Range.Item("B" & (7 + iNoOfDpts) & ":B24").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Revenue")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B10:B" & (10 + (iNoOfDpts - 1))).EntireRow.Hidden = False
            If iNoOfDpts < 18 Then iWorksheet.Range.Item("B" & (10 + iNoOfDpts) & ":B27").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Statement")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B10:B" & (10 + (iNoOfDpts - 1))).EntireRow.Hidden = False
            If iNoOfDpts < 18 Then iWorksheet.Range.Item("B" & (10 + iNoOfDpts) & ":B27").EntireRow.Hidden = True

            ' Statement has a second product block at rows 41 to 58, adjusted under the same
            ' unprotect call.
            iWorksheet.Range.Item("B41:B" & (41 + (iNoOfDpts - 1))).EntireRow.Hidden = False
            If iNoOfDpts < 18 Then iWorksheet.Range.Item("B" & (41 + iNoOfDpts) & ":B58").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")


            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("LTForecasts")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B9:B" & (9 + (iNoOfDpts - 1))).EntireRow.Hidden = False
            If iNoOfDpts < 18 Then iWorksheet.Range.Item("B" & (9 + iNoOfDpts) & ":B26").EntireRow.Hidden = True

            ' Rows 27 to 29 and 95 to 97 on LTForecasts are always hidden, whatever the counts
            ' are.
            iWorksheet.Range.Item("B27:B29").EntireRow.Hidden = True

            iWorksheet.Range.Item("B95:B97").EntireRow.Hidden = True
            ' The second LTForecasts product block spans rows 77 to 94.
            iWorksheet.Range.Item("B77:B" & (77 + (iNoOfDpts - 1))).EntireRow.Hidden = False
            If iNoOfDpts < 18 Then iWorksheet.Range.Item("B" & (77 + iNoOfDpts) & ":B94").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")


            ' The benefit count is read after the product blocks are done, from D5 on the same
            ' sheet.
            Dim iNoOfBenes As Integer = CInt(WorkbookView1.ActiveWorkbook.Worksheets.Item("Product Overview").Range.Item("D5").Value)

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Product Overview")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B37:B" & (37 + (iNoOfBenes - 1))).EntireRow.Hidden = False
            If iNoOfBenes < 4 Then iWorksheet.Range.Item("B" & (37 + iNoOfBenes) & ":B40").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Long Forecast")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B33:B" & (33 + (iNoOfBenes - 1))).EntireRow.Hidden = False
            If iNoOfBenes < 4 Then iWorksheet.Range.Item("B" & (33 + iNoOfBenes) & ":B36").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Revenue")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B31:B" & (31 + (iNoOfBenes - 1))).EntireRow.Hidden = False
            If iNoOfBenes < 4 Then iWorksheet.Range.Item("B" & (31 + iNoOfBenes) & ":B34").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("Statement")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B31:B" & (31 + (iNoOfBenes - 1))).EntireRow.Hidden = False
            If iNoOfBenes < 4 Then iWorksheet.Range.Item("B" & (31 + iNoOfBenes) & ":B34").EntireRow.Hidden = True

            ' Statement's second benefit block spans rows 62 to 65.
            iWorksheet.Range.Item("B62:B" & (62 + (iNoOfBenes - 1))).EntireRow.Hidden = False
            If iNoOfBenes < 4 Then iWorksheet.Range.Item("B" & (62 + iNoOfBenes) & ":B65").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")

            iWorksheet = WorkbookView1.ActiveWorkbook.Worksheets.Item("LTForecasts")
            If IsWorkSheetProtected Then iWorksheet.Unprotect("9957")
            iWorksheet.Range.Item("B30:B" & (30 + (iNoOfBenes - 1))).EntireRow.Hidden = False
            If iNoOfBenes < 4 Then iWorksheet.Range.Item("B" & (30 + iNoOfBenes) & ":B33").EntireRow.Hidden = True

            ' LTForecasts' second benefit block spans rows 98 to 101, next to rows 95 to 97, which
            ' stay hidden.
            iWorksheet.Range.Item("B98:B" & (98 + (iNoOfBenes - 1))).EntireRow.Hidden = False
            If iNoOfBenes < 4 Then iWorksheet.Range.Item("B" & (98 + iNoOfBenes) & ":B101").EntireRow.Hidden = True
            If IsWorkSheetProtected Then iWorksheet.Protect("9957")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in ReOrganiseProductList_MP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub

    ''' <summary>
    ''' For MP products only, this reorganises rows after a recalculation whenever the active cell
    ''' on "Product Overview" is D3 or D5. The test uses the cell that is active at recalculation
    ''' time, not the range that changed.
    ''' </summary>
    Private Sub WorkbookView1_Calculate(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.CalculateEventArgs) Handles WorkbookView1.Calculate
        If gbProdType <> ProductType.MP Then Return
        If WorkbookView1.ActiveWorksheet Is Nothing Then Return

        Dim sheetName As String = WorkbookView1.ActiveWorksheet.Name
        Dim cellAddress As String = WorkbookView1.ActiveCell.GetAddress(False, False, ReferenceStyle.A1)

        If sheetName.ToUpper = "PRODUCT OVERVIEW" AndAlso (cellAddress.ToUpper = "D3" Or cellAddress.ToUpper = "D5") Then
            ReOrganiseProductList_MP()
        End If

    End Sub

    ''' <summary>
    ''' In the demo version, cell editing is cancelled and Timer2 is started.
    ''' </summary>
    Private Sub WorkbookView1_CellBeginEdit(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.CellBeginEditEventArgs) Handles WorkbookView1.CellBeginEdit
        If IsDemoVersion Then
            e.Cancel = True
            Timer2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' F5 is always swallowed. Delete is swallowed and starts Timer2 only in the demo version.
    ''' </summary>
    Private Sub WorkbookView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WorkbookView1.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                e.SuppressKeyPress = True
            Case Keys.Delete
                If IsDemoVersion = True Then
                    e.SuppressKeyPress = True
                    Timer2.Enabled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Any range change marks the workbook modified. TreeControl1_Click reads this flag to decide
    ''' whether to save before switching, and loads and fills clear it.
    ''' </summary>
    Private Sub WorkbookView1_RangeChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeChangedEventArgs) Handles WorkbookView1.RangeChanged
        m_IsWorkbookModified = True
    End Sub

    ''' <summary>
    ''' RichTextBox1 mirrors the active cell's value and is disabled only when the cell is locked
    ''' and m_IsWorkSheetProtected is set.
    ''' </summary>
    Private Sub WorkbookView1_RangeSelectionChanged(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.RangeSelectionChangedEventArgs) Handles WorkbookView1.RangeSelectionChanged
        If WorkbookView1.ActiveCell.Locked Then
            If m_IsWorkSheetProtected Then
                RichTextBox1.Enabled = False
            Else
                RichTextBox1.Enabled = True
            End If
        Else
            RichTextBox1.Enabled = True
        End If

        RichTextBox1.Text = WorkbookView1.ActiveCell.Value
        Dim brCnt As Integer
        For Each chr As Char In RichTextBox1.Text.ToCharArray
            If chr = ControlChars.Lf Then
                brCnt = brCnt + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Spreadsheet error dialogs take the product title as their caption, set while the view is
    ''' locked.
    ''' </summary>
    Private Sub WorkbookView1_ShowError(ByVal sender As Object, ByVal e As SpreadsheetGear.Windows.Forms.ShowErrorEventArgs) Handles WorkbookView1.ShowError
        WorkbookView1.GetLock()
        Try
            e.Caption = MDIParentForm.ProdTitle
        Finally
            WorkbookView1.ReleaseLock()
        End Try
    End Sub


End Class
