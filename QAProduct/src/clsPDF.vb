''' <summary>
''' Holds no state, so each call writes its own page and the two methods can be called in any order.
''' </summary>
Public Class clsPDF

    Public Function GetPDFViewerHTMPath(ByVal PDFPath As String) As String
        Try
            ' A new GUID names every page, so repeated calls for the same document write separate
            ' files rather than reusing one.
            Dim FileName As String = System.Guid.NewGuid.ToString
            ' With a temp folder of C:\Temp this gives C:\Temp\<guid>.htm.
            Dim FullPath As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & FileName & ".htm"

            ' The StreamWriter constructor creates or overwrites the file, and any failure here
            ' goes straight to the Catch.
            Using Writer As System.IO.StreamWriter = New System.IO.StreamWriter(FullPath)
            Writer.WriteLine("<html>")
            Writer.WriteLine("<head></head>")
            Writer.WriteLine("<body bottommargin=0 leftmargin=0 rightmargin=0 topmargin=0>")
            ' PDFPath is placed as written inside the SRC quotes, and the zero margins let the
            ' embed fill the whole page.
            Writer.WriteLine("<EMBED SRC=""" & PDFPath & """ WIDTH=""100%"" HEIGHT=""100%""></EMBED>")
            Writer.WriteLine("</body>")
            Writer.WriteLine("</html>")
            ' The page is flushed and closed before its path is returned, so a browser opening it
            ' reads the complete markup.
            Writer.Flush()
            Writer.Close()
            End Using
            GetPDFViewerHTMPath = FullPath
        Catch EX As Exception
            ' The error is shown in a message box and an empty string comes back, so callers must
            ' check for empty before navigating.
            MessageBox.Show(EX.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            GetPDFViewerHTMPath = String.Empty
        End Try
    End Function

    Public Function GetSWFViewerHTMPath(ByVal SWFPath As String) As String
        Try
            Dim FileName As String = System.Guid.NewGuid.ToString
            Dim FullPath As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & FileName & ".htm"
            Using Writer As System.IO.StreamWriter = New System.IO.StreamWriter(FullPath)

            Writer.WriteLine("<html>")
            Writer.WriteLine("<head></head>")
            ' The 50-pixel margins and the centred single-cell table frame the movie.
            Writer.WriteLine("<body bottommargin=50 leftmargin=50 rightmargin=50 topmargin=50>")
            Writer.WriteLine("<table border=0 width=""100%"" height=""100%"" cellpadding=0 cellspacing=0 align=center>")
            Writer.WriteLine("<tr>")
            Writer.WriteLine("<td align=center valign=middle>")
            Writer.WriteLine("<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000"" codebase=""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=6,0,40,0"" WIDTH=""100%"" HEIGHT=""100%"" id=""MyMovieName"">")
            Writer.WriteLine("<PARAM NAME=movie VALUE=""" & SWFPath & """>")
            Writer.WriteLine("<PARAM NAME=quality VALUE=high>")
            ' SWFPath appears twice, once in the movie PARAM and once as the EMBED src.
            Writer.WriteLine("<EMBED src=""" & SWFPath & """ quality=high WIDTH=""100%"" HEIGHT=""100%"" NAME=""MyMovieName"" ALIGN="""" TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/go/getflashplayer"">")
            Writer.WriteLine("</EMBED>")
            Writer.WriteLine("</OBJECT>")
            Writer.WriteLine("</td>")
            Writer.Write("</tr>")
            Writer.WriteLine("</table>")
            Writer.WriteLine("</body>")
            Writer.WriteLine("</html>")
            Writer.Flush()
            Writer.Close()
            End Using
            GetSWFViewerHTMPath = FullPath
        Catch EX As Exception
            MessageBox.Show(EX.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            GetSWFViewerHTMPath = String.Empty
        End Try
    End Function

End Class
