Imports System.Diagnostics

''' <summary>
''' Starting the program: QA.exe's own Main in a fresh copy of its folder, through the splash, the
''' activation check of a fresh evaluation, the company details asked on the first start and the
''' User Guide shown at start, up to the New/Open dialog (StartLauncher answers the screens).
''' </summary>
<Collection("UI")>
Public Class StartChainTests

    <Fact>
    Public Sub FirstStartAsksForTheCompanyShowsTheUserGuideThenOffersNewOrOpen()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "QA-start-" & Guid.NewGuid().ToString())
        Dim programDir As String = Path.GetDirectoryName(GetType(StartChainTests).Assembly.Location)
        For Each f As String In Directory.GetFiles(programDir, "*", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(dir, f.Substring(programDir.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
        Dim start As New ProcessStartInfo("mono", "StartLauncher.exe") With {
            .WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using launcher As Process = Process.Start(start)
            Dim reading As Task(Of String) = launcher.StandardOutput.ReadToEndAsync()
            If Not launcher.WaitForExit(180000) Then launcher.Kill()
            Dim output As String = reading.Result
            Assert.DoesNotContain("failed", output)
            Assert.Contains("product: QA", output)
            Assert.Contains("reached: company details", output)
            Assert.Contains("reached: user guide", output)
            Assert.Contains("reached: new or open", output)
        End Using
        Dim company As New QAProduct.clsDatabase(Path.Combine(dir, "Global.ini"), "", "")
        Assert.Equal("Test ClientCompName", company.ExecuteReader("SELECT * FROM CompanyDetails").Rows(0)("BusiEntityName").ToString())
    End Sub

End Class
