' Each test builds its own temp folder holding the shipped QA settings file, changed by
' section/key/value triples and then encrypted. It loads clsActivation from that folder and checks
' the status CheckActivationStatus returns for a fresh evaluation, for the last valid day and the
' first expired day, for a stored product key, and for Product Activation. The double check runs
' on a worker thread, so it is turned into a blocking call by waiting on its completion event.
' Message boxes are answered through a DialogDriver that reads their text by reflection, and
' Dispose removes the folder after every test.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports BRADANOR_Product_Activation
Imports PiracyDotNET
Imports Xunit

''' <summary>
''' The licence check of every start (SplashScreen.Timer2_Tick, MDIParent1.Timer1_Tick/Timer4_Tick)
''' and of Help > Product Activation (MDIParent1.Timer5_Tick), on the settings file the build ships.
''' Timer1 ends the program on NotValid, double-checks OK/OKAfterEvaluation and starts it on any
''' other status; the double check ends it unless the server answers Activated. NotValid is told in
''' a message box, which a DialogDriver answers.
''' </summary>
<Collection("UI")>
Public Class ActivationTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID per instance, and xUnit makes one instance per test, so tests never share
    ''' settings files. Every test calls Install, which creates the folder, so it exists when
    ''' Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), "QA.Tests." & Guid.NewGuid.ToString)

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Folder, True)
    End Sub

    ' Installs the shipped NPSettings_QA.ini, encrypted as the build does, with the given values set.
    Private Function Install(ParamArray SectionKeyValues() As String) As clsActivation
        Directory.CreateDirectory(m_Folder)
        Dim PlainFile As String = Path.Combine(m_Folder, "plain.ini")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings", "NPSettings_QA.ini"), PlainFile)
        ' The arguments are read as triples (section, key, value), so Install("Evaluation", "Start
        ' Date", x) makes one INIWrite; a count that is not a multiple of three throws
        ' IndexOutOfRangeException on the missing element.
        For i As Integer = 0 To SectionKeyValues.Length - 1 Step 3
            Dim INIAcc As New INIAccess
            INIAcc.INIWrite(PlainFile, SectionKeyValues(i), SectionKeyValues(i + 1), SectionKeyValues(i + 2))
        Next
        ' The encrypted copy takes the name clsActivation is given below, and the plain copy is
        ' deleted, so only the encrypted form is left in the folder.
        Assert.True(clsCommonMod.EncryptFile(PlainFile, Path.Combine(m_Folder, "NPSettings_QA.ini")))
        File.Delete(PlainFile)
        Dim Activation As New clsActivation(m_Folder, "NPSettings_QA.ini")
        ' Asserted so that a settings file that fails to load stops the test here rather than in a
        ' later status check.
        Assert.True(Activation.InitializeProductInfo(New Label))
        Return Activation
    End Function

    Private Shared Function DaysAgo(ByVal Days As Integer) As String
        ' Gives the date in the same yyyy-MM-dd form the Start Date key is compared against below;
        ' DaysAgo(0) is today.
        Return Date.Today.AddDays(-Days).ToString("yyyy-MM-dd")
    End Function

    ' Waits for DblCheckActStatusComplete, raised on the double check's worker thread.
    Private Shared Function DoubleCheck(ByVal Activation As clsActivation, ByRef rtnMsg As String) As clsActivation.ActivationResultStatus
        ' This start value is never returned, because a timeout fails the WaitOne assertion first.
        Dim Result As clsActivation.ActivationResultStatus = clsActivation.ActivationResultStatus.Activated
        Dim Message As String = Nothing
        Dim Done As New ManualResetEvent(False)
        ' The handler is attached before the check starts, so a result raised quickly on the
        ' worker thread is not missed; Done releases the waiting test thread.
        AddHandler Activation.DblCheckActStatusComplete, Sub(ActivationResult, Msg)
                                                             Result = ActivationResult
                                                             Message = Msg
                                                             Done.Set()
                                                         End Sub
        Activation.DblCheckActivationStatus()
        ' Bounds the wait at ten seconds, so a double check that never reports fails the test
        ' instead of hanging it.
        Assert.True(Done.WaitOne(10000))
        rtnMsg = Message
        Return Result
    End Function

    <Fact>
    Public Sub FreshEvaluationStartsAndKeepsItsStartDate()
        Dim Activation As clsActivation = Install()
        Assert.Equal("QA", Activation.MyProdInfo.ProductTitle)
        Assert.False(Activation.MyProdInfo.IsDemoVersion)

        Assert.Equal(clsActivation.ActivationResultStatus.NeedsActivation, Activation.CheckActivationStatus(False))

        ' The file is decrypted only long enough to read the start date, then encrypted again, so
        ' the folder is left as the program expects it.
        Assert.True(Activation.PSettingsINI.DecryptPSINI())
        Dim StartDate As String = Activation.PSettingsINI.ReadValue("Evaluation", "Start Date")
        Activation.PSettingsINI.EncryptPSINI(False)
        Assert.Equal(DaysAgo(0), StartDate)
    End Sub

    <Fact>
    Public Sub LastDayOfEvaluationStarts()
        ' Boundary pair with the next test: a start EvaluationDays - 1 days ago still runs as an
        ' evaluation, and one exactly EvaluationDays ago is NotValid.
        Dim Activation As clsActivation = Install("Evaluation", "Start Date", DaysAgo(clsActivation.EvaluationDays - 1))
        Assert.Equal(clsActivation.ActivationResultStatus.NeedsActivation, Activation.CheckActivationStatus(False))
    End Sub

    <Fact>
    Public Sub EvaluationPastItsPeriodSaysWhyAndEnds()
        Dim Activation As clsActivation = Install("Evaluation", "Start Date", DaysAgo(clsActivation.EvaluationDays))
        Dim Told As String = Nothing
        Using Driver As New DialogDriver(Sub(Box)
                                             ' The box keeps its text in the private field
                                             ' msgbox_text, and closing the box lets
                                             ' CheckActivationStatus return.
                                             Told = CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                                             Box.Close()
                                         End Sub)
            Assert.Equal(clsActivation.ActivationResultStatus.NotValid, Activation.CheckActivationStatus(False))
            ' No steps left means the box was shown and answered during the check.
            Assert.Equal(0, Driver.StepsLeft)
        End Using
        Assert.Equal("The evaluation period of QA is over and this copy has not been activated.", Told)
    End Sub

    <Fact>
    Public Sub StoredProductKeyEndsWhenTheServerRefusesTheDoubleCheck()
        Dim Activation As clsActivation = Install("Evaluation", "Start Date", DaysAgo(1), "Activation", "Product Key", "ANY-KEY")
        Assert.Equal(clsActivation.ActivationResultStatus.OK, Activation.CheckActivationStatus(False))

        Dim rtnMsg As String = Nothing
        Assert.Equal(clsActivation.ActivationResultStatus.NotValid, DoubleCheck(Activation, rtnMsg))
        Assert.False(String.IsNullOrEmpty(rtnMsg))
    End Sub

    <Fact>
    Public Sub ProductActivationIsRefusedAndEndsTheProgram()
        Dim Activation As clsActivation = Install()
        Activation.CheckActivationStatus(False)

        ' Product Activation (True) on a fresh evaluation still reports NeedsActivation; it is the
        ' double check that refuses and ends the program.
        Assert.Equal(clsActivation.ActivationResultStatus.NeedsActivation, Activation.CheckActivationStatus(True))
        Dim rtnMsg As String = Nothing
        Assert.Equal(clsActivation.ActivationResultStatus.NotValid, DoubleCheck(Activation, rtnMsg))
        Assert.False(String.IsNullOrEmpty(rtnMsg))
        ' The refusal must not leave the stored status at Activated.
        Assert.NotEqual(clsActivation.ActivationResultStatus.Activated, Activation.CurActivationStatus)
    End Sub

End Class
