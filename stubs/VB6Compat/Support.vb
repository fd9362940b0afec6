' Stand-in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library, not on this
' machine): only the screen's twips-per-pixel conversion that the report and manual code call.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>Twips (1/1440 inch) in one horizontal pixel of the screen.</summary>
        Public Function TwipsPerPixelX() As Single
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
                Return 1440.0F / g.DpiX
            End Using
        End Function

    End Module

End Namespace
