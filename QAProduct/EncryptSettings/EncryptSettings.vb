''' <summary>
''' Build step of QA: encrypts a plain-text settings file (src\Settings\*.ini) into the output
''' folder the way the program reads it, with clsCommonMod.EncryptFile.
''' Usage: EncryptSettings.exe PlainFile EncryptedFile
''' </summary>
Module EncryptSettings

    Function Main(ByVal args() As String) As Integer
        If args.Length = 2 AndAlso PiracyDotNET.clsCommonMod.EncryptFile(args(0), args(1)) Then Return 0
        Console.Error.WriteLine("EncryptSettings: could not encrypt " & String.Join(" to ", args))
        Return 1
    End Function

End Module
