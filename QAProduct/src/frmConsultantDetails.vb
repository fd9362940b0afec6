Imports System.Windows.Forms

''' <summary>
''' The consultant counterpart of frmClientDetails. Callers set UserDetailsInst and MDIParent1Form
''' before showing the form. Load asks the user-details object to fill the fields from the global
''' ConsultantDetails table, OK validates and stores them through that same object, and the
''' finished event reports how the form was left.
''' </summary>
Public Class frmConsultantDetails
    Public Enum FormDisposeType
        OK = 0
        Close = 1
        ProgramEnd = 2
    End Enum

    Private m_UserDetailsInst As clsUserDetails
    Private m_FormDispType As FormDisposeType
    Private m_IsFromMainProgram As Boolean
    Private m_MDIParent1Form As MDIParent1

    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    ''' <summary>
    ''' Raised from Timer2's tick after the form has begun closing, as frmClientDetails does.
    ''' </summary>
    Public Event ConsultantDetailsFormFinished(ByVal FormDispType As FormDisposeType)

    Public Property FormDispType() As FormDisposeType
        Get
            Return m_FormDispType
        End Get
        Set(ByVal value As FormDisposeType)
            m_FormDispType = value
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
    ''' Gives the details object a reference back to this form before Load uses it.
    ''' </summary>
    Public WriteOnly Property UserDetailsInst() As clsUserDetails
        Set(ByVal value As clsUserDetails)
            m_UserDetailsInst = value
            m_UserDetailsInst.ConsultantDetailsForm = Me
        End Set
    End Property

    Private Sub frmConsultantDetails_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ConLongTextBox.Focus()
    End Sub

    Private Sub frmConsultantDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer2.Enabled = True
    End Sub

    Private Sub frmConsultantDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_UserDetailsInst.LoadConsultantDetails()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False

        RaiseEvent ConsultantDetailsFormFinished(m_FormDispType)
    End Sub

    ''' <summary>
    ''' Required fields are checked in on-screen order, then the phone and fax numbers, then the
    ''' store. The first failure shows one message and stops without saving.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If String.IsNullOrEmpty(Trim(ConLongTextBox.Text)) = True Then
                MessageBox.Show("Please type consultant name.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(ConShortTextBox.Text)) = True Then
                MessageBox.Show("Please type short name.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf String.IsNullOrEmpty(Trim(ContactNameTextBox.Text)) = True Then
                MessageBox.Show("Please type contact name.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Dim TextBoxText As String = Replace(Trim(PhoneTextBox.Text), " ", String.Empty)
            If String.IsNullOrEmpty(TextBoxText) = False AndAlso IsNumeric(TextBoxText) = False Then
                MessageBox.Show("Phone number must be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            TextBoxText = Replace(Trim(FaxTextBox.Text), " ", String.Empty)
            If String.IsNullOrEmpty(TextBoxText) = False AndAlso IsNumeric(TextBoxText) = False Then
                MessageBox.Show("Fax number must be numeric.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If m_UserDetailsInst.StoreConsultantDetailsInTable() = True Then
                GINIConsultantDetailsDtTable = GlobalINIInst.GlobalINIDBInst.ExecuteReader("SELECT * FROM ConsultantDetails")
                m_FormDispType = FormDisposeType.OK
                Me.Close()
            Else
                btnCancel_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in btnOK_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' LoadConsultantDetails captions the button Close when details exist and Exit when they do
    ''' not; Exit ends the program through the finished event.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If btnCancel.Text.ToUpper = "CLOSE" Then
            m_FormDispType = FormDisposeType.Close
        ElseIf btnCancel.Text.ToUpper = "EXIT" Then
            m_FormDispType = FormDisposeType.ProgramEnd
        End If
        Me.Close()
    End Sub

    Private Sub ConLongTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ConLongTextBox.KeyDown, ConShortTextBox.KeyDown, ConEmailTextBox.KeyDown, ContactNameTextBox.KeyDown, BusiAgentLicTextBox.KeyDown, ConAddr1TextBox.KeyDown, ConAddr2TextBox.KeyDown, CountryTextBox.KeyDown, PhoneTextBox.KeyDown, FaxTextBox.KeyDown, WebAddrTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then btnOK_Click(sender, System.EventArgs.Empty)
    End Sub

End Class
