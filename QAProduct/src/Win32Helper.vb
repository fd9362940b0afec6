Public NotInheritable Class Win32Helper

    ''' <summary>
    ''' Returns the first process with the given name whose Id differs from this one, so the
    ''' application never finds itself; Nothing means no other copy is running. GetProcessesByName
    ''' expects the name without the .exe extension.
    ''' </summary>
    Public Shared Function GetRunningInstance(ByVal processName As String) As System.Diagnostics.Process
        Dim allProcesses() As System.Diagnostics.Process

        allProcesses = System.Diagnostics.Process.GetProcessesByName(processName)
        For Each p As System.Diagnostics.Process In allProcesses
            If p.Id <> System.Diagnostics.Process.GetCurrentProcess.Id Then
                Return p
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Win Api SetForegroundWindow
    ''' </summary>
    Public Declare Unicode Function SetForegroundWindow Lib "user32.dll" Alias "SetForegroundWindow" (ByVal handle As IntPtr) As Boolean
    ''' <summary>
    ''' Win Api ShowWindow
    ''' </summary>
    Public Declare Unicode Function ShowWindow Lib "user32.dll" Alias "ShowWindow" (ByVal handle As IntPtr, ByVal nCmd As Integer) As Boolean

    ''' <summary>
    ''' An empty instance constructor; every member is Shared.
    ''' </summary>
    Sub New()
    End Sub


End Class
