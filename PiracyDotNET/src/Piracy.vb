' Enforces registration and trial limits for an application. Its settings live in an encrypted INI
' file, and each CheckRego call decrypts them to its own uniquely named temporary copy. CheckRego
' drives everything: it looks for a stored registration string tied to the drive's volume serial
' number, counts elapsed trial days through CheckDayTrial, counts launches once the days run out,
' and shows frmRegoForm when the user must act. While that form is open, its reset and unlock
' events are handled here and write into the same temporary copy. CheckRego then re-encrypts that
' copy over the settings file before its Finally block deletes it.
Option Explicit On
Imports System.IO
Imports System.Text

Public Class Piracy
    ''' <summary>
    ''' The native volume query is used only by GenerateSerialCode, to read the volume serial number
    ''' that ties every generated code to one drive.
    ''' </summary>
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As StringBuilder, ByRef nVolumeNameSize As Long, ByRef lpVolumeSerialNumber As Long, ByRef lpMaximumComponentLength As Long, ByRef lpFileSystemFlags As Long, ByVal lpFileSystemNameBuffer As StringBuilder, ByRef nFileSystemNameSize As Long) As Integer
    Private Const MAX_PATH As Integer = 256

    ''' <summary>
    ''' Declared WithEvents so the ResetCode_Submitted and UnlockCode_Submitted handlers below
    ''' attach to whichever form instance CheckRego last created.
    ''' </summary>
    Private WithEvents gbRegoForm As frmRegoForm
    ''' <summary>
    ''' These flags are set only by the unlock and reset handlers and cleared only in the
    ''' constructor, so they stay True for later CheckRego calls on the same instance. CheckRego
    ''' reads them after a dialog closes to decide whether an exhausted product may start.
    ''' </summary>
    Private IsJustUnlocked As Boolean
    Private IsJustReset As Boolean

    ''' <summary>
    ''' Path of the encrypted settings file; it is the source for decryption and the target that
    ''' every re-encryption overwrites.
    ''' </summary>
    Private PSettingsINIPath As String
    ''' <summary>
    ''' A new GUID on each call names the temporary decrypted copy, so each call works on a file of
    ''' its own.
    ''' </summary>
    Private GuidStr As String

    ''' <summary>
    ''' Returns True when the product may start. VersionCode receives the stored version.
    ''' IsAlreadyRegistered becomes True for a valid registration, or from the dialog's unlock
    ''' result when IsBeforeTrialEnd opens the unlock screen. IsBeforeTrialEnd also stops a launch
    ''' from being counted.
    ''' </summary>
    Public Function CheckRego(ByVal PSettingsINIFileName As String, ByVal AppPath As String, ByVal AppTitle As String, ByVal IsDemoVersion As Boolean, Optional ByRef VersionCode As String = "", Optional ByRef IsAlreadyRegistered As Boolean = False, Optional ByVal IsBeforeTrialEnd As Boolean = False) As Boolean
        Dim ProductIsReady As Boolean
        ' Marks the launch that exactly reaches the run maximum; below, it only selects the "no
        ' more access" wording.
        Dim MustDeleteDecryptedFile As Boolean = False

        Try

            gbAppPath = AppPath
            gbAppTitle = AppTitle
            gbIsDemoVersion = IsDemoVersion
            PSettingsINIPath = gbAppPath & "\" & PSettingsINIFileName

            GuidStr = System.Guid.NewGuid.ToString
            gbDecrypted_INIFilePath = Decrypted_FileDir & "\" & GuidStr & ".ini"

            ' If decryption fails, the call ends before anything is read; the Finally block still
            ' removes any temporary file that exists.
            If clsCommonMod.DecryptFile(PSettingsINIPath, gbDecrypted_INIFilePath) = False Then
                gbMsgBox = New frmMsgBox
                gbMsgBox.ShowMsgBox("File Not Found.", "Error in CheckRego")
                Return False
            End If

            If System.IO.File.Exists(gbDecrypted_INIFilePath) = False Then
                gbMsgBox = New frmMsgBox
                gbMsgBox.ShowMsgBox("Temporary File Not Found.", "Error in CheckRego")
                Return False
            End If

            ' Read before the registration check so callers receive the version even when the
            ' product is registered.
            VersionCode = gbINIAcc.INIRead(gbDecrypted_INIFilePath, "AppInfo", "Version", "")

            ' Nothing has been written to the temporary copy yet, so returning here without
            ' re-encrypting loses nothing.
            If IsRegistered() Then
                IsAlreadyRegistered = True
                Return True
            End If

            Dim DaysLeft As Integer
            Dim firstRun As Boolean = False
            ' An empty or non-numeric MAX makes Integer.Parse throw; the Catch then re-encrypts
            ' and returns False.
            Dim TotalDays As Integer = Integer.Parse(Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "MAX", "")))
            CheckDayTrial(DaysLeft, firstRun, TotalDays)

            ' On the first run, CheckDayTrial has just written StartDate, so the file is
            ' re-encrypted here to keep it, and the product starts with no limit check.
            If firstRun = True Then
                gbFullVerMSG = New frmMsgBox
                Dim ActionType As String
                Dim DemoMsg As String
                Dim TotalDaysLeftMsg As String
                If gbIsDemoVersion Then
                    ActionType = "downloading"
                    DemoMsg = " Evaluation Copy of"
                    TotalDaysLeftMsg = ""
                Else
                    ActionType = "purchasing"
                    DemoMsg = ""
                    TotalDaysLeftMsg = "Please register the product within " & TotalDays.ToString & " days."
                End If
                gbFullVerMSG.ShowMsgBox("Thank you for " & ActionType & DemoMsg & " " & gbAppTitle & ". You have launched the product for the first time." & vbCrLf & vbCrLf & TotalDaysLeftMsg, gbAppTitle)
                gbFullVerMSG = New frmMsgBox
                gbFullVerMSG.ShowMsgBox("We strive for a high level of customer service. " & vbCrLf & vbCrLf & "Please contact us should you encounter any problems whilst using this product. Our contact details are as follows" & vbCrLf & vbCrLf & "BRADANOR Technical Support:" & vbCrLf & "           Email - support@bradanor.example" & vbCrLf & "           Phone - 1300 555 010", gbAppTitle)
                ProductIsReady = True
                clsCommonMod.EncryptFile(gbDecrypted_INIFilePath, PSettingsINIPath)
                Return ProductIsReady
            End If

            ' Trial days are spent. Launch counting only starts from here, so the Runs keys stay
            ' empty during the day trial.
            If DaysLeft <= 0 Then

                gbRegoForm = New frmRegoForm
                If IsBeforeTrialEnd = False Then
                    Dim MaxRuns As Integer = Integer.Parse(Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "MAX", "")))
                    Dim strLastRunsUsed As String = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsUsed", ""))
                    Dim RunsUsed As Integer

                    ' With MAX 5, successive launches give RunsUsed 1 to 4 and RunsLeft 4 to 1.
                    ' The fifth launch reaches the maximum, giving RunsLeft 0 and setting the
                    ' flag. Any later launch keeps RunsUsed clamped at 5 and RunsLeft at 0.
                    If String.IsNullOrEmpty(strLastRunsUsed) Then
                        RunsUsed = 1
                        gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsUsed", RunsUsed.ToString)
                        gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsLeft", (MaxRuns - RunsUsed).ToString)
                    Else
                        RunsUsed = Integer.Parse(strLastRunsUsed) + 1
                        If RunsUsed < MaxRuns Then
                            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsUsed", RunsUsed.ToString)
                            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsLeft", (MaxRuns - RunsUsed).ToString)
                        ElseIf RunsUsed = MaxRuns Then
                            MustDeleteDecryptedFile = True
                            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsUsed", RunsUsed.ToString)
                            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsLeft", (MaxRuns - RunsUsed).ToString)
                        Else
                            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsUsed", MaxRuns.ToString)
                            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsLeft", "0")
                        End If
                    End If
                End If

                ' Copies the stored counters to the form as text for display.
                gbRegoForm.MaxDays = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "MAX", ""))
                gbRegoForm.DaysUsed = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "DaysUsed", ""))
                gbRegoForm.DaysLeft = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "DaysLeft", ""))
                gbRegoForm.MaxRuns = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "MAX", ""))
                gbRegoForm.RunsUsed = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsUsed", ""))
                gbRegoForm.RunsRemaining = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsLeft", ""))

                If gbIsDemoVersion Then
                    ' A stored ResetCode means the single reset was already used, so the demo gets
                    ' no second one. Otherwise reset is offered and the unlock group is disabled.
                    If Not String.IsNullOrEmpty(Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "RegoInfo", "ResetCode", ""))) Then
                        gbRegoForm.TopMsgInRegoScr = "You cannot extend the use of evaluation copy of the product any more."
                        gbRegoForm.DiableRegoScrGrpReset()
                        gbRegoForm.DiableGrpUnlockProgramAlreadyReset()
                    Else
                        gbRegoForm.TopMsgInRegoScr = "You may reset the trial period in order to extend the use of evaluation copy of the product."
                        gbRegoForm.DisableGrpUnlockProgram()
                        ' The quote number shown to the user is the drive-bound serial code from
                        ' which the reset and unlock codes are computed.
                        gbRegoForm.QuoteNumber = GenerateSerialCode(gbAppTitle)
                    End If

                    gbRegoForm.FrontScrBtnUnlockText = "Reset"
                    gbRegoForm.RegoScrGrpUnlockProgramText = "Reset Program"
                    gbRegoForm.DisableUnlockButtonInRegoScr()
                Else
                    gbRegoForm.DiableRegoScrGrpReset()
                    gbRegoForm.QuoteNumber = GenerateSerialCode(gbAppTitle)
                End If

                ' Re-read after the counting block so it reflects this launch's update.
                Dim RunsLeft As Integer = Integer.Parse(Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsLeft", "")))
                If gbIsDemoVersion Then
                    ' With runs remaining, OK lets the product start. This holds both in the demo
                    ' branch and in the full-version branch below.
                    If RunsLeft > 0 Then
                        Select Case gbRegoForm.ShowMsgBox("You need to purchase the product to continue to use it." & vbCrLf & "You will have " & RunsLeft.ToString & " more access(es) to the product after this use.")
                            Case Windows.Forms.DialogResult.OK
                                ProductIsReady = True
                            Case Else
                                ProductIsReady = False
                        End Select
                    ElseIf MustDeleteDecryptedFile Then
                        MustDeleteDecryptedFile = False
                        Select Case gbRegoForm.ShowMsgBox("You need to purchase the product to continue to use it." & vbCrLf & "You will have NO more access to the product after this use.")
                            Case Windows.Forms.DialogResult.OK
                                ProductIsReady = True
                            Case Else
                                ProductIsReady = False
                        End Select
                    Else
                        Select Case gbRegoForm.ShowMsgBox("You need to purchase the product to continue to use it." & vbCrLf & "You cannot access the product, unless you purchase.")
                            Case Windows.Forms.DialogResult.OK
                                ' IsJustReset is set by the reset handler while this dialog is
                                ' open.
                                If IsJustReset Then
                                    ProductIsReady = True
                                Else
                                    ProductIsReady = False
                                End If
                            Case Else
                                ProductIsReady = False
                        End Select
                    End If
                Else
                    If IsBeforeTrialEnd = False Then
                        If RunsLeft > 0 Then
                            Select Case gbRegoForm.ShowMsgBox("You need to unlock the product to continue to use it." & vbCrLf & "You will have " & RunsLeft.ToString & " more access(es) to the product after this use.")
                                Case Windows.Forms.DialogResult.OK
                                    ProductIsReady = True
                                Case Else
                                    ProductIsReady = False
                            End Select
                        ElseIf MustDeleteDecryptedFile Then
                            MustDeleteDecryptedFile = False
                            Select Case gbRegoForm.ShowMsgBox("You need to unlock the product to continue to use it." & vbCrLf & "You will have NO more access to the product after this use.")
                                Case Windows.Forms.DialogResult.OK
                                    ProductIsReady = True
                                Case Else
                                    ProductIsReady = False
                            End Select
                        Else
                            Select Case gbRegoForm.ShowMsgBox("You need to unlock the product to continue to use it." & vbCrLf & "You cannot access the product, unless you unlock.")
                                Case Windows.Forms.DialogResult.OK
                                    ' A full version may also start after a successful unlock
                                    ' entered in this dialog.
                                    If IsJustUnlocked Or IsJustReset Then
                                        ProductIsReady = True
                                    Else
                                        ProductIsReady = False
                                    End If
                                Case Else
                                    ProductIsReady = False
                            End Select
                        End If
                    Else
                        ' On an expired full version with IsBeforeTrialEnd, only the unlock screen
                        ' is shown and ProductIsReady stays False. An unlock is reported through
                        ' IsAlreadyRegistered.
                        gbRegoForm.BottomMsg = Integer.Parse(Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "DaysLeft", ""))) & " Days remaining for the trial period."
                        gbRegoForm.TopMsgInRegoScr = "Please, enter the unlock code below to unlock."
                        gbRegoForm.ShowMsgBox("If you would like to unlock the program now," & vbCrLf & "please, click [Unlock] button below.")
                        IsAlreadyRegistered = IsJustUnlocked
                    End If
                End If
            ElseIf IsBeforeTrialEnd Then
                ' The trial is still running, but the caller asked for the unlock screen.
                gbRegoForm = New frmRegoForm
                gbRegoForm.MaxDays = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "MAX", ""))
                gbRegoForm.DaysUsed = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "DaysUsed", ""))
                gbRegoForm.DaysLeft = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "DaysLeft", ""))
                Dim strDaysLeft As String = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Days", "DaysLeft", ""))
                gbRegoForm.MaxRuns = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "MAX", ""))
                ' Runs keys are written only after the days expire, so they are usually empty here
                ' and shown as 0.
                If String.IsNullOrEmpty(Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsUsed", ""))) Then
                    gbRegoForm.RunsUsed = "0"
                Else
                    gbRegoForm.RunsUsed = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsUsed", ""))
                End If
                If String.IsNullOrEmpty(Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsLeft", ""))) Then
                    gbRegoForm.RunsRemaining = "0"
                Else
                    gbRegoForm.RunsRemaining = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "Runs", "RunsLeft", ""))
                End If
                gbRegoForm.BottomMsg = strDaysLeft & " Days remaining for the trial period."
                gbRegoForm.TopMsgInRegoScr = "Please, enter the unlock code below to unlock."
                gbRegoForm.DiableRegoScrGrpReset()
                gbRegoForm.QuoteNumber = GenerateSerialCode(gbAppTitle)
                gbRegoForm.ShowMsgBox("If you would like to unlock the program before trial period ends," & vbCrLf & "please, click [Unlock] button below.")
                ' ProductIsReady is never set in this branch, so the call returns False; callers
                ' detect an unlock through IsAlreadyRegistered.
                IsAlreadyRegistered = IsJustUnlocked
            Else
                ' Trial days remain and no screen was requested, so the product starts without
                ' counting a launch.
                ProductIsReady = True
            End If

            ' Writes made above, and by the form's event handlers during the dialog, reach the
            ' settings file only through this re-encryption. It must run before the Finally block
            ' deletes the temporary copy.
            clsCommonMod.EncryptFile(gbDecrypted_INIFilePath, PSettingsINIPath)

            Return ProductIsReady

        Catch ex As Exception
            ProductIsReady = False
            gbMsgBox = New frmMsgBox
            gbMsgBox.ShowMsgBox(ex.Message, "Error in CheckRego")
            ' Re-encrypts so any keys written before the error are kept.
            clsCommonMod.EncryptFile(gbDecrypted_INIFilePath, PSettingsINIPath)
            Return ProductIsReady

        Finally

            ' Runs on every exit path, including the early Returns, so the decrypted copy is
            ' removed at the end of each call.
            If System.IO.File.Exists(gbDecrypted_INIFilePath) Then
                FileSystem.Kill(gbDecrypted_INIFilePath)
            End If

        End Try

    End Function

    ''' <summary>
    ''' A demo build is never registered. Otherwise the stored SerialNumbers value must equal
    ''' Version-Serial-Unlock rebuilt for this drive, the same form the unlock handler writes. A
    ''' settings file copied to a volume with a different serial number fails the match.
    ''' </summary>
    Private Function IsRegistered() As Boolean

        If gbIsDemoVersion Then
            Return False
        End If

        Dim IsRegoed As Boolean
        Dim ValidatedRegoCode As String
        ValidatedRegoCode = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "AppInfo", "Version", "")) & "-" & GenerateSerialCode(gbAppTitle) & "-" & GenerateUnlockCode(GenerateSerialCode(gbAppTitle))
        Dim RegoCodeFromFile As String
        RegoCodeFromFile = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "RegoInfo", "SerialNumbers", ""))
        If RegoCodeFromFile <> ValidatedRegoCode Then
            IsRegoed = False
        Else
            IsRegoed = True
        End If
        Return IsRegoed
    End Function

    ''' <summary>
    ''' Builds the drive-bound serial code: an abbreviation of the product name followed by the
    ''' decimal volume serial number. Returns an empty string when the volume query fails.
    ''' </summary>
    Private Function GenerateSerialCode(ByVal ProductName As String) As String
        Dim RetVal As Long
        Dim VolumeSerialNumber As Long
        Dim MaxComponentLen As Long
        Dim FileSystemFlags As Long
        Dim VolumeNameBuffer As StringBuilder = New StringBuilder(MAX_PATH)
        Dim FileSystemNameBuffer As StringBuilder = New StringBuilder(MAX_PATH)
        Dim SerialCode As String = ""
        Dim i As Integer
        Dim Skip As Boolean

        ' A character from A–Z or 1–9 is kept only when Skip is False, and keeping it sets Skip.
        ' Lowercase letters, spaces, '0' and punctuation clear Skip. A digit arriving while Skip
        ' is set clears it without being kept, and an uppercase letter arriving while Skip is set
        ' is dropped. Examples: "My App 2" gives "MA2", "ABC" gives "A", and "123" gives "13".
        For i = 1 To Len(ProductName)
            If Mid(ProductName, i, 1) = UCase(Mid(ProductName, i, 1)) Then
                If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789", Mid(ProductName, i, 1)) > 0 Then
                    If Mid(ProductName, i, 1) <> " " And Skip = False Then
                        SerialCode = SerialCode & Mid(ProductName, i, 1)
                        Skip = True
                    ElseIf InStr(LCase("ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789"), Mid(ProductName, i, 1)) > 0 Then
                        Skip = False
                    End If
                Else
                    Skip = False
                End If
            Else
                Skip = False
            End If
        Next i

        ' A UNC application path has no drive root, so the C: volume is queried instead. Otherwise
        ' the root is the path up to its first backslash, so D:\Apps\X gives D:\.
        If Left(gbAppPath, 2) = "\\" Then
            RetVal = GetVolumeInformation("C:\", VolumeNameBuffer, 256, VolumeSerialNumber, MaxComponentLen, FileSystemFlags, FileSystemNameBuffer, 256)
        Else
            RetVal = GetVolumeInformation(Left(gbAppPath, InStr(gbAppPath, "\")), VolumeNameBuffer, 256, VolumeSerialNumber, MaxComponentLen, FileSystemFlags, FileSystemNameBuffer, 256)
        End If

        ' A nonzero return means the query succeeded. For example, abbreviation "MA2" and volume
        ' serial 1234 give "MA21234".
        If RetVal > 0 Then
            GenerateSerialCode = SerialCode & VolumeSerialNumber.ToString
        Else
            GenerateSerialCode = ""
        End If

    End Function

    ''' <summary>
    ''' A weighted checksum of the serial code. Each character's code is multiplied by its 1-based
    ''' position and summed, then the sum is multiplied by the sum of the positions and returned as
    ''' text. Example "AB": 65*1 + 66*2 = 197, positions 1+2 = 3, result "591". The Object variables
    ''' start as Nothing, which late-bound arithmetic treats as zero.
    ''' </summary>
    Private Function GenerateUnlockCode(ByVal Scode As String) As String
        Dim Unlock As Object
        Dim i As Object
        Dim Total As Object

        For i = 1 To Len(Scode)
            Unlock = Unlock + (Asc(Mid(Scode, i, 1)) * i)
            Total = Total + i

        Next i

        GenerateUnlockCode = Unlock * Total

    End Function

    ''' <summary>
    ''' Computes whole days since StartDate and stores DaysUsed and DaysLeft in the temporary copy.
    ''' An empty StartDate marks the first run: today is stored and firstRun is set, so DaysLeft
    ''' equals totalDays. Example with totalDays 30: a start 10 days ago gives DaysUsed 10 and
    ''' DaysLeft 20. A start 31 days ago returns DaysLeft -1 to the caller but stores 30 and 0.
    ''' </summary>
    Private Sub CheckDayTrial(ByRef DaysLeft As Integer, ByRef firstRun As Boolean, ByVal totalDays As Integer)
        Dim LastRunDate As String = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "AppInfo", "StartDate", ""))
        If String.IsNullOrEmpty(LastRunDate) Then
            LastRunDate = Now.ToShortDateString
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "AppInfo", "StartDate", LastRunDate)
            firstRun = True
        End If
        ' The date is written and parsed in the current culture's short-date format, and
        ' TimeSpan.Days counts only whole elapsed days.
        Dim d As TimeSpan = Now.Subtract(DateTime.Parse(LastRunDate))
        DaysLeft = totalDays - d.Days
        If DaysLeft <= 0 Then
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Days", "DaysUsed", totalDays.ToString)
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Days", "DaysLeft", "0")
        Else
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Days", "DaysUsed", d.Days.ToString)
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Days", "DaysLeft", DaysLeft.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Creates the INI accessor that every read and write in this class uses, so it exists before
    ''' CheckRego runs.
    ''' </summary>
    Public Sub New()
        gbINIAcc = New INIAccess
        IsJustUnlocked = False
        IsJustReset = False
    End Sub

    ''' <summary>
    ''' On a match, the day trial restarts from today and all counters are cleared, so a later
    ''' expiry counts launches from 1 again. Storing the code is what blocks a second reset in
    ''' CheckRego's demo branch. The new StartDate takes effect from the next CheckRego call.
    ''' </summary>
    Private Sub gbRegoForm_ResetCode_Submitted(ByVal ResetCodeSubmitted As String) Handles gbRegoForm.ResetCode_Submitted
        Dim correctResetCode As String = GenerateResetCode()
        If ResetCodeSubmitted = correctResetCode Then
            Dim currentdate As String = Now.ToShortDateString
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "AppInfo", "StartDate", currentdate)
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Days", "DaysUsed", "")
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Days", "DaysLeft", "")
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsUsed", "")
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "Runs", "RunsLeft", "")
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "RegoInfo", "ResetCode", correctResetCode)
            gbRegoForm.BottomMsg = "Congratulations!" & vbCrLf & "The product has been successfully reset."
            IsJustReset = True
            gbRegoForm.UnlockButtonEnabled = False
        Else
            gbRegoForm.BottomMsg = "Sorry!" & vbCrLf & "Incorrect Reset Code. Please, Try Again."
        End If
    End Sub

    ''' <summary>
    ''' On a match, stores Version-Serial-Unlock in exactly the form IsRegistered rebuilds, so later
    ''' calls report the product as registered on this drive.
    ''' </summary>
    Private Sub gbRegoForm_UnlockCode_Submitted(ByVal UnlockCodeSubmitted As String) Handles gbRegoForm.UnlockCode_Submitted
        Dim correctUnlockCode As String = GenerateUnlockCode(GenerateSerialCode(gbAppTitle))
        If UnlockCodeSubmitted = correctUnlockCode Then
            Dim currentlyStoredSerialNumbers As String
            currentlyStoredSerialNumbers = Trim(gbINIAcc.INIRead(gbDecrypted_INIFilePath, "AppInfo", "Version", "")) & _
                                           "-" & GenerateSerialCode(gbAppTitle) & "-" & correctUnlockCode
            gbINIAcc.INIWrite(gbDecrypted_INIFilePath, "RegoInfo", "SerialNumbers", currentlyStoredSerialNumbers)
            gbRegoForm.BottomMsg = "Congratulations!" & vbCrLf & "The product has been successfully unlocked."
            IsJustUnlocked = True
            gbRegoForm.UnlockButtonEnabled = False
        Else
            gbRegoForm.BottomMsg = "Sorry!" & vbCrLf & "Incorrect Unlock Code. Please, Try Again."
        End If
    End Sub

    ''' <summary>
    ''' Builds the reset code from the title length, letters of the title and the last five
    ''' characters of the serial code. Any exception along the way returns a fixed fallback code
    ''' instead.
    ''' </summary>
    Private Function GenerateResetCode() As String
        Try
            Dim ResetCode As String
            Dim i As Integer
            Dim tmpA As String
            Dim tmpB As String
            Dim tmpC As String
            Dim tmpD As String
            Dim j As Integer

            ResetCode = Len(gbAppTitle) * 2
            ' When the uppercased title contains a fixed name, letters are taken from the first
            ' A–Z character at or after four characters past the start of the match; otherwise
            ' from the start of the title. If no letter follows, Asc on an empty string throws and
            ' the fallback is returned.
            i = InStr(UCase(gbAppTitle), "BRADANOR", CompareMethod.Binary)
            If i > 0 Then
                j = i + 4
                Do Until Asc(UCase(Mid(gbAppTitle, j, 1))) >= 65 And Asc(UCase(Mid(gbAppTitle, j, 1))) <= 90
                    j = j + 1
                Loop
            Else
                j = 1
            End If
            ResetCode = ResetCode & UCase(Mid(gbAppTitle, j, 1))
            ResetCode = ResetCode & UCase(Mid(gbAppTitle, j + 2, 1))
            tmpA = Right(GenerateSerialCode(gbAppTitle), 5)
            tmpB = Right(tmpA, 2)
            tmpC = Left(tmpA, 2)
            ' Only the first two characters of ResetCode survive here; for a title of 5 to 49
            ' characters, these are the digits of the doubled length. Example: a 12-character
            ' title and a serial ending "67890" give tmpD "24R", "99" from tmpB "90", and 67 * 33
            ' = 2211 from tmpC, for a result of "24R992211F".
            tmpD = Left(ResetCode, 2) & "R"
            ResetCode = tmpD & Left(tmpB, 1) & Left(tmpB, 1) & Right(CDbl(tmpC) * 33, 5) & "F"
            Return ResetCode
        Catch ex As Exception
            Return "RF4782ER"
        End Try
    End Function

End Class
