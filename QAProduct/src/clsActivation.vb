Imports System.IO
Imports System.Globalization

Namespace Global.BRADANOR_Product_Activation

    ''' <summary>
    ''' Product activation of the new piracy path. The product information and the evaluation
    ''' period are kept in the encrypted settings file (NPSettings_X.ini); activating a copy and the
    ''' double check of an activation are asked of the activation server.
    ''' </summary>
    Public Class clsActivation

        Public Enum ProductEdition
            Professional
            Enterprise
            Consultant
            ConsultantAuthor
            ConsultantUser
            ConsultantPlus
            Author
            Individual
        End Enum

        ''' <summary>
        ''' NeedsActivation: not activated, inside the evaluation period. NotValid: not activated
        ''' and the evaluation period is over, or refused by the server. OK / OKAfterEvaluation: a
        ''' product key is stored (inside / after the evaluation period) and waits for the double
        ''' check. Activated: confirmed by the server. ActivationSuccess: asked again once Activated.
        ''' </summary>
        Public Enum ActivationResultStatus
            OK
            OKAfterEvaluation
            NotValid
            Activated
            ActivationSuccess
            NeedsActivation
        End Enum

        Public Enum CNAppType
            Personal
            EnterpriseNetworked
            Subscription
        End Enum

        Public Structure ProdInfo
            Public ProductTitle As String
            Public CurProdEdition As ProductEdition
            Public EditionCode As String
            Public YearVersion As String
            Public IsDemoVersion As Boolean
            Public CNType As CNAppType
            Public ActiveProfiles As String
        End Structure

        ''' <summary>Days an unactivated copy runs from its first start.</summary>
        Public Const EvaluationDays As Integer = 30

        Public Event DblCheckActStatusComplete(ByVal ActivationResult As ActivationResultStatus, ByVal rtnMsg As String)

        Public GbProdType As String
        Private m_PSettingsINI As clsPSettingsINI
        Private m_MyProdInfo As ProdInfo
        Private m_CurActivationStatus As ActivationResultStatus = ActivationResultStatus.NotValid
        Private m_LastUpdateCheckDate As Date
        Private m_Server As New ActivationServer.ActivationService

        Public Sub New(ByVal StartupPath As String, ByVal PSettingsINIFileName As String)
            m_PSettingsINI = New clsPSettingsINI(Path.Combine(StartupPath, PSettingsINIFileName))
        End Sub

        Public ReadOnly Property PSettingsINI() As clsPSettingsINI
            Get
                Return m_PSettingsINI
            End Get
        End Property

        Public ReadOnly Property MyProdInfo() As ProdInfo
            Get
                Return m_MyProdInfo
            End Get
        End Property

        Public ReadOnly Property CurActivationStatus() As ActivationResultStatus
            Get
                Return m_CurActivationStatus
            End Get
        End Property

        Public ReadOnly Property LastUpdateCheckDate() As Date
            Get
                Return m_LastUpdateCheckDate
            End Get
        End Property

        ''' <summary>
        ''' Reads the product information and the last update check date from the settings file.
        ''' A missing or unreadable file, or an unknown edition, shows the error and returns False.
        ''' </summary>
        Public Function InitializeProductInfo(ByVal ProgLabel As Label) As Boolean
            Try
                ProgLabel.Text = " Reading product information..."
                ProgLabel.Refresh()
                If Not m_PSettingsINI.DecryptPSINI() Then
                    Throw New Exception("File Decryption failed!")
                End If
                Try
                    With m_PSettingsINI
                        m_MyProdInfo.ProductTitle = .ReadValue("Product Info", "Product Title")
                        m_MyProdInfo.CurProdEdition = CType([Enum].Parse(GetType(ProductEdition), .ReadValue("Product Info", "Edition"), True), ProductEdition)
                        m_MyProdInfo.EditionCode = .ReadValue("Product Info", "Edition Code")
                        m_MyProdInfo.IsDemoVersion = String.Compare(.ReadValue("Product Info", "Demo Version"), "Yes", True) = 0
                        [Enum].TryParse(.ReadValue("Product Info", "CN Type"), True, m_MyProdInfo.CNType)
                        m_MyProdInfo.ActiveProfiles = .ReadValue("Product Info", "Active Profiles")
                        m_MyProdInfo.YearVersion = .ReadValue("etc", "Year Version")
                        m_LastUpdateCheckDate = .UpdateCheckDate
                    End With
                Finally
                    m_PSettingsINI.EncryptPSINI(False)
                End Try
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in InitializeProductInfo", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Works the status out of the settings file. The first check starts the evaluation period
        ''' and writes its start date; a start date that cannot be read or lies ahead of today
        ''' counts as outside the period. UserRequest (Help > Product Activation) reports a copy the
        ''' server has already confirmed as ActivationSuccess.
        ''' </summary>
        Public Function CheckActivationStatus(ByVal UserRequest As Boolean) As ActivationResultStatus
            If UserRequest AndAlso m_CurActivationStatus = ActivationResultStatus.Activated Then
                Return ActivationResultStatus.ActivationSuccess
            End If
            If Not m_PSettingsINI.DecryptPSINI() Then
                m_CurActivationStatus = ActivationResultStatus.NotValid
                Return m_CurActivationStatus
            End If
            Dim IsFirstCheck As Boolean = False
            Try
                Dim StartDateText As String = m_PSettingsINI.ReadValue("Evaluation", "Start Date")
                If String.IsNullOrEmpty(StartDateText) Then
                    IsFirstCheck = True
                    StartDateText = Date.Today.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                    m_PSettingsINI.WriteValue("Evaluation", "Start Date", StartDateText)
                End If
                Dim StartDate As Date
                Dim InEvaluation As Boolean = False
                If Date.TryParseExact(StartDateText, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, StartDate) Then
                    Dim DaysUsed As Integer = (Date.Today - StartDate).Days
                    InEvaluation = DaysUsed >= 0 And DaysUsed < EvaluationDays
                End If
                If String.IsNullOrEmpty(m_PSettingsINI.ProductKey) Then
                    m_CurActivationStatus = If(InEvaluation, ActivationResultStatus.NeedsActivation, ActivationResultStatus.NotValid)
                Else
                    m_CurActivationStatus = If(InEvaluation, ActivationResultStatus.OK, ActivationResultStatus.OKAfterEvaluation)
                End If
            Finally
                m_PSettingsINI.EncryptPSINI(IsFirstCheck)
            End Try
            ' The start ends the program on NotValid, so the user is told why here.
            If m_CurActivationStatus = ActivationResultStatus.NotValid Then
                MessageBox.Show("The evaluation period of " & m_MyProdInfo.ProductTitle & " is over and this copy has not been activated.", _
                                m_MyProdInfo.ProductTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return m_CurActivationStatus
        End Function

        ''' <summary>
        ''' Asks the activation server, on a worker thread, to confirm (or make) the activation of
        ''' this copy; the answer comes back through DblCheckActStatusComplete: Activated, or
        ''' NotValid with the server's reason.
        ''' </summary>
        Public Sub DblCheckActivationStatus()
            Dim ProductKey As String = String.Empty
            If m_PSettingsINI.DecryptPSINI() Then
                ProductKey = m_PSettingsINI.ProductKey
                m_PSettingsINI.EncryptPSINI(False)
            End If
            Dim Worker As New Threading.Thread(Sub() AskActivationServer(ProductKey))
            Worker.IsBackground = True
            Worker.Start()
        End Sub

        Private Sub AskActivationServer(ByVal ProductKey As String)
            Dim ReplyMessage As String = String.Empty
            If m_Server.CheckActivation(GbProdType, m_MyProdInfo.ProductTitle, m_MyProdInfo.EditionCode, ProductKey, ReplyMessage) Then
                m_CurActivationStatus = ActivationResultStatus.Activated
            Else
                m_CurActivationStatus = ActivationResultStatus.NotValid
            End If
            RaiseEvent DblCheckActStatusComplete(m_CurActivationStatus, ReplyMessage)
        End Sub

    End Class

    ''' <summary>
    ''' The encrypted settings file of the activation: DecryptPSINI makes a plain copy in the temp
    ''' folder, the values are read and written there, and EncryptPSINI(True) saves the copy back
    ''' over the file (False leaves the file as it was); both remove the copy.
    ''' </summary>
    Public Class clsPSettingsINI

        Private m_FilePath As String
        Private m_DecryptedFilePath As String
        Private m_INIAcc As New INIAccess

        Public Sub New(ByVal FilePath As String)
            m_FilePath = FilePath
        End Sub

        Public Function DecryptPSINI() As Boolean
            m_DecryptedFilePath = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".ini")
            Return clsCommonMod.DecryptFile(m_FilePath, m_DecryptedFilePath)
        End Function

        Public Sub EncryptPSINI(ByVal SaveChanges As Boolean)
            Try
                If SaveChanges AndAlso Not clsCommonMod.EncryptFile(m_DecryptedFilePath, m_FilePath) Then
                    Throw New Exception("File Encryption failed!")
                End If
            Finally
                If File.Exists(m_DecryptedFilePath) Then File.Delete(m_DecryptedFilePath)
            End Try
        End Sub

        Public Function ReadValue(ByVal SectionName As String, ByVal KeyName As String) As String
            Return m_INIAcc.INIRead(m_DecryptedFilePath, SectionName, KeyName, "")
        End Function

        Public Sub WriteValue(ByVal SectionName As String, ByVal KeyName As String, ByVal Value As String)
            m_INIAcc.INIWrite(m_DecryptedFilePath, SectionName, KeyName, Value)
        End Sub

        Public ReadOnly Property ProductKey() As String
            Get
                Return ReadValue("Activation", "Product Key")
            End Get
        End Property

        ''' <summary>Kept as day, month and year; Nothing while no check has been made.</summary>
        Public Property UpdateCheckDate() As Date
            Get
                Dim CheckDay, CheckMonth, CheckYear As Integer
                If Integer.TryParse(ReadValue("Update Info", "Update Check Day"), CheckDay) AndAlso _
                   Integer.TryParse(ReadValue("Update Info", "Update Check Month"), CheckMonth) AndAlso _
                   Integer.TryParse(ReadValue("Update Info", "Update Check Year"), CheckYear) Then
                    Return New Date(CheckYear, CheckMonth, CheckDay)
                End If
                Return Nothing
            End Get
            Set(ByVal value As Date)
                WriteValue("Update Info", "Update Check Day", CStr(value.Day))
                WriteValue("Update Info", "Update Check Month", CStr(value.Month))
                WriteValue("Update Info", "Update Check Year", CStr(value.Year))
            End Set
        End Property

    End Class

End Namespace
