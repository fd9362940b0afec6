Imports System.Windows.Forms
Imports System.IO

''' <summary>
''' Callers set UserDetailsInst, UsrType, IMDFileInst and MDIParent1Form before showing the form,
''' because Load and the OK handler read all four. Load asks the user-details object to fill the
''' fields, OK validates and then stores them through that same object, and the finished event
''' reports how the form was left.
''' </summary>
Public Class frmClientDetails
    ''' <summary>
    ''' Records how the form was left. OK is set only after a successful save, and Close or
    ''' ProgramEnd is chosen from the cancel button's caption.
    ''' </summary>
    Public Enum FormDisposeType
        OK = 0
        Close = 1
        ProgramEnd = 2
    End Enum
    Public Enum UserType
        Company = 0
        Client = 1
    End Enum
    ''' <summary>
    ''' Chooses both the table name ("CompanyDetails" or "ClientDetails") and whether the IMD file
    ''' instance is passed on when loading and storing.
    ''' </summary>
    Private m_UsrType As UserType
    Private m_UserDetailsInst As clsUserDetails
    Private m_FormDispType As FormDisposeType
    Private m_IsFromMainProgram As Boolean
    Private m_IMDFileInst As clsIMDFile
    ''' <summary>
    ''' When True, closing the form does not start Timer2, so ClientDetailsFormFinished is never
    ''' raised.
    ''' </summary>
    Private m_IsFromFileNew As Boolean

    Private m_MDIParent1Form As MDIParent1

    ''' <summary>
    ''' ProdTitle from this form is the caption of every validation message, so it must be set
    ''' before OK is pressed; if it is not, btnOK_Click ends in its own Catch.
    ''' </summary>
    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    ''' <summary>
    ''' Raised from Timer2's tick after the form has begun closing, never directly from the closing
    ''' handler.
    ''' </summary>
    Public Event ClientDetailsFormFinished(ByVal FormDispType As FormDisposeType)

    Public Property IsFromFileNew() As Boolean
        Get
            Return m_IsFromFileNew
        End Get
        Set(ByVal value As Boolean)
            m_IsFromFileNew = value
        End Set
    End Property

    ''' <summary>
    ''' The backing field starts at 0, which is OK, until a button handler changes it.
    ''' </summary>
    Public Property FormDispType() As FormDisposeType
        Get
            Return m_FormDispType
        End Get
        Set(ByVal value As FormDisposeType)
            m_FormDispType = value
        End Set
    End Property

    Public WriteOnly Property IMDFileInst() As clsIMDFile
        Set(ByVal value As clsIMDFile)
            m_IMDFileInst = value
        End Set
    End Property

    Public Property IsFromMainProgram() As Boolean
        Get
            Return m_IsFromMainProgram
        End Get
        Set(ByVal value As Boolean)
            m_IsFromMainProgram = value
        End Set
    End Property

    ''' <summary>
    ''' Label1's text set here is reused in the "Please type ..." message for a blank name. A value
    ''' other than Company or Client leaves the caption and label unchanged.
    ''' </summary>
    Public Property UsrType() As UserType
        Get
            Return m_UsrType
        End Get
        Set(ByVal value As UserType)
            m_UsrType = value
            If m_UsrType = UserType.Company Then
                Me.Text = "Company Details"
                Label1.Text = "Company Name*"
            ElseIf m_UsrType = UserType.Client Then
                Me.Text = "Client Company Details"
                Label1.Text = "Client Company Name*"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives the details object a reference back to this form before Load uses it. Passing Nothing
    ''' fails on that assignment.
    ''' </summary>
    Public WriteOnly Property UserDetailsInst() As clsUserDetails
        Set(ByVal value As clsUserDetails)
            m_UserDetailsInst = value
            m_UserDetailsInst.ClientDetailsForm = Me
        End Set
    End Property
    ''' <summary>
    ''' Activated fires every time the form regains focus, so the name box gets focus again each
    ''' time, not just on first show.
    ''' </summary>
    Private Sub frmClientDetails_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ClientCompNameTextBox.Focus()
    End Sub

    ''' <summary>
    ''' The event is deferred to a timer tick so that it is raised only after this closing handler
    ''' has returned.
    ''' </summary>
    Private Sub frmClientDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If m_IsFromFileNew = False Then
            Timer2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Company details load with no IMD file. Client details load from the file supplied through
    ''' IMDFileInst.
    ''' </summary>
    Private Sub frmClientDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FormTitle As String = String.Empty

        If m_UsrType = UserType.Company Then
            FormTitle = "CompanyDetails"
            m_UserDetailsInst.LoadBusiEntityDetails(FormTitle, Nothing)
        ElseIf m_UsrType = UserType.Client Then
            FormTitle = "ClientDetails"
            m_UserDetailsInst.LoadBusiEntityDetails(FormTitle, m_IMDFileInst)
        End If
    End Sub

    ''' <summary>
    ''' Disabling the timer first makes the event fire once per close.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False

        RaiseEvent ClientDetailsFormFinished(m_FormDispType)
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order: required fields in on-screen order, then the numeric fields,
    ''' then the store. The first failure shows one message and stops without saving.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim RtnBool As Boolean
        Dim TblName As String = String.Empty

        Try
            If String.IsNullOrEmpty(Trim(ClientCompNameTextBox.Text)) = True Then
                MessageBox.Show("Please type " & Label1.Text & ".", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(ClientCompNameShortTextBox.Text)) = True Then
                MessageBox.Show("Please type short name.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(SalutationTextBox.Text)) = True Then
                MessageBox.Show("Please type salutation.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(FirstNameTextBox.Text)) = True Then
                MessageBox.Show("Please type first name.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(LastNameTextBox.Text)) = True Then
                MessageBox.Show("Please type last name.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Spaces are removed before IsNumeric, so "3000 12" passes as "300012". A blank box is
            ' allowed. Anything VB's IsNumeric accepts, such as "1.5", also passes.
            Dim TextBoxText As String = Trim(PostCodeTextBox.Text)
            TextBoxText = Replace(TextBoxText, " ", String.Empty)
            If String.IsNullOrEmpty(TextBoxText) = False AndAlso IsNumeric(TextBoxText) = False Then
                MessageBox.Show("Post Code must be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            TextBoxText = Trim(PhoneTextBox.Text)
            TextBoxText = Replace(TextBoxText, " ", String.Empty)
            If String.IsNullOrEmpty(TextBoxText) = False AndAlso IsNumeric(TextBoxText) = False Then
                MessageBox.Show("Phone number must be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            TextBoxText = Trim(FaxTextBox.Text)
            TextBoxText = Replace(TextBoxText, " ", String.Empty)
            If String.IsNullOrEmpty(TextBoxText) = False AndAlso IsNumeric(TextBoxText) = False Then
                MessageBox.Show("Fax number must be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' These names match the titles Load passes, so the form loads from and saves to the
            ' same table.
            If m_UsrType = UserType.Company Then
                TblName = "CompanyDetails"
            ElseIf m_UsrType = UserType.Client Then
                TblName = "ClientDetails"
            End If
            If m_UsrType = UserType.Company Then
                RtnBool = m_UserDetailsInst.StoreBusiEntityDetailsInTable(TblName, Nothing)
            ElseIf m_UsrType = UserType.Client Then
                RtnBool = m_UserDetailsInst.StoreBusiEntityDetailsInTable(TblName, m_IMDFileInst)
            End If
            ' On success, the cached global table is re-read with a full SELECT so other code sees
            ' the saved row. On failure, the cancel logic sets the disposition from the button
            ' caption instead.
            If RtnBool = True Then
                If m_UsrType = UserType.Company Then
                    GINICompanyDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM CompanyDetails")
                ElseIf m_UsrType = UserType.Client Then
                    IMDClientDetailsDtTable = m_IMDFileInst.DatabaseInst.ExecuteReader("SELECT * FROM ClientDetails")
                End If
                m_FormDispType = FormDisposeType.OK
                Me.Close()
            Else
                btnCancel_Click(sender, e)
            End If
            ' Runs after Close has already been requested, whether the store succeeded or not.
            ' Exceptions from the store, the refresh or the translator all land in the Catch
            ' below.
            ExecTranslator()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the product type is CN. It runs the tool with "/check" first and, only
    ''' if that returns exit code 1, runs it again without arguments.
    ''' </summary>
    Private Sub ExecTranslator()
        If gbProdType <> ProductType.CN Then Exit Sub

        Dim APPath = Application.StartupPath & "\Translator\AutoTranslator.exe"
        If File.Exists(APPath) = False Then
            MsgBox("Can not run auto translator. " & vbCrLf & "File " & APPath & " is missing.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim Proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(APPath, "/check")
        ' WaitForExit with no timeout returns only after the process ends, so this loop runs once.
        ' The form's thread is blocked until then.
        Do
            Proc.WaitForExit()
        Loop Until Proc.HasExited

        If Proc.ExitCode = 1 Then
            MsgBox("Please wait whilst we update your database.", MsgBoxStyle.Information, "Process")
            Proc = System.Diagnostics.Process.Start(APPath)
            Do
                Proc.WaitForExit()
            Loop Until Proc.HasExited
        End If

    End Sub

    ''' <summary>
    ''' The comparison ignores case. With the caption "Cancel", neither branch matches and the
    ''' disposition keeps its earlier value, 0 (OK) unless changed.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        If btnCancel.Text.ToUpper = "CLOSE" Then
            m_FormDispType = FormDisposeType.Close
        ElseIf btnCancel.Text.ToUpper = "EXIT" Then
            m_FormDispType = FormDisposeType.ProgramEnd
        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' Enter in any of the sixteen text boxes runs the full OK path, including validation, and
    ''' passes the text box as the sender.
    ''' </summary>
    Private Sub ClientCompNameTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ClientCompNameTextBox.KeyDown, SalutationTextBox.KeyDown, FirstNameTextBox.KeyDown, LastNameTextBox.KeyDown, PostCodeTextBox.KeyDown, StateTextBox.KeyDown, CityTextBox.KeyDown, Addr2TextBox.KeyDown, Addr1TextBox.KeyDown, PositionTextBox.KeyDown, PhoneTextBox.KeyDown, FaxTextBox.KeyDown, EmailTextBox.KeyDown, CountryTextBox.KeyDown, ClientCompNameShortTextBox.KeyDown, WebAddressTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then btnOK_Click(sender, System.EventArgs.Empty)
    End Sub


End Class
