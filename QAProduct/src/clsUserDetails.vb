''' <summary>
''' Keeps one record of business details per table and moves it between a database and two entry
''' forms: the client form for business details and the consultant form for consultant details.
''' Business records can live in the global database or in a given file's database, while
''' consultant details always use the global database. The two form properties must be set
''' before the load and store methods run, because those methods read and write the forms' text
''' boxes directly. The exist checks drop a business table that lacks BusiEntityNameShort or
''' City, so the next store call recreates it with every column. The store methods create the
''' table if it is missing, then update the existing row or insert one.
''' </summary>
Public Class clsUserDetails

    ''' <summary>
    ''' Shared by LoadBusiEntityDetails, which fills its text boxes, and
    ''' StoreBusiEntityDetailsInTable, which reads them back; nothing here checks it for Nothing
    ''' before use.
    ''' </summary>
    Private m_ClientDetailsForm As frmClientDetails

    ''' <summary>
    ''' Write-only, so callers can hand the form in but cannot read it back through this class.
    ''' </summary>
    Public WriteOnly Property ClientDetailsForm() As frmClientDetails
        Set(ByVal Value As frmClientDetails)
            m_ClientDetailsForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Used only by LoadConsultantDetails and StoreConsultantDetailsInTable, and must be
    ''' assigned before either is called.
    ''' </summary>
    Private m_ConsultantDetailsForm As frmConsultantDetails

    Public WriteOnly Property ConsultantDetailsForm() As frmConsultantDetails
        Set(ByVal Value As frmConsultantDetails)
            m_ConsultantDetailsForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when CompanyDetails in the global database exists, has both newer
    ''' columns and holds at least one row; a table with the older column set is dropped as a
    ''' side effect.
    ''' </summary>
    Public Function CompanyDetailsExist() As Boolean
        Dim CompDetailsTable As DataTable

        If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("CompanyDetails") Then
            CompDetailsTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
            ' Or evaluates both Contains calls; missing either column is enough to treat the
            ' table as the older layout.
            If Not (CompDetailsTable.Columns.Contains("BusiEntityNameShort")) Or
               Not (CompDetailsTable.Columns.Contains("City")) Then
                'New columns added to CompanyDetails
                GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("DROP TABLE CompanyDetails")
                ' After the drop the caller sees no record, and a later
                ' StoreBusiEntityDetailsInTable naming this table finds it missing and
                ' recreates it with the full column list, so the earlier details are not kept.
                Return False
            End If
            ' An existing table with the right columns but zero rows still counts as no
            ' details.
            If CompDetailsTable.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same check and drop as CompanyDetailsExist, but against the ClientDetails table in the
    ''' given file's database; IMDFileInst is dereferenced at once, so it must not be Nothing.
    ''' </summary>
    Public Function ClientDetailsExist(ByVal IMDFileInst As clsIMDFile) As Boolean
        Dim CompDetailsTable As DataTable

        If IMDFileInst.DatabaseInst.CheckIfTableExists("ClientDetails") Then
            CompDetailsTable = IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
            If Not (CompDetailsTable.Columns.Contains("BusiEntityNameShort")) Or
               Not (CompDetailsTable.Columns.Contains("City")) Then
                'New columns added to ClientDetails
                IMDFileInst.DatabaseInst.ExecuteNonQuery("DROP TABLE ClientDetails")
                Return False
            End If
            If CompDetailsTable.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Drops ClientDetails from the file's database whenever it exists, whatever its columns or
    ''' row count; a missing table is left alone, so repeat calls do nothing.
    ''' </summary>
    Public Sub CheckClientDetailsAndDelete(ByVal IMDFileInst As clsIMDFile)

        If IMDFileInst.DatabaseInst.CheckIfTableExists("ClientDetails") Then
            IMDFileInst.DatabaseInst.ExecuteNonQuery("DROP TABLE ClientDetails")
        End If

    End Sub

    ''' <summary>
    ''' Unlike the business checks, this one never looks at columns and never drops the table;
    ''' True needs the global ConsultantDetails table to exist with at least one row.
    ''' </summary>
    Public Function ConsultantDetailsExist() As Boolean
        Dim ConDetailsTable As DataTable
        Dim ConDetailsTableExists As Boolean

        ConDetailsTableExists = GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails")
        If ConDetailsTableExists = True Then
            ConDetailsTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
            If ConDetailsTable.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills the client form from the first row of TblName and sets the button captions and
    ''' FormDispType according to whether a record was found.
    ''' </summary>
    Public Sub LoadBusiEntityDetails(ByVal TblName As String, Optional ByVal IMDFileInst As clsIMDFile = Nothing)
        Try
            Dim DetailsTable As DataTable
            Dim DetailsTableRow As DataRow
            Dim ActiveDBObj As clsDatabase
            Dim TableExists As Boolean

            ' With no file given, the global database is used; StoreBusiEntityDetailsInTable
            ' picks the same way, so pass the same IMDFileInst to both for one table.
            If Not (IMDFileInst Is Nothing) Then
                ActiveDBObj = IMDFileInst.DatabaseInst
            Else
                ActiveDBObj = GlobalINIInst.GlobalINIDBInst
            End If

            TableExists = ActiveDBObj.CheckIfTableExists(TblName)
            If TableExists = True Then
                ' TblName is pasted into the SQL text, so it must be a bare table name such as
                ' the ones the exist checks use.
                DetailsTable = ActiveDBObj.ExecuteReader("SELECT * FROM " & TblName)
                If DetailsTable.Rows.Count > 0 Then
                    ' Only the first row is shown; the store method keeps a single row by
                    ' updating every row in place.
                    DetailsTableRow = DetailsTable.Rows(0)

                    ' Each column is read by name, so an older table without one of them
                    ' throws here. For example, with no City column, the name through Address2
                    ' boxes are already filled when the exception jumps to the message box.
                    m_ClientDetailsForm.ClientCompNameTextBox.Text = DetailsTableRow("BusiEntityName")
                    m_ClientDetailsForm.ClientCompNameShortTextBox.Text = DetailsTableRow("BusiEntityNameShort")
                    m_ClientDetailsForm.SalutationTextBox.Text = DetailsTableRow("Salutation")
                    m_ClientDetailsForm.FirstNameTextBox.Text = DetailsTableRow("FName")
                    m_ClientDetailsForm.LastNameTextBox.Text = DetailsTableRow("LName")
                    m_ClientDetailsForm.PositionTextBox.Text = DetailsTableRow("Pos")
                    m_ClientDetailsForm.Addr1TextBox.Text = DetailsTableRow("Address1")
                    m_ClientDetailsForm.Addr2TextBox.Text = DetailsTableRow("Address2")
                    m_ClientDetailsForm.CityTextBox.Text = DetailsTableRow("City")
                    m_ClientDetailsForm.StateTextBox.Text = DetailsTableRow("State")
                    m_ClientDetailsForm.PostCodeTextBox.Text = DetailsTableRow("PostCode")
                    m_ClientDetailsForm.CountryTextBox.Text = DetailsTableRow("Country")
                    m_ClientDetailsForm.PhoneTextBox.Text = DetailsTableRow("Phone")
                    m_ClientDetailsForm.FaxTextBox.Text = DetailsTableRow("Fax")
                    m_ClientDetailsForm.EmailTextBox.Text = DetailsTableRow("Email")
                    m_ClientDetailsForm.WebAddressTextBox.Text = DetailsTableRow("WebAddress")
                    ' A found record gives the captions OK and Close and FormDispType Close.
                    m_ClientDetailsForm.btnOK.Text = "OK"
                    m_ClientDetailsForm.btnCancel.Text = "Close"
                    m_ClientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.Close
                Else
                    ' With an empty table, the captions change to OK and Exit only when the
                    ' form was not opened from a new file; FormDispType becomes ProgramEnd
                    ' either way.
                    If Not m_ClientDetailsForm.IsFromFileNew Then
                        m_ClientDetailsForm.btnOK.Text = "OK"
                        m_ClientDetailsForm.btnCancel.Text = "Exit"
                    End If
                    m_ClientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.ProgramEnd
                End If
            Else
                ' A missing table is handled exactly like an empty one.
                If Not m_ClientDetailsForm.IsFromFileNew Then
                    m_ClientDetailsForm.btnOK.Text = "OK"
                    m_ClientDetailsForm.btnCancel.Text = "Exit"
                End If
                m_ClientDetailsForm.FormDispType = frmClientDetails.FormDisposeType.ProgramEnd
            End If
        Catch ex As Exception
            ' Errors are shown and swallowed; as a Sub this gives the caller no sign that
            ' loading stopped partway.
            MessageBox.Show(ex.Message, "Error in LoadBusiEntityDetails", MessageBoxButtons.OK, MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the client form, then on the chosen database either creates the table and inserts
    ''' one row, updates the existing rows, or inserts into an empty table; returns False if any
    ''' step throws.
    ''' </summary>
    Public Function StoreBusiEntityDetailsInTable(ByVal TblName As String, Optional ByVal IMDFileInst As clsIMDFile = Nothing) As Boolean
        Dim Address1 As String
        Dim Address2 As String
        Dim BusiEntityName As String
        Dim BusiEntityNameShort As String
        Dim City As String
        Dim Country As String
        Dim DetailsTable As DataTable
        Dim Email As String
        Dim Fax As String
        Dim FName As String
        Dim LName As String
        Dim Phone As String
        Dim Position As String
        Dim PostCode As String
        Dim Salutation As String
        Dim State As String
        Dim WebAddress As String
        Dim ActiveDBObj As clsDatabase

        Try
            ' Each value is trimmed and every single quote doubled so it can sit inside the
            ' quoted SQL literals below; for example, "  O'Neil " becomes O''Neil, which the
            ' database stores as O'Neil.
            BusiEntityName = Trim(m_ClientDetailsForm.ClientCompNameTextBox.Text).Replace("'", "''")
            BusiEntityNameShort = Trim(m_ClientDetailsForm.ClientCompNameShortTextBox.Text).Replace("'", "''")
            Salutation = Trim(m_ClientDetailsForm.SalutationTextBox.Text).Replace("'", "''")
            FName = Trim(m_ClientDetailsForm.FirstNameTextBox.Text).Replace("'", "''")
            LName = Trim(m_ClientDetailsForm.LastNameTextBox.Text).Replace("'", "''")
            Position = Trim(m_ClientDetailsForm.PositionTextBox.Text).Replace("'", "''")
            Address1 = Trim(m_ClientDetailsForm.Addr1TextBox.Text).Replace("'", "''")
            Address2 = Trim(m_ClientDetailsForm.Addr2TextBox.Text).Replace("'", "''")
            City = Trim(m_ClientDetailsForm.CityTextBox.Text).Replace("'", "''")
            State = Trim(m_ClientDetailsForm.StateTextBox.Text).Replace("'", "''")
            PostCode = Trim(m_ClientDetailsForm.PostCodeTextBox.Text).Replace("'", "''")
            Country = Trim(m_ClientDetailsForm.CountryTextBox.Text).Replace("'", "''")
            Phone = Trim(m_ClientDetailsForm.PhoneTextBox.Text).Replace("'", "''")
            Fax = Trim(m_ClientDetailsForm.FaxTextBox.Text).Replace("'", "''")
            Email = Trim(m_ClientDetailsForm.EmailTextBox.Text).Replace("'", "''")
            WebAddress = Trim(m_ClientDetailsForm.WebAddressTextBox.Text).Replace("'", "''")

            If Not (IMDFileInst Is Nothing) Then
                ActiveDBObj = IMDFileInst.DatabaseInst
            Else
                ActiveDBObj = GlobalINIInst.GlobalINIDBInst
            End If

            ' A new table gets all sixteen columns, including BusiEntityNameShort and City, so
            ' it passes the column checks in CompanyDetailsExist and ClientDetailsExist.
            If Not (ActiveDBObj.CheckIfTableExists(TblName)) Then
                'Create the details table in the database
                ActiveDBObj.ExecuteNonQuery("CREATE TABLE " & TblName &
                                     " (BusiEntityName TEXT(100), BusiEntityNameShort TEXT(100), " &
                                     "Salutation TEXT(20), FName TEXT(100), LName TEXT(100), Pos TEXT(100), Address1 TEXT(100), " &
                                     "Address2 TEXT(100), City TEXT(50), State TEXT(20), PostCode TEXT(20), " &
                                     "Country TEXT(50), Phone TEXT(20), Fax TEXT(20), Email TEXT(50), " &
                                     "WebAddress TEXT(50))")
                'Insert the required information in the table.
                ActiveDBObj.ExecuteNonQuery("INSERT INTO " & TblName & "(BusiEntityName, BusiEntityNameShort, Salutation, FName, LName, Pos, Address1, " &
                                     "Address2, City, State, PostCode, Country, Phone, Fax, Email, " &
                                     "WebAddress) VALUES ('" & BusiEntityName & "', '" & BusiEntityNameShort & "', '" & Salutation & "', '" & FName & "', " &
                                     "'" & LName & "', '" & Position & "', '" & Address1 & "', '" & Address2 & "', '" & City & "', '" & State & "', " &
                                     "'" & PostCode & "', '" & Country & "', '" & Phone & "', '" & Fax & "', '" & Email & "', " &
                                     "'" & WebAddress & "')")
            Else
                'Check if any record exists in the table. If yes, just update it. If not, insert a record with the company details.
                DetailsTable = ActiveDBObj.ExecuteReader("SELECT * FROM " & TblName)
                ' The UPDATE has no WHERE clause, so it sets every row to the form's values;
                ' with the single row these methods insert, that row is the record.
                If DetailsTable.Rows.Count > 0 Then
                    ActiveDBObj.ExecuteNonQuery("UPDATE " & TblName & " SET BusiEntityName = '" & BusiEntityName & "', BusiEntityNameShort = '" & BusiEntityNameShort & "', " &
                                         "Salutation = '" & Salutation & "', FName = '" & FName & "', LName = '" & LName & "', Pos = '" & Position & "', Address1 = '" & Address1 & "', " &
                                         "Address2 = '" & Address2 & "', City = '" & City & "', State = '" & State & "', PostCode = '" & PostCode & "', " &
                                         "Country = '" & Country & "', Phone = '" & Phone & "', Fax = '" & Fax & "', Email = '" & Email & "', " &
                                         "WebAddress = '" & WebAddress & "'")
                Else
                    ' The table exists but is empty, for example when it was created elsewhere
                    ' without rows, so one record is added.
                    ActiveDBObj.ExecuteNonQuery("INSERT INTO " & TblName & "(BusiEntityName, BusiEntityNameShort, Salutation, FName, LName, Pos, Address1, " &
                                         "Address2, City, State, PostCode, Country, Phone, Fax, Email, " &
                                         "WebAddress) VALUES ('" & BusiEntityName & "', '" & BusiEntityNameShort & "', '" & Salutation & "', '" & FName & "', " &
                                         "'" & LName & "', '" & Position & "', '" & Address1 & "', '" & Address2 & "', '" & City & "', '" & State & "', " &
                                         "'" & PostCode & "', '" & Country & "', '" & Phone & "', '" & Fax & "', '" & Email & "', " &
                                         "'" & WebAddress & "')")
                End If
            End If
            ' True is reached only after every statement above has run without an exception.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StoreBusiEntityDetailsInTable", MessageBoxButtons.OK, MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1)
            ' On failure the message has already been shown; False lets the caller keep the
            ' form open or react otherwise.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Always reads the global ConsultantDetails table and fills the consultant form from its
    ''' first row, setting captions and FormDispType like the business load.
    ''' </summary>
    Public Sub LoadConsultantDetails()
        Dim ConDetailsTable As DataTable
        Dim ConDetailsTableExists As Boolean
        Dim ConDetailsTableRow As DataRow

        Try
            ConDetailsTableExists = GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails")
            If ConDetailsTableExists = True Then
                ConDetailsTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                If ConDetailsTable.Rows.Count > 0 Then
                    ' Only the first row is used, matching the store method, which updates all
                    ' rows at once.
                    ConDetailsTableRow = ConDetailsTable.Rows(0)

                    ' A missing column in an older table throws here, leaving the form partly
                    ' filled before the message box appears.
                    m_ConsultantDetailsForm.ConLongTextBox.Text = ConDetailsTableRow("ConLong")
                    m_ConsultantDetailsForm.ConShortTextBox.Text = ConDetailsTableRow("ConShort")
                    m_ConsultantDetailsForm.ConEmailTextBox.Text = ConDetailsTableRow("ConEmail")
                    m_ConsultantDetailsForm.ContactNameTextBox.Text = ConDetailsTableRow("ContactName")
                    m_ConsultantDetailsForm.BusiAgentLicTextBox.Text = ConDetailsTableRow("BusiAgentLic")
                    m_ConsultantDetailsForm.ConAddr1TextBox.Text = ConDetailsTableRow("ConAddr1")
                    m_ConsultantDetailsForm.ConAddr2TextBox.Text = ConDetailsTableRow("ConAddr2")
                    m_ConsultantDetailsForm.CountryTextBox.Text = ConDetailsTableRow("Country")
                    m_ConsultantDetailsForm.PhoneTextBox.Text = ConDetailsTableRow("Phone")
                    m_ConsultantDetailsForm.FaxTextBox.Text = ConDetailsTableRow("Fax")
                    m_ConsultantDetailsForm.WebAddrTextBox.Text = ConDetailsTableRow("WebAddress")
                    m_ConsultantDetailsForm.btnOK.Text = "OK"
                    m_ConsultantDetailsForm.btnCancel.Text = "Close"
                    m_ConsultantDetailsForm.FormDispType = frmConsultantDetails.FormDisposeType.Close
                Else
                    ' Unlike the client form, there is no IsFromFileNew check here, so an
                    ' empty table always gets the captions OK and Exit.
                    m_ConsultantDetailsForm.btnOK.Text = "OK"
                    m_ConsultantDetailsForm.btnCancel.Text = "Exit"
                    m_ConsultantDetailsForm.FormDispType = frmConsultantDetails.FormDisposeType.ProgramEnd
                End If
            Else
                ' A missing table is treated the same as an empty one.
                m_ConsultantDetailsForm.btnOK.Text = "OK"
                m_ConsultantDetailsForm.btnCancel.Text = "Exit"
                m_ConsultantDetailsForm.FormDispType = frmConsultantDetails.FormDisposeType.ProgramEnd
            End If
        Catch ex As Exception
            ' Failures are shown and swallowed, so callers get no result to check.
            MessageBox.Show(ex.Message, "Error in LoadConsultantDetails", MessageBoxButtons.OK, MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the consultant form and writes it to the global ConsultantDetails table, creating
    ''' the table, updating existing rows or inserting as needed; returns False after showing
    ''' any error.
    ''' </summary>
    Public Function StoreConsultantDetailsInTable() As Boolean
        Dim BusiAgentLic As String
        Dim ConAddr1 As String
        Dim ConAddr2 As String
        Dim ConEmail As String
        Dim ConLong As String
        Dim ContactName As String
        Dim ConShort As String
        Dim Country As String
        Dim ConDetailsTable As DataTable
        Dim Fax As String
        Dim Phone As String
        Dim WebAddress As String

        Try
            ' Values are trimmed and their single quotes doubled, in the same way as the
            ' business store, so they fit in the quoted literals.
            ConLong = Trim(m_ConsultantDetailsForm.ConLongTextBox.Text).Replace("'", "''")
            ConShort = Trim(m_ConsultantDetailsForm.ConShortTextBox.Text).Replace("'", "''")
            ConEmail = Trim(m_ConsultantDetailsForm.ConEmailTextBox.Text).Replace("'", "''")
            ContactName = Trim(m_ConsultantDetailsForm.ContactNameTextBox.Text).Replace("'", "''")
            BusiAgentLic = Trim(m_ConsultantDetailsForm.BusiAgentLicTextBox.Text).Replace("'", "''")
            ConAddr1 = Trim(m_ConsultantDetailsForm.ConAddr1TextBox.Text).Replace("'", "''")
            ConAddr2 = Trim(m_ConsultantDetailsForm.ConAddr2TextBox.Text).Replace("'", "''")
            Country = Trim(m_ConsultantDetailsForm.CountryTextBox.Text).Replace("'", "''")
            Phone = Trim(m_ConsultantDetailsForm.PhoneTextBox.Text).Replace("'", "''")
            Fax = Trim(m_ConsultantDetailsForm.FaxTextBox.Text).Replace("'", "''")
            WebAddress = Trim(m_ConsultantDetailsForm.WebAddrTextBox.Text).Replace("'", "''")
            ' Creating and inserting together means a new table always starts with exactly one
            ' row.
            If GlobalINIInst.GlobalINIDBInst.CheckIfTableExists("ConsultantDetails") = False Then
                'Create the ConsultantDetails table in the database
                GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("CREATE TABLE ConsultantDetails " &
                                               "(ConLong TEXT(50), ConShort TEXT(50), " &
                                               "ConEmail TEXT(50), ContactName TEXT(50), " &
                                               "BusiAgentLic TEXT(100), ConAddr1 TEXT(100), " &
                                               "ConAddr2 TEXT(100), Country TEXT(50), " &
                                               "Phone TEXT(50), Fax TEXT(50), " &
                                               "WebAddress TEXT(50))")
                'Insert the required information in the table.
                GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("INSERT INTO ConsultantDetails(ConLong, ConShort, ConEmail, ContactName, BusiAgentLic, ConAddr1, " &
                                               "ConAddr2, Country, Phone, Fax, WebAddress) VALUES ('" & ConLong & "', '" & ConShort & "', '" & ConEmail & "', " &
                                               "'" & ContactName & "', '" & BusiAgentLic & "', '" & ConAddr1 & "', '" & ConAddr2 & "', '" & Country & "', " &
                                               "'" & Phone & "', '" & Fax & "', '" & WebAddress & "')")
            Else
                'Check if any record exists in the table. If yes, just update it. If not, insert a record with the consultant details.
                ConDetailsTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                ' Every existing row is overwritten, since the UPDATE has no WHERE clause; an
                ' empty table gets a fresh insert.
                If ConDetailsTable.Rows.Count > 0 Then
                    GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("UPDATE ConsultantDetails SET ConLong = '" & ConLong & "', ConShort = '" & ConShort & "', " &
                                                   "ConEmail = '" & ConEmail & "', ContactName = '" & ContactName & "', " &
                                                   "BusiAgentLic = '" & BusiAgentLic & "', ConAddr1 = '" & ConAddr1 & "', " &
                                                   "ConAddr2 = '" & ConAddr2 & "', Country = '" & Country & "', " &
                                                   "Phone = '" & Phone & "', Fax = '" & Fax & "', " &
                                                   "WebAddress = '" & WebAddress & "'")
                Else
                    GlobalINIInst.GlobalINIDBInst.ExecuteNonQuery("INSERT INTO ConsultantDetails(ConLong, ConShort, ConEmail, ContactName, BusiAgentLic, ConAddr1, " &
                                                   "ConAddr2, Country, Phone, Fax, WebAddress) VALUES ('" & ConLong & "', '" & ConShort & "', '" & ConEmail & "', " &
                                                   "'" & ContactName & "', '" & BusiAgentLic & "', '" & ConAddr1 & "', '" & ConAddr2 & "', '" & Country & "', " &
                                                   "'" & Phone & "', '" & Fax & "', '" & WebAddress & "')")
                End If
            End If
            ' Reached only when the create, insert or update statements finished without
            ' throwing.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StoreConsultantDetailsInTable", MessageBoxButtons.OK, MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1)
            ' The error message has already been shown; False tells the caller the details
            ' were not saved.
            Return False
        End Try
    End Function

End Class
