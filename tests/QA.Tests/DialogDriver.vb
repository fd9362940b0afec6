Imports System.Windows.Forms

''' <summary>
''' Answers the modal dialogs that a call under test opens: each time a new form is shown modally,
''' the next scripted step runs on it (clicks, typing), from a timer on the test's own UI thread.
''' </summary>
Public Class DialogDriver
    Implements IDisposable

    Private ReadOnly steps As New Queue(Of Action(Of Form))
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Public ReadOnly Property Errors As New List(Of Exception)

    Public Sub New(ParamArray scriptedSteps() As Action(Of Form))
        For Each s In scriptedSteps
            steps.Enqueue(s)
        Next
        tmr.Start()
    End Sub

    Public ReadOnly Property StepsLeft As Integer
        Get
            Return steps.Count
        End Get
    End Property

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Visible AndAlso f.Modal AndAlso Not answered.Contains(f) AndAlso steps.Count > 0 Then
                answered.Add(f)
                Try
                    steps.Dequeue()(f)
                Catch ex As Exception
                    Errors.Add(ex)
                    f.Dispose()
                End Try
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Finds a control by name inside a form or control.</summary>
    Public Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>A step that clicks the named button.</summary>
    Public Shared Function Click(name As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, name).PerformClick()
    End Function

    ''' <summary>A step that clicks the named button once the step has returned (the click opens a dialog of its own).</summary>
    Public Shared Function ClickLater(name As String) As Action(Of Form)
        Return Sub(f)
                   Dim button As Button = Find(Of Button)(f, name)
                   f.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
               End Sub
    End Function

    ''' <summary>A step that types the path into the file dialog's name box and clicks its Save or Open button.</summary>
    Public Shared Function ChooseFile(fileName As String) As Action(Of Form)
        Return Sub(f)
                   Dim controls As List(Of Control) = AllControls(f)
                   controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   controls.OfType(Of Button)().First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
               End Sub
    End Function

    ''' <summary>Every control inside the parent, at any depth.</summary>
    Public Shared Function AllControls(parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(AllControls(c))
        Next
        Return found
    End Function

    ''' <summary>The message handed to the control's own WndProc, as the message loop hands it on.</summary>
    Public Shared Sub SendMessageTo(target As Control, msg As Integer, Optional lParam As Integer = 0, Optional wParam As Integer = 0)
        target.GetType().GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {Message.Create(target.Handle, msg, New IntPtr(wParam), New IntPtr(lParam))})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class
