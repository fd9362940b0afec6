Namespace wsSubDat

    ''' <summary>
    ''' SOAP client proxy: Invoke and InvokeAsync turn the arguments into a document-literal wrapped
    ''' request, send it to Url and unpack the reply into an object array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsGetSubcriptionSoap", [Namespace]:="http://www.vendor.example/wsGetSubcription")> _
    Public Class wsGetSubcription
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Created on the first asynchronous call and reused by every later one.
        ''' </summary>
        Private GetSubcriptionsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once the caller sets UseDefaultCredentials, or whenever the endpoint is not
        ''' localhost; while it is False, the Url setter may switch credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Assigning Url here goes through the shadowed setter; a localhost endpoint on port 1024
        ''' or above turns default credentials on without marking them as the caller's choice.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = My.MySettings.Default.CN_wsSubDat_wsGetSubcription
            If (Me.IsLocalFileSystemWebService(Me.Url) = True) Then
                Me.UseDefaultCredentials = True
                Me.useDefaultCredentialsSetExplicitly = False
            Else
                Me.useDefaultCredentialsSetExplicitly = True
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set(ByVal value As String)
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = True) _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = False)) _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = False)) Then
                    MyBase.UseDefaultCredentials = False
                End If
                MyBase.Url = value
            End Set
        End Property

        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set(ByVal value As Boolean)
                ' Records that the caller chose this value, so later Url changes leave it alone.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = True
            End Set
        End Property

        Public Event GetSubcriptionsCompleted As GetSubcriptionsCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.vendor.example/wsGetSubcription/GetSubcriptions", RequestNamespace:="http://www.vendor.example/wsGetSubcription", ResponseNamespace:="http://www.vendor.example/wsGetSubcription", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetSubcriptions(ByVal ProductKey As String, ByVal lastProcess As Date, ByVal ds As System.Data.DataSet, ByRef dsResult As System.Data.DataSet, ByRef Msg As String, ByRef strStep As String) As Integer
            ' The outgoing values of dsResult, Msg and strStep are sent as inputs too; the reply
            ' array holds the return value at 0, then dsResult, Msg and strStep at 1 to 3.
            Dim results() As Object = Me.Invoke("GetSubcriptions", New Object() {ProductKey, lastProcess, ds, dsResult, Msg, strStep})
            dsResult = CType(results(1), System.Data.DataSet)
            Msg = CType(results(2), String)
            strStep = CType(results(3), String)
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Passes Nothing as the user state; the outputs come back only through the completion
        ''' event, since these parameters are ByVal.
        ''' </summary>
        Public Overloads Sub GetSubcriptionsAsync(ByVal ProductKey As String, ByVal lastProcess As Date, ByVal ds As System.Data.DataSet, ByVal dsResult As System.Data.DataSet, ByVal Msg As String, ByVal strStep As String)
            Me.GetSubcriptionsAsync(ProductKey, lastProcess, ds, dsResult, Msg, strStep, Nothing)
        End Sub

        Public Overloads Sub GetSubcriptionsAsync(ByVal ProductKey As String, ByVal lastProcess As Date, ByVal ds As System.Data.DataSet, ByVal dsResult As System.Data.DataSet, ByVal Msg As String, ByVal strStep As String, ByVal userState As Object)
            If (Me.GetSubcriptionsOperationCompleted Is Nothing) Then
                Me.GetSubcriptionsOperationCompleted = AddressOf Me.OnGetSubcriptionsOperationCompleted
            End If
            ' The userState given here is what CancelAsync uses to find this call.
            Me.InvokeAsync("GetSubcriptions", New Object() {ProductKey, lastProcess, ds, dsResult, Msg, strStep}, Me.GetSubcriptionsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Called when InvokeAsync finishes; with no handler attached the results are dropped.
        ''' </summary>
        Private Sub OnGetSubcriptionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSubcriptionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSubcriptionsCompleted(Me, New GetSubcriptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Stops the pending call matching userState; its completion then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing) _
                        OrElse (url Is String.Empty)) Then
                Return False
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024) _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return True
            End If
            Return False
        End Function
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")> _
    Public Delegate Sub GetSubcriptionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSubcriptionsCompletedEventArgs)

    ''' <summary>
    ''' Hands the asynchronous results to GetSubcriptionsCompleted handlers with the same layout as
    ''' the synchronous array.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"), _
     System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Class GetSubcriptionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                ' Throws if the call failed or was cancelled, so results are read only after a
                ' success.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property

        Public ReadOnly Property dsResult() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' dsResult as returned by the service.
                Return CType(Me.results(1), System.Data.DataSet)
            End Get
        End Property

        Public ReadOnly Property Msg() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Message text from index 2.
                Return CType(Me.results(2), String)
            End Get
        End Property

        Public ReadOnly Property strStep() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' Step text from index 3.
                Return CType(Me.results(3), String)
            End Get
        End Property
    End Class

End Namespace
