''' <summary>
''' Globals visible to the whole assembly. Only Decrypted_FileDir gets a value here: the current
''' user's temporary folder.
''' </summary>
Module ModCommon

    Public gbAppPath As String
    Public gbAppTitle As String
    Public gbIsDemoVersion As Boolean
    Public Decrypted_FileDir As String = _
    My.Computer.FileSystem.SpecialDirectories.Temp
    Public gbMsgBox As PiracyDotNET.frmMsgBox
    Public gbFullVerMSG As PiracyDotNET.frmMsgBox
    Public gbINIAcc As INIAccess
    Public gbDecrypted_INIFilePath As String
End Module
