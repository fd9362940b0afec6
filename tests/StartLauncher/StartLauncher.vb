Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' Runs QA.exe's own Main the way a user starts it, and answers the first-start screens like a
''' user: QA.exe runs in an application domain of its own (so it is the entry assembly that picks
''' the product) inside this process (so this folder, a copy of the program's folder, is its
''' StartupPath). A Probe in that domain finds the program's forms and clicks and types on their UI
''' thread. Each step prints a line for the test to read. The launcher then ends its process at once:
''' an orderly exit would abort the program's thread, which Main answers with a message box.
''' Usage: StartLauncher.exe (run from the copy of the program's folder).
''' </summary>
Module StartLauncher

    Sub Main()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim setup As New AppDomainSetup With {.ApplicationBase = dir, .ConfigurationFile = Path.Combine(dir, "QA.exe.config")}
        Dim domain As AppDomain = AppDomain.CreateDomain("QA", Nothing, setup)
        Dim probe As Probe = CType(domain.CreateInstanceFromAndUnwrap(GetType(Probe).Assembly.Location, GetType(Probe).FullName), Probe)
        Dim program As New Thread(Sub()
                                      Try
                                          domain.ExecuteAssembly(Path.Combine(dir, "QA.exe"))
                                      Catch ex As Exception
                                          Console.WriteLine("program failed: " & ex.ToString())
                                      End Try
                                  End Sub)
        program.SetApartmentState(ApartmentState.STA)
        program.IsBackground = True
        program.Start()
        Try
            Reached("splash", probe.WaitForEnabled("SplashScreen", "OKButton") AndAlso probe.Text("SplashScreen", "OKButton") = "OK")
            Console.WriteLine("product: " & probe.Text("SplashScreen", "ProdNameLabel"))
            probe.Click("SplashScreen", "OKButton")
            Reached("company details", probe.WaitForEnabled("frmClientDetails", "btnOK"))
            For Each box In {"ClientCompNameTextBox", "ClientCompNameShortTextBox", "SalutationTextBox", "FirstNameTextBox", "LastNameTextBox"}
                probe.SetText("frmClientDetails", box, "Test " & box.Replace("TextBox", ""))
            Next
            probe.Click("frmClientDetails", "btnOK")
            Reached("user guide", probe.WaitForEnabled("frmUserGuide", "OKButton"))
            probe.Click("frmUserGuide", "OKButton")
            Reached("new or open", probe.WaitForEnabled("frmNewOpen", Nothing))
            Console.WriteLine("main window: " & probe.Text("MDIParent1", Nothing))
        Catch ex As Exception
            Console.WriteLine("failed: " & ex.Message)
            Console.WriteLine("open forms: " & probe.OpenForms())
        End Try
        Console.Out.Flush()
        Process.GetCurrentProcess().Kill()
    End Sub

    Private Sub Reached(ByVal name As String, ByVal met As Boolean)
        If Not met Then Throw New Exception(name & " was not reached")
        Console.WriteLine("reached: " & name)
    End Sub

End Module

''' <summary>
''' Lives in the program's application domain: finds its open forms by name and acts on them on
''' their UI thread.
''' </summary>
Public Class Probe
    Inherits MarshalByRefObject

    Private Function FindForm(ByVal formName As String) As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = formName AndAlso f.Visible)
    End Function

    Private Function FindControl(ByVal formName As String, ByVal controlName As String) As Control
        Dim f As Form = FindForm(formName)
        If f Is Nothing OrElse controlName Is Nothing Then Return f
        Return f.Controls.Find(controlName, True).FirstOrDefault()
    End Function

    Private Function OnUi(Of T)(ByVal c As Control, ByVal work As Func(Of T)) As T
        Return CType(c.Invoke(work), T)
    End Function

    ''' <summary>Waits up to a minute for the form (and the control, if named) to be shown and enabled.</summary>
    Public Function WaitForEnabled(ByVal formName As String, ByVal controlName As String) As Boolean
        Dim until As Date = Now.AddSeconds(60)
        While Now < until
            Dim c As Control = FindControl(formName, controlName)
            If c IsNot Nothing AndAlso OnUi(c, Function() c.Enabled AndAlso c.Visible) Then Return True
            Thread.Sleep(200)
        End While
        Return False
    End Function

    Public Function Text(ByVal formName As String, ByVal controlName As String) As String
        Dim c As Control = FindControl(formName, controlName)
        Return OnUi(c, Function() c.Text)
    End Function

    Public Sub SetText(ByVal formName As String, ByVal controlName As String, ByVal value As String)
        Dim c As Control = FindControl(formName, controlName)
        OnUi(c, Function() As Boolean
                    c.Text = value
                    Return True
                End Function)
    End Sub

    ''' <summary>Clicks the button without waiting for what the click opens.</summary>
    Public Sub Click(ByVal formName As String, ByVal controlName As String)
        Dim b As Button = CType(FindControl(formName, controlName), Button)
        b.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
    End Sub

    Public Function OpenForms() As String
        Return String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name))
    End Function

End Class
