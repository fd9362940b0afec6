Namespace Global.BRADANOR_Product_Activation

    ''' <summary>
    ''' Subscription codes of the module activation forms: the quote number the user gives when
    ''' buying a module, and the unlock code the activation server issues for that quote.
    ''' </summary>
    Public Class clsPiracy

        Public AppPath As String
        Private m_Server As New ActivationServer.ActivationService

        ''' <summary>
        ''' The quote number ties a module's unique ID to this installation: the ID's letters and
        ''' digits followed by a number formed from the machine name and the application folder.
        ''' </summary>
        Public Function GenerateSerialCode2(ByVal UniqueId As String) As String
            Dim SerialCode As String = ""
            For Each IdChar As Char In UniqueId.ToUpper
                If Char.IsLetterOrDigit(IdChar) Then SerialCode &= IdChar
            Next
            Dim Installation As String = Environment.MachineName.ToUpper & AppPath
            Dim InstallationNumber As Long = 0
            For i As Integer = 1 To Len(Installation)
                InstallationNumber = (InstallationNumber * 31 + AscW(Mid(Installation, i, 1))) Mod 999999937
            Next
            Return SerialCode & InstallationNumber.ToString
        End Function

        ''' <summary>Asks the activation server for the unlock code of a quote; Nothing when it gives none.</summary>
        Public Function GenerateUnlockCode(ByVal QuoteNumber As String) As String
            Return m_Server.GetUnlockCode(QuoteNumber)
        End Function

    End Class

End Namespace
