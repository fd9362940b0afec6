Imports SubSystems.TE

''' <summary>
''' Globals that the forms use without a home of their own: the VB6 colour values that style files
''' store, the setting that says what an inserted break is for, and the old start-up read of the
''' product settings file.
''' </summary>
Public Module modGlobalVariables

    ''' <summary>
    ''' VB6 colour values as the style settings store them: BGR numbers, and a system-colour
    ''' constant for the default button text colour.
    ''' </summary>
    Public Const vbBlack As Integer = &H0
    Public Const vbBlue As Integer = &HFF0000
    Public Const vbButtonText As Integer = &H80000012

    Public Enum What_Comments2Notes_Prefix
        Sec
    End Enum

    ''' <summary>
    ''' What the next break inserted with SectionInsertion stands for; clsRTF sets Sec before it
    ''' appends sample text that needs its own section.
    ''' </summary>
    Public Comments2NotesPrefix As What_Comments2Notes_Prefix

End Module

Public Module modCustomFunctions

    ''' <summary>
    ''' Starts a new section at the caret of the given editor; False when the editor refuses.
    ''' </summary>
    Public Function SectionInsertion(ByVal TernInst As Tern) As Boolean
        Try
            TernInst.TerSectBreak(True)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Old (trial) start-up path, SplashScreen.Timer1_Tick: stores a version code handed over in
    ''' Rubbish.ini, then reads the version code, the year version and the date of the last update
    ''' check from a decrypted copy of the product settings file. False when the file cannot be read.
    ''' </summary>
    Public Function GetSetAppInfoInINI(ByVal strVer As String, ByRef LastUpdateCheck As Date) As Boolean
        Dim TmpINIPath As String = Decrypted_FileDir & "\" & Guid.NewGuid.ToString() & ".ini"
        Try
            If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & PSettingsINIFileName, TmpINIPath) Then Return False
            If Not String.IsNullOrEmpty(strVer) Then
                INIAcc.INIWrite(TmpINIPath, "AppInfo", "Version", strVer)
                If Not clsCommonMod.EncryptFile(TmpINIPath, Application.StartupPath & "\" & PSettingsINIFileName) Then Return False
            End If
            MyAppInfo.AppTitle = My.Application.Info.Title
            MyAppInfo.VersionCode = Trim(INIAcc.INIRead(TmpINIPath, "AppInfo", "Version", ""))
            MyAppInfo.YearVersion = Trim(INIAcc.INIRead(TmpINIPath, "etc", "Year Version", ""))
            Dim CheckDay As String = INIAcc.INIRead(TmpINIPath, "Update Info", "Update Check Day", "")
            Dim CheckMonth As String = INIAcc.INIRead(TmpINIPath, "Update Info", "Update Check Month", "")
            Dim CheckYear As String = INIAcc.INIRead(TmpINIPath, "Update Info", "Update Check Year", "")
            If IsNumeric(CheckDay) And IsNumeric(CheckMonth) And IsNumeric(CheckYear) Then
                LastUpdateCheck = New Date(CInt(CheckYear), CInt(CheckMonth), CInt(CheckDay))
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            If System.IO.File.Exists(TmpINIPath) Then Kill(TmpINIPath)
        End Try
    End Function

End Module
