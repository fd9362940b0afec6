' Each test writes its own encrypted settings file through clsCommonMod.EncryptFile and runs
' Piracy.CheckRego against it with a DialogDriver that holds one answer per expected dialog. It
' then decrypts the file to check what CheckRego wrote back. The CheckRego helper asserts that the
' driver met no errors and used every answer, so an expected dialog that fails to appear fails the
' test. The last two tests check the encryption round trip and the INI reader and writer on their
' own.
Imports System.Windows.Forms
Imports PiracyDotNET

''' <summary>
''' The trial library's jobs through Piracy.CheckRego on an encrypted settings file in a folder of
''' the test's own, with the dialogs it opens answered by a DialogDriver.
''' </summary>
<Collection("UI")>
Public Class TrialLibraryTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own folder.
    ''' </summary>
    Private ReadOnly appDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private Const SettingsName As String = "PSettings_QA.ini"

    ''' <summary>
    ''' The plain file is written, encrypted under the settings name and deleted, so only the
    ''' encrypted form stays; an empty startDate is the first-run case, and the limits are 30 days
    ''' and 3 runs.
    ''' </summary>
    Private Sub WriteSettings(startDate As String, Optional runsUsed As String = "")
        Directory.CreateDirectory(appDir)
        Dim plain As String = Path.Combine(appDir, "plain.ini")
        File.WriteAllText(plain, String.Join(vbCrLf, "[AppInfo]", "Version=QA10", "StartDate=" & startDate,
                                             "[Days]", "MAX=30", "DaysUsed=", "DaysLeft=",
                                             "[Runs]", "MAX=3", "RunsUsed=" & runsUsed, "RunsLeft=",
                                             "[RegoInfo]", "SerialNumbers=", "ResetCode="))
        clsCommonMod.EncryptFile(plain, Path.Combine(appDir, SettingsName))
        File.Delete(plain)
    End Sub

    Private Function ReadSetting(section As String, key As String) As String
        ' Every call decrypts the whole file into read.ini, overwriting the last copy, and fails
        ' the test if decryption fails; a missing key reads as "".
        Dim plain As String = Path.Combine(appDir, "read.ini")
        Assert.True(clsCommonMod.DecryptFile(Path.Combine(appDir, SettingsName), plain))
        Return New INIAccess().INIRead(plain, section, key, "")
    End Function

    Private Function CheckRego(demo As Boolean, driver As DialogDriver) As Boolean
        ' The driver is disposed when CheckRego ends, whether the asserts pass or not.
        Using driver
            Dim ready As Boolean = New Piracy().CheckRego(SettingsName, appDir, "QA Plan Writer", demo)
            Assert.Empty(driver.Errors)
            ' Zero steps left means that each queued answer was used by a dialog.
            Assert.Equal(0, driver.StepsLeft)
            Return ready
        End Using
    End Function

    Private Shared Function ExpiredDate() As String
        ' 40 days back is past the 30-day limit; ToShortDateString follows the current culture,
        ' the same format the first-run test compares against.
        Return Now.AddDays(-40).ToShortDateString()
    End Function

    <Fact>
    Public Sub FirstRunShowsTheWelcomeAndWritesTheStartDate()
        WriteSettings("")
        Dim messages As New List(Of String)
        ' The same answer serves both dialogs, recording lblMSG and then pressing OK; the first
        ' message recorded is the welcome.
        Dim readOk As Action(Of Form) = Sub(f)
                                            messages.Add(DialogDriver.Find(Of Label)(f, "lblMSG").Text)
                                            DialogDriver.Click("btnOK")(f)
                                        End Sub
        Assert.True(CheckRego(False, New DialogDriver(readOk, readOk)))
        Assert.Contains("launched the product for the first time", messages(0))
        Assert.Contains("within 30 days", messages(0))
        ' The start date becomes today, with all 30 days left.
        Assert.Equal(Now.ToShortDateString(), ReadSetting("AppInfo", "StartDate"))
        Assert.Equal("30", ReadSetting("Days", "DaysLeft"))
    End Sub

    <Fact>
    Public Sub WithinTheTrialNoDialogIsShown()
        ' Ten days into thirty gives DaysUsed 10 and DaysLeft 20, with no dialog queued.
        WriteSettings(Now.AddDays(-10).ToShortDateString())
        Assert.True(CheckRego(False, New DialogDriver()))
        Assert.Equal("10", ReadSetting("Days", "DaysUsed"))
        Assert.Equal("20", ReadSetting("Days", "DaysLeft"))
    End Sub

    <Fact>
    Public Sub AfterTheTrialEachRunIsCountedUntilNoneAreLeft()
        ' RunsUsed 1 becomes 2 with this run, leaving 3 - 2 = 1, which the top message reports;
        ' the days left stay at 0.
        WriteSettings(ExpiredDate(), "1")
        Dim topMsg As String = Nothing
        Assert.True(CheckRego(False, New DialogDriver(Sub(f)
                                                          topMsg = DialogDriver.Find(Of Label)(f, "lblTopMsg").Text
                                                          DialogDriver.Click("btnOK")(f)
                                                      End Sub)))
        Assert.Contains("1 more access(es)", topMsg)
        Assert.Equal("2", ReadSetting("Runs", "RunsUsed"))
        Assert.Equal("0", ReadSetting("Days", "DaysLeft"))

        ' With all 3 runs used, CheckRego returns False after one OK, and RunsLeft reads 0.
        WriteSettings(ExpiredDate(), "3")
        Assert.False(CheckRego(False, New DialogDriver(DialogDriver.Click("btnOK"))))
        Assert.Equal("0", ReadSetting("Runs", "RunsLeft"))
    End Sub

    <Fact>
    Public Sub AWrongUnlockCodeIsRefused()
        WriteSettings(ExpiredDate(), "3")
        Dim bottomMsg As String = Nothing
        Assert.False(CheckRego(False, New DialogDriver(Sub(f)
                                                           ' Both screens are looked up in the same dialog;
                                                           ' btnUnlock on the front screen brings up the rego
                                                           ' screen, whose quote number must already be filled
                                                           ' in.
                                                           Dim front As Control = f.Controls.Find("FrontScr1", True).First()
                                                           Dim rego As Control = f.Controls.Find("RegoScr1", True).First()
                                                           DialogDriver.Find(Of Button)(front, "btnUnlock").PerformClick()
                                                           Assert.False(String.IsNullOrEmpty(DialogDriver.Find(Of TextBox)(rego, "txtQuoteNumber").Text))
                                                           ' After this unlock code, the refusal shows on the
                                                           ' front screen and no serial number is stored.
                                                           DialogDriver.Find(Of TextBox)(rego, "txtUnlockCode").Text = "123456"
                                                           DialogDriver.Find(Of Button)(rego, "btnUnlock").PerformClick()
                                                           bottomMsg = DialogDriver.Find(Of Label)(front, "lblBottomMsg").Text
                                                           DialogDriver.Find(Of Button)(front, "btnOK").PerformClick()
                                                       End Sub)))
        Assert.Contains("Incorrect Unlock Code", bottomMsg)
        Assert.Equal("", ReadSetting("RegoInfo", "SerialNumbers"))
    End Sub

    <Fact>
    Public Sub AWrongResetCodeIsRefused()
        WriteSettings(ExpiredDate(), "3")
        Dim bottomMsg As String = Nothing
        ' With demo True, the reset code is refused in the same way and ResetCode stays empty.
        Assert.False(CheckRego(True, New DialogDriver(Sub(f)
                                                          Dim front As Control = f.Controls.Find("FrontScr1", True).First()
                                                          Dim rego As Control = f.Controls.Find("RegoScr1", True).First()
                                                          DialogDriver.Find(Of Button)(front, "btnUnlock").PerformClick()
                                                          DialogDriver.Find(Of TextBox)(rego, "txtReset").Text = "RF4782ER"
                                                          DialogDriver.Find(Of Button)(rego, "btnReset").PerformClick()
                                                          bottomMsg = DialogDriver.Find(Of Label)(front, "lblBottomMsg").Text
                                                          DialogDriver.Find(Of Button)(front, "btnOK").PerformClick()
                                                      End Sub)))
        Assert.Contains("Incorrect Reset Code", bottomMsg)
        Assert.Equal("", ReadSetting("RegoInfo", "ResetCode"))
    End Sub

    <Fact>
    Public Sub EncryptThenDecryptGivesTheOriginal()
        Directory.CreateDirectory(appDir)
        Dim plain As String = Path.Combine(appDir, "p.ini"), enc As String = Path.Combine(appDir, "e.ini"), dec As String = Path.Combine(appDir, "d.ini")
        File.WriteAllText(plain, "[AppInfo]" & vbCrLf & "Version=1")
        Assert.True(clsCommonMod.EncryptFile(plain, enc))
        ' The encrypted file shows none of the plain text.
        Assert.DoesNotContain("Version", File.ReadAllText(enc))
        Assert.True(clsCommonMod.DecryptFile(enc, dec))
        Assert.Equal(File.ReadAllBytes(plain), File.ReadAllBytes(dec))
        ' Decrypting a file that was never encrypted returns False.
        Assert.False(clsCommonMod.DecryptFile(plain, dec))
    End Sub

    <Fact>
    Public Sub IniReadAndWriteFollowTheProfileRules()
        Directory.CreateDirectory(appDir)
        Dim ini As String = Path.Combine(appDir, "s.ini")
        Dim acc As New INIAccess()
        ' Reading from a file that doesn't exist yet gives the default.
        Assert.Equal("none", acc.INIRead(ini, "Days", "MAX", "none"))
        acc.INIWrite(ini, "Days", "MAX", "30")
        acc.INIWrite(ini, "Runs", "MAX", "3")
        ' Section and key names match without regard to case: "days" writes into [Days] and "max"
        ' overwrites MAX, so "DAYS"/"Max" reads 31.
        acc.INIWrite(ini, "days", "DaysUsed", "4")
        acc.INIWrite(ini, "Days", "max", "31")
        Assert.Equal("31", acc.INIRead(ini, "DAYS", "Max", ""))
        Assert.Equal("4", acc.INIRead(ini, "Days", "DaysUsed", ""))
        Assert.Equal("3", acc.INIRead(ini, "Runs", "MAX", ""))
        ' A key is found only in its own section.
        Assert.Equal("", acc.INIRead(ini, "Runs", "DaysUsed", ""))
        ' Only two section headers, [Days] and [Runs], are in the file, so no duplicate section
        ' was made.
        Assert.Equal(2, File.ReadAllLines(ini).Count(Function(l) l.StartsWith("[")))
    End Sub

End Class
