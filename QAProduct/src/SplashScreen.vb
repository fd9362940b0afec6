Imports System.IO
Imports BRADANOR_Product_Activation

Public NotInheritable Class SplashScreen
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Private Variables"
    '---------------------------------------------------------
    Dim m_FilePathArg As String

    '---------------------------------------------------------
#End Region

#Region "Properties"
    '---------------------------------------------------------
    Public WithEvents UpdateClient As clsOnlineUpdateClient

    '---------------------------------------------------------
    Private m_MDIParent1Form As MDIParent1
    ''' <summary>
    ''' Write-only; it must be set before Show, because Timer2_Tick and OKButton_Click use it
    ''' without a null check.
    ''' </summary>
    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(ByVal value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    '---------------------------------------------------------
    Public WriteOnly Property FilePathArg() As String
        Set(ByVal value As String)
            ' Kept here only to be handed unchanged to the main window when OK is clicked.
            m_FilePathArg = value
        End Set
    End Property
#End Region

#Region "Constructor / Destructor"
    '---------------------------------------------------------
    Public Sub New()
        InitializeComponent()
        ' Set after InitializeComponent so the visual style applies to the controls already
        ' created.
        Me.Style = Crownwood.DotNetMagic.Common.VisualStyle.Office2007
    End Sub
#End Region

#Region "Functions / Subroutines"
    '---------------------------------------------------------
    Public Sub ExitProgram()
        ' Closes only this form; the process-wide stops in this class use End instead.
        Me.Close()
    End Sub

    '---------------------------------------------------------
    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Image.FromFile throws if the file is missing, and nothing in Load catches it, so the
        ' splash image file must exist in that folder.
        Me.PictureBox1.Image = Image.FromFile(IO.Path.Combine(Application.StartupPath, "Splash Screen", ProdSplashFName))
        Me.Copyright.Text = My.Application.Info.Copyright & vbCrLf & _
                            "Unauthorized use of the software may result in prosecution." & vbCrLf & vbCrLf & _
                            "Developed by BRADANOR Business Systems"
        ProgLabel.Text = String.Empty
        ProgLabel.Refresh()

        ' Only the chosen timer is enabled, so exactly one of the two tick handlers ever runs.
        If Not IsNewPiracy Then
            'OLD PIRACY -------------
            Timer1.Enabled = True
        Else
            'NEW PIRACY -------------
            Timer2.Enabled = True
        End If
    End Sub

    '---------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim strVer As String = String.Empty
        Try
            ' Disabled first so the handler runs once and its modal dialogs cannot let another
            ' tick re-enter it.
            Timer1.Enabled = False

            ' The file is read once for its VersionCode and then deleted, so later starts see
            ' strVer as empty.
            If File.Exists(Application.StartupPath & "\Rubbish.ini") Then
                ProgLabel.Text = " Obtaining Version Code..."
                ProgLabel.Refresh()

                strVer = Trim(Module1.INIAcc.INIRead(Application.StartupPath & "\Rubbish.ini", "Application", "VersionCode", ""))

                Kill(Application.StartupPath & "\Rubbish.ini")
            End If

            ' TopMost is dropped so the message boxes and registration dialogs below are not
            ' hidden behind the splash.
            Me.TopMost = False
            Dim dtlastupdatecheck As DateTime
            ' dtlastupdatecheck is read later for the update interval; if this call leaves it
            ' unset it stays at DateTime.MinValue, giving a huge day count, so the update check
            ' runs.
            If Not GetSetAppInfoInINI(strVer, dtlastupdatecheck) Then
                MessageBox.Show("Program file is corrupted or missing.", "Error in Timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End
            End If

            'Just to ensure that Appname does not contain an "&" so that the splash screen 
            '   (label) removes the glyph and shows the ampersand instead.
            Dim strAppName As String = Replace(MyAppInfo.AppTitle, "&", "&&")

            If strAppName.ToUpper.StartsWith("BRADANOR") Then
                strAppName = Trim(Microsoft.VisualBasic.Right(strAppName, strAppName.Length - 4))
            End If

            ' Each character goes on its own line so the year stacks vertically in the
            ' 81-pixel-wide Panel1; "12" becomes "1", a line break, then "2". An empty value
            ' leaves the label blank.
            Dim ayear() As Char = MyAppInfo.YearVersion.ToCharArray
            Me.YearVersionLabel.Text = String.Empty
            For i As Int32 = 0 To ayear.Length - 1
                If i < ayear.Length - 1 Then
                    Me.YearVersionLabel.Text &= ayear(i) & vbCrLf
                Else
                    Me.YearVersionLabel.Text &= ayear(i)
                End If
            Next

            Me.ProdNameLabel.Text = strAppName
            ' Enum.GetName returns Nothing for a value with no named constant, which would leave
            ' the label reading just " Version".
            Me.EditionLabel.Text = System.Enum.GetName(GetType(ProductEdition), MyAppInfo.CurProdEdition) & " Version"

            ProdNameLabel.Visible = True
            EditionLabel.Visible = True

            Me.ProdNameLabel.Refresh()
            Me.EditionLabel.Refresh()

            ProdNameLabel.Refresh()

            'Need to check whether we have any existing registration code

            Piracy = New PiracyDotNET.Piracy
            Me.TopMost = False
            ' The title is passed with doubled ampersands, as on the label; a False result ends
            ' the process before the update check.
            If Not Piracy.CheckRego(PSettingsINIFileName, Application.StartupPath, Replace(MyAppInfo.AppTitle, "&", "&&"), IsDemoVersion, VersionCode, IsAlreadyRegistered, False) Then
                End
            End If
            ' TopMost is restored only after registration succeeds.
            Me.TopMost = True

            Dim curDateTime As DateTime = DateTime.Now
            Dim timediff As TimeSpan = curDateTime.Subtract(dtlastupdatecheck)
            ' Days counts whole elapsed days only: 47 hours gives 1 and skips the check, while 48
            ' hours gives 2 and runs it.
            Dim dayssincelastupdatecheck As Integer = timediff.Days

            If dayssincelastupdatecheck > 1 Then
                UpdateClient = New clsOnlineUpdateClient()
                ProgLabel.Text = " Checking for Updates..."
                ProgLabel.Refresh()

                ' The update runs only after the user answers Yes; No simply continues to the
                ' enabled OK button.
                If UpdateClient.UpdateExists(MyAppInfo.AppTitle, MyAppInfo.VersionCode, My.Application.Info.Version.ToString) Then
                    If MessageBox.Show("Update is available for the product." & vbCrLf & "Would you like to update?", _
                                       MyAppInfo.AppTitle, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Information, _
                                       MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                        Me.ProgLabel.Text = " Executing Updates..."
                        Me.ProgLabel.Refresh()
                        UpdateClient.ExecuteUpdate(My.Application.Info.AssemblyName, My.Application.Info.Version.ToString)
                    End If

                End If
            End If

            ' On success the progress text is hidden; on failure it stays and the button becomes
            ' "Close", so OKButton_Click closes instead of opening the main window. Finally
            ' enables the button on both paths.
            ProgLabel.Visible = False
        Catch ex As Exception
            OKButton.Text = "Close"
            MessageBox.Show(ex.Message, "Error in Timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            OKButton.Enabled = True
        End Try
    End Sub

    '---------------------------------------------------------
    Private Sub UpdateClient_endall() Handles UpdateClient.endall
        End
    End Sub

    '---------------------------------------------------------
    Private Function IMDTemplateExists() As Boolean
        Dim fiArray() As System.IO.FileInfo
        Dim i As Integer

        ' GetFiles throws if the folder does not exist; otherwise the function returns True when
        ' at least one file's extension matches ProdFileExt, compared case-insensitively.
        Dim diTop As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath & "\IMD Template")

        fiArray = diTop.GetFiles()
        Dim temp As Int32
        For i = 0 To fiArray.Length - 1
            Dim fiTemp As System.IO.FileInfo = CType(fiArray.GetValue(i), System.IO.FileInfo)
            If fiTemp.Extension.ToUpper = ProdFileExt.ToUpper Then
                temp += 1
            End If
        Next
        If temp > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    '---------------------------------------------------------
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' The button text alone chooses the path, so it must stay "OK" unless a tick handler
        ' failed.
        If OKButton.Text.ToUpper = "OK" Then
            Me.m_MDIParent1Form.FilePathArg = Me.m_FilePathArg
            ' The main window gets a reference to this hidden form, keeping it alive and
            ' reachable, for example through ExitProgram.
            Me.m_MDIParent1Form.pForm = Me
            Me.Hide()
            Me.m_MDIParent1Form.Show()
        Else
            Me.Close()
        End If
    End Sub

    '---------------------------------------------------------
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            Timer2.Enabled = False
            ' The activation object belongs to the main form; it receives ProgLabel so it can
            ' report progress, and a False result ends the process.
            Dim dctAppINI As clsActivation = m_MDIParent1Form.ActivationInst

            If Not dctAppINI.InitializeProductInfo(Me.ProgLabel) Then
                End
            End If
            ' Without Global.ini the process ends with no message.
            If System.IO.File.Exists(Application.StartupPath & "\Global.ini") Then
                GlobalINIInst = New clsGlobalINI(Application.StartupPath & "\Global.ini")
                GlobalINIInst.GetSetAppInfoInINI()
            Else
                End
            End If

            IsDemoVersion = dctAppINI.MyProdInfo.IsDemoVersion

            Dim strAppName As String = Replace(dctAppINI.MyProdInfo.ProductTitle, "&", "&&")
            If strAppName.ToUpper.StartsWith("BRADANOR") Then
                strAppName = Trim(Microsoft.VisualBasic.Right(strAppName, strAppName.Length - 4))
            End If

            ' For these two product types a fixed name replaces the title read from the activation
            ' data.
            If gbProdType = ProductType.CN Then
                strAppName = "Consultant Navigator"
            ElseIf gbProdType = ProductType.MP Then
                strAppName = "Master Plan"
            End If

            Dim ayear() As Char = dctAppINI.MyProdInfo.YearVersion.ToCharArray
            Me.YearVersionLabel.Text = String.Empty

            ' Demo builds show no year, and the "Version" caption above it is blanked.
            If dctAppINI.MyProdInfo.IsDemoVersion = False Then
                For i As Int32 = 0 To ayear.Length - 1
                    If i < ayear.Length - 1 Then
                        Me.YearVersionLabel.Text &= ayear(i) & vbCrLf
                    Else
                        Me.YearVersionLabel.Text &= ayear(i)
                    End If
                Next
            Else
                Label1.Text = ""
            End If

            Me.ProdNameLabel.Text = strAppName

            Me.EditionLabel.Text = System.Enum.GetName(GetType(clsActivation.ProductEdition), dctAppINI.MyProdInfo.CurProdEdition) & " Version"

            If dctAppINI.MyProdInfo.IsDemoVersion Then
                Me.EditionLabel.Text &= " - Evaluation"
            End If

            ProdNameLabel.Visible = True
            EditionLabel.Visible = True

            ProdNameLabel.Refresh()
            EditionLabel.Refresh()

            YearVersionLabel.Refresh()

            ' Today's date carries no time part. DateDiff counts day boundaries, and Abs also
            ' treats a stored date in the future as elapsed days; a check two days ago gives 2 and
            ' runs, yesterday gives 1 and skips. A stored value equal to Nothing, the default
            ' date, always forces a check.
            Dim dtCurrDate As New Date(Now.Year, Now.Month, Now.Day)
            Dim bCheckForUpdate As Boolean = False

            If dctAppINI.LastUpdateCheckDate = Nothing Then
                bCheckForUpdate = True
            Else
                Dim nNumDays As Int32 = Math.Abs(DateDiff(DateInterval.Day, dtCurrDate, dctAppINI.LastUpdateCheckDate))
                If nNumDays > 1 Then
                    bCheckForUpdate = True
                End If
            End If

            ' For non-Personal types, modules 4 and 5 are hidden: the settings file is decrypted
            ' to a GUID-named file so the name cannot clash, then edited. The original is renamed
            ' to a bak_ copy before re-encrypting under the original name; if encryption fails the
            ' backup is renamed back before throwing, so a settings file always remains. The
            ' backup is deleted only after success.
            If (gbProdType = ProductType.CN) Then
                If Not dctAppINI.MyProdInfo.CNType = clsActivation.CNAppType.Personal Then
                    If File.Exists(Application.StartupPath & "\" & SettingsINIFileName) Then
                        Dim sFileGuid As String = String.Empty
                        sFileGuid = Guid.NewGuid.ToString
                        'Decrypt the file
                        If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, (Decrypted_FileDir & "\" & sFileGuid & ".ini")) Then
                            Throw New Exception("File Decryption failed!")
                        End If
                        INIAcc.INIWrite((Decrypted_FileDir & "\" & sFileGuid & ".ini"), "Module 4", "Show", "")
                        INIAcc.INIWrite((Decrypted_FileDir & "\" & sFileGuid & ".ini"), "Module 5", "Show", "")
                        My.Computer.FileSystem.RenameFile(Application.StartupPath & "\" & SettingsINIFileName, "bak_" & SettingsINIFileName)
                        'Encrypt the INI file
                        If Not clsCommonMod.EncryptFile((Decrypted_FileDir & "\" & sFileGuid & ".ini"), (Application.StartupPath & "\" & SettingsINIFileName)) Then
                            My.Computer.FileSystem.RenameFile(Application.StartupPath & "\bak_" & SettingsINIFileName, SettingsINIFileName)

                            Throw New Exception("File Encryption failed while updating Setting_CN.ini")
                        End If
                        File.Delete(Application.StartupPath & "\bak_" & SettingsINIFileName)
                    End If
                End If
            End If

            If (gbProdType = ProductType.CN) Then
                ' Personal type follows the same decrypt, back up and re-encrypt steps, but shows
                ' module 4 with the name "Video" and hides module 5.
                If dctAppINI.MyProdInfo.CNType = clsActivation.CNAppType.Personal Then
                    If File.Exists(Application.StartupPath & "\" & SettingsINIFileName) Then
                        Dim sFileGuid As String = String.Empty
                        sFileGuid = Guid.NewGuid.ToString
                        'Decrypt the file
                        If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, (Decrypted_FileDir & "\" & sFileGuid & ".ini")) Then
                            Throw New Exception("File Decryption failed!")
                        End If
                        INIAcc.INIWrite((Decrypted_FileDir & "\" & sFileGuid & ".ini"), "Module 4", "Show", "Yes")
                        INIAcc.INIWrite((Decrypted_FileDir & "\" & sFileGuid & ".ini"), "Module 4", "Name", "Video")
                        INIAcc.INIWrite((Decrypted_FileDir & "\" & sFileGuid & ".ini"), "Module 5", "Show", "")
                        My.Computer.FileSystem.RenameFile(Application.StartupPath & "\" & SettingsINIFileName, "bak_" & SettingsINIFileName)
                        'Encrypt the INI file
                        If Not clsCommonMod.EncryptFile((Decrypted_FileDir & "\" & sFileGuid & ".ini"), (Application.StartupPath & "\" & SettingsINIFileName)) Then
                            My.Computer.FileSystem.RenameFile(Application.StartupPath & "\bak_" & SettingsINIFileName, SettingsINIFileName)

                            Throw New Exception("File Encryption failed while updating Setting_CN.ini")
                        End If
                        File.Delete(Application.StartupPath & "\bak_" & SettingsINIFileName)
                    End If
                End If
            End If

            ' Any exception from the settings edits above skips this block and lands in the Catch,
            ' turning OK into "Close".
            If bCheckForUpdate Then
                UpdateClient = New clsOnlineUpdateClient
                Me.ProgLabel.Text = " Checking for Updates..."
                Me.ProgLabel.Refresh()
                If UpdateClient.UpdateExists(dctAppINI.MyProdInfo.ProductTitle, dctAppINI.MyProdInfo.EditionCode, My.Application.Info.Version.ToString) Then
                    If MessageBox.Show("Update is available for the product." & vbCrLf & "Would you like to update?", _
                                                  MyAppInfo.AppTitle, MessageBoxButtons.YesNo, _
                                                  MessageBoxIcon.Information, _
                                                  MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Me.ProgLabel.Text = " Executing Updates..."
                        Me.ProgLabel.Refresh()
                        UpdateClient.ExecuteUpdate(My.Application.Info.AssemblyName, My.Application.Info.Version.ToString)
                    End If
                End If
                ' The check date is recorded whether or not an update existed or was accepted, so
                ' the next check waits at least two days.
                UpdateClient.SetUpdateCheckDate(dctAppINI)
            End If

            ' Same ending as Timer1_Tick: progress hidden on success, and the button enabled in
            ' Finally on both paths.
            ProgLabel.Visible = False
        Catch ex As Exception
            OKButton.Text = "Close"
            MessageBox.Show(ex.Message, "Error in Timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            OKButton.Enabled = True
        End Try
    End Sub
#End Region

End Class
