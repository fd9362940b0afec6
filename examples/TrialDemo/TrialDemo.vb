''' <summary>
''' Starts the trial library the way a product does: CheckRego on the encrypted settings file beside
''' the program. On the first run (or with a plain settings file given as the argument) the plain
''' file is encrypted into place with clsCommonMod.EncryptFile first.
''' </summary>
Module TrialDemo

    Sub Main(ByVal args As String())
        Dim settings As String = Path.Combine(Application.StartupPath, "PSettings_QA.ini")
        If args.Length > 0 Then
            PiracyDotNET.clsCommonMod.EncryptFile(args(0), settings)
        ElseIf Not File.Exists(settings) Then
            PiracyDotNET.clsCommonMod.EncryptFile(Path.Combine(Application.StartupPath, "PSettings_QA.plain.ini"), settings)
        End If
        Dim ready As Boolean = New PiracyDotNET.Piracy().CheckRego("PSettings_QA.ini", Application.StartupPath, "QA Plan Writer", False)
        MessageBox.Show(If(ready, "CheckRego: the product may start.", "CheckRego: the product may not start."), "Trial library example")
    End Sub

End Module
