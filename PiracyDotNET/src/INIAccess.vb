Imports System.IO

''' <summary>
''' Reads and writes keys of plain INI files ([Section] and Key=Value lines) in managed code, the
''' way the Windows profile-string calls do: section and key names match without regard to case,
''' a missing file, section or key reads as the default, and a write creates what is missing.
''' </summary>
Public Class INIAccess

    Public Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        If Not File.Exists(INIPath) Then Return DefaultValue
        Dim inSection As Boolean = False
        For Each line As String In File.ReadAllLines(INIPath)
            Dim t As String = line.Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), SectionName, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso t.Contains("=") Then
                Dim eq As Integer = t.IndexOf("="c)
                If String.Equals(t.Substring(0, eq).Trim(), KeyName, StringComparison.OrdinalIgnoreCase) Then
                    Return t.Substring(eq + 1).Trim()
                End If
            End If
        Next
        Return DefaultValue
    End Function

    Public Sub INIWrite(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal Value As String)
        Dim lines As New List(Of String)
        If File.Exists(INIPath) Then lines.AddRange(File.ReadAllLines(INIPath))
        Dim sectionStart As Integer = -1
        Dim sectionEnd As Integer = lines.Count
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                If sectionStart >= 0 Then
                    sectionEnd = i
                    Exit For
                End If
                If String.Equals(t.Substring(1, t.Length - 2).Trim(), SectionName, StringComparison.OrdinalIgnoreCase) Then sectionStart = i
            ElseIf sectionStart >= 0 AndAlso t.Contains("=") Then
                If String.Equals(t.Substring(0, t.IndexOf("="c)).Trim(), KeyName, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = KeyName & "=" & Value
                    File.WriteAllLines(INIPath, lines.ToArray())
                    Exit Sub
                End If
            End If
        Next
        If sectionStart < 0 Then
            lines.Add("[" & SectionName & "]")
            sectionEnd = lines.Count
        End If
        ' The new key goes after the section's last non-blank line.
        While sectionEnd > sectionStart + 1 AndAlso sectionStart >= 0 AndAlso lines(sectionEnd - 1).Trim() = ""
            sectionEnd -= 1
        End While
        lines.Insert(sectionEnd, KeyName & "=" & Value)
        File.WriteAllLines(INIPath, lines.ToArray())
    End Sub

End Class
