Imports BRADANOR_Product_Activation

''' <summary>
''' Moves the header, footer and page-number settings between the database and either the report
''' wizard or the profile manager. Set one of the two form properties before calling any method,
''' because every method reads the database object and the forms that those setters store.
''' </summary>
Public Class clsHDRFTRPageNum

#Region "Public Events"

    ''' <summary>
    ''' Raised only at the end of LoadHDRFTRFromIMDFile, after the wizard's header check box has
    ''' been set, so handlers see the loaded state.
    ''' </summary>
    Public Event HDRCheckBoxClick()
    ''' <summary>
    ''' Raised right after HDRCheckBoxClick, once all three rows have been loaded into the wizard.
    ''' </summary>
    Public Event FTRCheckBoxClick()

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' Database holder used by every method. Whichever form property was set last decides which
    ''' instance this is.
    ''' </summary>
    Private m_IMDFileInst As clsIMDFile

    ''' <summary>
    ''' Read only by the parameterless SaveHDRFTRToDBTables and by LoadHDRFTRFromIMDFile. Those
    ''' calls need ReportGenWizard2Form to have been set.
    ''' </summary>
    Private m_ReportGenWizard2Form As frmReportGenWizard2
    ''' <summary>
    ''' Used only to read the licensed edition when IsNewPiracy is true.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1
    ''' <summary>
    ''' Read only by the ProfileID overload of SaveHDRFTRToDBTables and by RefreshHDRFTRPgTabPage.
    ''' </summary>
    Private m_ProfileManagerForm As frmProfileManager

#End Region

#Region "Public Properties"

    Public WriteOnly Property ProfileManagerForm() As frmProfileManager
        Set(ByVal Value As frmProfileManager)
            m_ProfileManagerForm = Value
            ' pForm must be a Form whose MdiParent is an MDIParent1, or the cast throws here
            ' inside the setter.
            m_MDIParent1Form = CType(m_ProfileManagerForm.pForm.MdiParent, MDIParent1)
            ' The database object comes from the profile manager's pForm, not from the profile
            ' manager itself.
            m_IMDFileInst = m_ProfileManagerForm.pForm.IMDFileInst
        End Set
    End Property

    Public WriteOnly Property ReportGenWizard2Form() As frmReportGenWizard2
        Set(ByVal Value As frmReportGenWizard2)
            m_ReportGenWizard2Form = Value
            ' The MDI parent is found the same way as for the profile manager, through the
            ' wizard's pForm.
            m_MDIParent1Form = CType(m_ReportGenWizard2Form.pForm.MdiParent, MDIParent1)
            ' Unlike the profile manager setter, the database object is taken from the wizard form
            ' directly.
            m_IMDFileInst = m_ReportGenWizard2Form.IMDFileInst
        End Set
    End Property

#End Region

#Region "PublicMethods"

    ''' <summary>
    ''' Copies the rows of dtTable into HDRFTRPgNumInst under ProfileID, with one INSERT per row.
    ''' Every copied row is marked as checked, whatever its source value was. Each statement runs on
    ''' its own, so an error part way through keeps the rows already inserted, shows a message and
    ''' skips the rest.
    ''' </summary>
    Public Sub PopulateHDRFTRPgNumInstTable(ByVal dtTable As DataTable, _
                                ByVal ProfileID As Integer)
        Dim strSQL As String
        Dim dRow As DataRow
        Dim InsText As String
        Dim CompanyFormat As String
        Dim idx As Integer

        Try

            For idx = 0 To dtTable.Rows.Count - 1

                dRow = dtTable.Rows(idx)

                ' A DBNull or empty text is written as the SQL keyword NULL, not as an empty
                ' quoted string.
                If IsDBNull(dRow("InsText")) = True Then
                    InsText = "NULL"
                ElseIf String.IsNullOrEmpty(dRow("InsText")) = True Then
                    InsText = "NULL"
                Else
                    ' Single quotes are doubled inside the literal. For example, O'Neil becomes
                    ' 'O''Neil'.
                    InsText = "'" & CStr(dRow("InsText")).Replace("'", "''") & "'"
                End If

                If IsDBNull(dRow("CompanyFormat")) = True Then
                    CompanyFormat = "NULL"
                ElseIf String.IsNullOrEmpty(dRow("CompanyFormat")) = True Then
                    CompanyFormat = "NULL"
                Else
                    ' The format value goes into the statement without quotes, so it is written as
                    ' a number.
                    CompanyFormat = dRow("CompanyFormat")
                End If

                ' Example: ID 2, Item Footer, empty text, format 1 and ProfileID 5 give VALUES (2,
                ' 'Footer', 1, NULL, 1, 5).
                strSQL = "INSERT INTO HDRFTRPgNumInst " _
                    & "(ID, Item, InsChecked, InsText, CompanyFormat, ProfileID) VALUES (" _
                    & dRow("ID") _
                    & ", '" & CStr(dRow("Item")).Replace("'", "''") & "', " _
                    & "1, " _
                    & InsText & ", " _
                    & CompanyFormat & ", " _
                    & ProfileID & _
                    ")"
                m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)
            Next
        Catch oExcp As Exception
            ' The error is shown and not rethrown, so the caller carries on without knowing the
            ' copy failed.
            MessageBox.Show(oExcp.Message, "Error in PopulateHDRFTRPgNumInstTable", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the wizard's three settings to the row IDs 1, 2 and 3. When SelProfileID is -1 it
    ''' writes to the default table HDRFTRPgNum. When it is positive it writes to that profile's
    ''' rows in HDRFTRPgNumInst. Only those two cases build a statement.
    ''' </summary>
    Public Sub SaveHDRFTRToDBTables()

        Dim Checked As Integer
        Dim strSQL As String = String.Empty

        Try
            If m_ReportGenWizard2Form.HDRCheckBox.Checked = True Then
                Checked = 1
            Else
                Checked = 0
            End If
            If m_IMDFileInst.SelProfileID = -1 Then
                '''''(ID=1) for HDR, (ID=2) for FTR, (ID=3) for Page Numbers
                strSQL = "UPDATE " _
                    & "HDRFTRPgNum " _
                    & "SET InsChecked = " & Checked & ", " _
                    & "InsText = '" & Trim(m_ReportGenWizard2Form.HDRTextBox.Text.Replace("'", "''")) & "', " _
                    & "CompanyFormat = " & m_ReportGenWizard2Form.HeaderComboBox.SelectedIndex & " " _
                    & "WHERE ID = 1"
            ElseIf m_IMDFileInst.SelProfileID > 0 Then
                ' Same values as the default-table branch, narrowed to the selected profile's
                ' header row.
                strSQL = "UPDATE " _
                    & "HDRFTRPgNumInst " _
                    & "SET InsChecked = " & Checked & ", " _
                    & "InsText = '" & Trim(m_ReportGenWizard2Form.HDRTextBox.Text.Replace("'", "''")) & "', " _
                    & "CompanyFormat = " & m_ReportGenWizard2Form.HeaderComboBox.SelectedIndex & " " _
                    & "WHERE ID = 1 " _
                    & "AND ProfileID = " & m_IMDFileInst.SelProfileID
            End If
            ' Each of the three updates runs on its own. If a later one fails, the earlier ones
            ' stay written.
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

            If m_ReportGenWizard2Form.FTRCheckBox.Checked = True Then
                Checked = 1
            Else
                Checked = 0
            End If
            If m_IMDFileInst.SelProfileID = -1 Then
                strSQL = "UPDATE " _
                    & "HDRFTRPgNum " _
                    & "SET InsChecked = " & Checked & ", " _
                    & "InsText = '" & Trim(m_ReportGenWizard2Form.FTRTextBox.Text.Replace("'", "''")) & "', " _
                    & "CompanyFormat = " & m_ReportGenWizard2Form.FooterComboBox.SelectedIndex & " " _
                    & "WHERE ID = 2"
            ElseIf m_IMDFileInst.SelProfileID > 0 Then
                ' Footer row update for the selected profile, built the same way as the header.
                strSQL = "UPDATE " _
                    & "HDRFTRPgNumInst " _
                    & "SET InsChecked = " & Checked & ", " _
                    & "InsText = '" & Trim(m_ReportGenWizard2Form.FTRTextBox.Text.Replace("'", "''")) & "', " _
                    & "CompanyFormat = " & m_ReportGenWizard2Form.FooterComboBox.SelectedIndex & " " _
                    & "WHERE ID = 2 " _
                    & "AND ProfileID = " & m_IMDFileInst.SelProfileID
            End If
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

            If m_ReportGenWizard2Form.PgNumCheckBox.Checked = True Then
                Checked = 1
            Else
                Checked = 0
            End If
            ' The page-number row stores only its check state. Its text and format columns are
            ' left as they are.
            If m_IMDFileInst.SelProfileID = -1 Then
                strSQL = "UPDATE " _
                    & "HDRFTRPgNum " _
                    & "SET InsChecked = " & Checked & " " _
                    & "WHERE ID = 3"
            ElseIf m_IMDFileInst.SelProfileID > 0 Then
                strSQL = "UPDATE " _
                    & "HDRFTRPgNumInst " _
                    & "SET InsChecked = " & Checked & " " _
                    & "WHERE ID = 3 " _
                    & "AND ProfileID = " & m_IMDFileInst.SelProfileID
            End If
            ' An error in any step is shown and swallowed, the same as in the other methods.
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

        Catch oExcp As Exception
            MessageBox.Show(oExcp.Message, "Error in SaveHDRFTRToDBTables", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Profile manager version of the save. It always targets HDRFTRPgNumInst for the ProfileID
    ''' passed in and ignores SelProfileID, so the rows must already exist (see
    ''' PopulateHDRFTRPgNumInstTable) or the updates change nothing.
    ''' </summary>
    Public Sub SaveHDRFTRToDBTables(ByVal ProfileID As Integer)

        Dim Checked As Integer
        Dim strSQL As String = String.Empty

        Try
            If m_ProfileManagerForm.HDRCheckBox.Checked = True Then
                Checked = 1
            Else
                Checked = 0
            End If

            ' Header row. The text is escaped and trimmed the same way as in the wizard save.
            strSQL = "UPDATE " _
                    & "HDRFTRPgNumInst " _
         & "SET InsChecked = " & Checked & ", " _
                    & "InsText = '" & Trim(m_ProfileManagerForm.HDRTextBox.Text.Replace("'", "''")) & "', " _
                    & "CompanyFormat = " & m_ProfileManagerForm.HeaderComboBox.SelectedIndex & " " _
                    & "WHERE ID = 1 " _
                    & "AND ProfileID = " & ProfileID

            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

            If m_ProfileManagerForm.FTRCheckBox.Checked = True Then
                Checked = 1
            Else
                Checked = 0
            End If

            ' Footer row for the same profile.
            strSQL = "UPDATE " _
                    & "HDRFTRPgNumInst " _
                    & "SET InsChecked = " & Checked & ", " _
                    & "InsText = '" & Trim(m_ProfileManagerForm.FTRTextBox.Text.Replace("'", "''")) & "', " _
                    & "CompanyFormat = " & m_ProfileManagerForm.FooterComboBox.SelectedIndex & " " _
                    & "WHERE ID = 2 " _
                    & "AND ProfileID = " & ProfileID

            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

            If m_ProfileManagerForm.PgNumCheckBox.Checked = True Then
                Checked = 1
            Else
                Checked = 0
            End If

            ' Page-number row. Only InsChecked is written.
            strSQL = "UPDATE " _
                    & "HDRFTRPgNumInst " _
                    & "SET InsChecked = " & Checked & " " _
                    & "WHERE ID = 3 " _
                    & "AND ProfileID = " & ProfileID

            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

        Catch oExcp As Exception
            MessageBox.Show(oExcp.Message, "Error in SaveHDRFTRToDBTables", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the wizard from the default table when SelProfileID is -1, or from the selected
    ''' profile's rows when it is positive. Rows are ordered by ID, so index 0, 1 and 2 must be
    ''' header, footer and page number. If fewer rows come back, the row lookup throws, the controls
    ''' stay partly filled and the events are not raised.
    ''' </summary>
    Public Sub LoadHDRFTRFromIMDFile()

        Dim strSQL As String = String.Empty
        Dim dtTable As DataTable
        Dim dRow As DataRow

        Try
            If m_IMDFileInst.SelProfileID = -1 Then
                strSQL = "SELECT * FROM HDRFTRPgNum ORDER BY ID ASC"
            ElseIf m_IMDFileInst.SelProfileID > 0 Then
                strSQL = "SELECT * " _
         & "FROM HDRFTRPgNumInst " _
         & "WHERE ProfileID = " & m_IMDFileInst.SelProfileID & " " _
         & "ORDER BY ID ASC"
            End If

            dtTable = m_IMDFileInst.DatabaseInst.ExecuteReader(strSQL)

            dRow = dtTable.Rows(0)

            ' InsChecked is converted to Boolean by late binding, so any nonzero value checks the
            ' box.
            If dRow("InsChecked") Then
                m_ReportGenWizard2Form.HDRCheckBox.Checked = True
            Else
                m_ReportGenWizard2Form.HDRCheckBox.Checked = False
            End If

            ' When the running assembly is named EP and the stored header starts with Information
            ' Memorandum, a different header is shown. Only the text box changes; the database
            ' keeps the old text until the wizard is saved.
            If My.Application.Info.AssemblyName = "EP" And dRow("InsText").ToString.StartsWith("Information Memorandum") Then
                m_ReportGenWizard2Form.HDRTextBox.Text = "Environmental Plan Prepared For:"
            Else
                m_ReportGenWizard2Form.HDRTextBox.Text = dRow("InsText").ToString
            End If

            With m_ReportGenWizard2Form.HeaderComboBox
                .Items.Clear()

                ' IsNewPiracy decides whether the edition is read from the MDI parent's activation
                ' object or from MyAppInfo. In both cases the consultant editions get five choices
                ' (indices 0 to 4) and every other edition gets three (0 to 2).
                If IsNewPiracy Then
                    ''Consultant Edition and Consultant/Author Editions
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant _
                    Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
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
                    ''Consultant Edition and Consultant/Author Editions
                    If MyAppInfo.CurProdEdition = ProductEdition.Consultant _
                    Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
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

                ' As with the footer, a stored 3 or 4 is shown as 2 when only three choices exist.
                If .Items.Count = 3 AndAlso CInt(dRow("CompanyFormat")) > 2 Then
                    .SelectedIndex = 2
                Else
                    .SelectedIndex = dRow("CompanyFormat")
                End If
            End With


            ' Second row by ID order: the footer.
            dRow = dtTable.Rows(1)
            If dRow("InsChecked") Then
                m_ReportGenWizard2Form.FTRCheckBox.Checked = True
            Else
                m_ReportGenWizard2Form.FTRCheckBox.Checked = False
            End If
            ' The footer text is shown as stored, with no substitution like the header's.
            m_ReportGenWizard2Form.FTRTextBox.Text = dRow("InsText").ToString

            With m_ReportGenWizard2Form.FooterComboBox
                .Items.Clear()
                If IsNewPiracy Then
                    ''Consultant Edition and Consultant/Author Editions
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant _
                    Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")

                        ' Five items exist here, so any stored index from 0 to 4 can be selected
                        ' directly.
                        .SelectedIndex = dRow("CompanyFormat")
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")

                        ' Only three items exist here, so a stored consultant choice of 3 or 4 is
                        ' shown as 2. For example, stored 4 selects Company Name Long, and saving
                        ' the wizard then writes 2.
                        If CInt(dRow("CompanyFormat")) > 2 Then
                            .SelectedIndex = 2
                        Else
                            .SelectedIndex = dRow("CompanyFormat")
                        End If
                    End If
                Else
                    ''Consultant Edition and Consultant/Author Editions
                    If MyAppInfo.CurProdEdition = ProductEdition.Consultant _
                    Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")

                        .SelectedIndex = dRow("CompanyFormat")
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")

                        If CInt(dRow("CompanyFormat")) > 2 Then
                            .SelectedIndex = 2
                        Else
                            .SelectedIndex = dRow("CompanyFormat")
                        End If
                    End If
                End If
            End With

            ' Third row: page numbers. It has only a check state.
            dRow = dtTable.Rows(2)
            If dRow("InsChecked") Then
                m_ReportGenWizard2Form.PgNumCheckBox.Checked = True
            Else
                m_ReportGenWizard2Form.PgNumCheckBox.Checked = False
            End If

            ' Raised only after every control is set. An exception above skips both events.
            RaiseEvent HDRCheckBoxClick()
            RaiseEvent FTRCheckBoxClick()
        Catch oExcp As Exception
            ' Errors are shown and swallowed, so the wizard stays open with whatever had been
            ' filled in before the failure.
            MessageBox.Show(oExcp.Message, "Error in LoadHDRFTRFromIMDFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Removes all three rows of the profile from HDRFTRPgNumInst. The default rows in HDRFTRPgNum
    ''' are never touched. A ProfileID with no rows deletes nothing and raises no error.
    ''' </summary>
    Public Sub DeleteAllHDRFTRPgNumBountToProfile(ByVal ProfileID As Integer)
        Dim strSQL As String

        Try
            strSQL = "DELETE FROM HDRFTRPgNumInst WHERE ProfileID = " & ProfileID
            m_IMDFileInst.DatabaseInst.ExecuteNonQuery(strSQL)

        Catch oExcp As Exception
            MessageBox.Show(oExcp.Message, "Error in DeleteAllHDRFTRPgNumBountToProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Profile manager version of the load. It always reads HDRFTRPgNumInst for the given ProfileID
    ''' and also sets which controls are enabled. It expects the same three rows in ID order as
    ''' LoadHDRFTRFromIMDFile, and it raises no events.
    ''' </summary>
    Public Sub RefreshHDRFTRPgTabPage(ByVal ProfileID As Integer)
        Dim strSQL As String = String.Empty
        Dim dtTable As DataTable
        Dim dRow As DataRow

        Try
            strSQL = "SELECT * " _
                & "FROM HDRFTRPgNumInst " _
                & "WHERE ProfileID = " & ProfileID & " " _
                & "ORDER BY ID ASC"

            dtTable = m_IMDFileInst.DatabaseInst.ExecuteReader(strSQL)

            dRow = dtTable.Rows(0)

            If dRow("InsChecked") Then
                m_ProfileManagerForm.HDRCheckBox.Checked = True
            Else
                m_ProfileManagerForm.HDRCheckBox.Checked = False
            End If

            ' The header text is shown as stored, without the EP substitution the wizard applies.
            m_ProfileManagerForm.HDRTextBox.Text = dRow("InsText").ToString

            With m_ProfileManagerForm.HeaderComboBox
                .Items.Clear()
                If IsNewPiracy Then
                    ''Consultant Edition and Consultant/Author Editions
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant _
                    Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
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
                    ''Consultant Edition and Consultant/Author Editions
                    If MyAppInfo.CurProdEdition = ProductEdition.Consultant _
                    Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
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
                ' As in the wizard, a stored 3 or 4 is shown as 2 when only three choices exist.
                If .Items.Count = 3 AndAlso CInt(dRow("CompanyFormat")) > 2 Then
                    .SelectedIndex = 2
                Else
                    .SelectedIndex = dRow("CompanyFormat")
                End If
            End With

            ' The text box and combo box follow the check box as loaded, so an unchecked header
            ' opens with both disabled.
            m_ProfileManagerForm.HDRCheckBox.Enabled = True
            m_ProfileManagerForm.HDRTextBox.Enabled = m_ProfileManagerForm.HDRCheckBox.Checked
            m_ProfileManagerForm.HeaderComboBox.Enabled = m_ProfileManagerForm.HDRCheckBox.Checked

            dRow = dtTable.Rows(1)

            If dRow("InsChecked") Then
                m_ProfileManagerForm.FTRCheckBox.Checked = True
            Else
                m_ProfileManagerForm.FTRCheckBox.Checked = False
            End If

            m_ProfileManagerForm.FTRTextBox.Text = dRow("InsText").ToString

            With m_ProfileManagerForm.FooterComboBox
                .Items.Clear()
                If IsNewPiracy Then
                    ''Consultant Edition and Consultant/Author Editions
                    If m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant _
                        Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")

                        ' Consultant editions have five items, so the stored index is used
                        ' directly.
                        .SelectedIndex = dRow("CompanyFormat")
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")

                        ' Same limit as in the wizard: stored 3 or 4 is shown as 2 when only three
                        ' company choices exist.
                        If CInt(dRow("CompanyFormat")) > 2 Then
                            .SelectedIndex = 2
                        Else
                            .SelectedIndex = dRow("CompanyFormat")
                        End If
                    End If
                Else
                    ''Consultant Edition and Consultant/Author Editions
                    If MyAppInfo.CurProdEdition = ProductEdition.Consultant _
                        Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor Then
                        .Items.Add("- None -")
                        .Items.Add("Client Name Short")
                        .Items.Add("Client Name Long")
                        .Items.Add("Consultant Name Short")
                        .Items.Add("Consultant Name Long")

                        .SelectedIndex = dRow("CompanyFormat")
                    Else
                        .Items.Add("- None -")
                        .Items.Add("Company Name Short")
                        .Items.Add("Company Name Long")

                        If CInt(dRow("CompanyFormat")) > 2 Then
                            .SelectedIndex = 2
                        Else
                            .SelectedIndex = dRow("CompanyFormat")
                        End If
                    End If
                End If
            End With

            ' Footer controls follow the loaded footer check state, the same as the header.
            m_ProfileManagerForm.FTRCheckBox.Enabled = True
            m_ProfileManagerForm.FTRTextBox.Enabled = m_ProfileManagerForm.FTRCheckBox.Checked
            m_ProfileManagerForm.FooterComboBox.Enabled = m_ProfileManagerForm.FTRCheckBox.Checked

            dRow = dtTable.Rows(2)

            If dRow("InsChecked") Then
                m_ProfileManagerForm.PgNumCheckBox.Checked = True
            Else
                m_ProfileManagerForm.PgNumCheckBox.Checked = False
            End If

            ' The page-number check box has no dependent controls, so only its own enabled state
            ' is set.
            m_ProfileManagerForm.PgNumCheckBox.Enabled = True

        Catch oExcp As Exception
            MessageBox.Show(oExcp.Message, "Error in RefreshHDRFTRPgTabPage", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region
End Class
