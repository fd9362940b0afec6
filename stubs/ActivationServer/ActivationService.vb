' Stands in for the maker's activation server, which the activation library (clsActivation,
' clsPiracy) asks to activate a copy, to double-check an activation and for subscription unlock
' codes. That server is not part of this project, so the stand-in refuses every request.
Public Class ActivationService

    Public Const RefusalMessage As String = "The activation server refused the request. The product has not been activated."

    ' Activating a copy and the double check of its activation: always refused, with the reason in ReplyMessage.
    Public Function CheckActivation(ByVal ProductType As String, ByVal ProductTitle As String, ByVal EditionCode As String, ByVal ProductKey As String, ByRef ReplyMessage As String) As Boolean
        ReplyMessage = RefusalMessage
        Return False
    End Function

    ' The unlock code the server issues for a subscription quote: refused, so there is none.
    Public Function GetUnlockCode(ByVal QuoteNumber As String) As String
        Return Nothing
    End Function

End Class
