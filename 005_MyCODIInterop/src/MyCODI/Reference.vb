Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MyCODI
    
    ''' <summary>
    ''' Wraps three SOAP operations of one remote service: createMessage, createQRMessage and
    ''' createQRMessage22. Each can be called as a blocking method that returns the service's string
    ''' reply, or as an Async method whose outcome arrives later through an event. The async path
    ''' calls InvokeAsync with a per-operation callback that is built once and cached in a field.
    ''' That callback repackages the base class's InvokeCompletedEventArgs into an
    ''' operation-specific EventArgs type whose Result rethrows failures. The Url and
    ''' UseDefaultCredentials properties share useDefaultCredentialsSetExplicitly, so credentials
    ''' switched on automatically for a localhost endpoint are dropped when the URL moves elsewhere.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MyCODISoap", [Namespace]:="https://pos.example/")>  _
    Public Class MyCODI
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for createMessageAsync; it stays Nothing until the first async call
        ''' and is then reused for every later one.
        ''' </summary>
        Private createMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same role as createMessageOperationCompleted, for createQRMessageAsync.
        ''' </summary>
        Private createQRMessageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same role as createMessageOperationCompleted, for createQRMessage22Async.
        ''' </summary>
        Private createQRMessage22OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential setting counts as chosen, either set through
        ''' UseDefaultCredentials or fixed because the endpoint was non-local at construction; while
        ''' False, the Url setter may switch default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter below, so the endpoint read from application
            ' settings follows the same credential rule as any later change.
            Me.Url = My.MySettings.Default.MyCODIInterop_MyCODI_MyCODI
            ' A localhost endpoint on port 1024 or above gets the process's default credentials
            ' automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the previous line: the shadowed UseDefaultCredentials setter has
                ' just set the flag to True, and resetting it marks the choice as automatic so a
                ' later move to a non-local Url can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credential setting is treated as fixed, so later
                ' Url changes leave it alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so every assignment passes the credential check before it is
        ''' stored.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Compares the old address (MyBase.Url, not yet replaced) with the new one.
                ' Credentials are cleared only on a move from a local to a non-local endpoint
                ' while they were switched on automatically. For example, localhost:8080 to a
                ' remote host clears them, but localhost:8080 to localhost:9090 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed so that any assignment by a caller, True or False, is recorded as explicit and
        ''' is no longer overridden by the Url setter.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event createMessageCompleted As createMessageCompletedEventHandler
        
        '''<remarks/>
        Public Event createQRMessageCompleted As createQRMessageCompletedEventHandler
        
        '''<remarks/>
        Public Event createQRMessage22Completed As createQRMessage22CompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/createMessage", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function createMessage(ByVal cuentaBeneficiario As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal monto As Decimal, ByVal sJasonData As String, ByVal sKey As String) As String
            ' Invoke builds a literal, wrapped SOAP request from this method's signature, so the
            ' array must list the arguments in parameter order; the single return value comes back
            ' as element 0.
            Dim results() As Object = Me.Invoke("createMessage", New Object() {cuentaBeneficiario, sGuid, numeroDeReferencia, monto, sJasonData, sKey})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub createMessageAsync(ByVal cuentaBeneficiario As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal monto As Decimal, ByVal sJasonData As String, ByVal sKey As String)
            ' Passes Nothing as userState, so the completion event carries no caller token.
            Me.createMessageAsync(cuentaBeneficiario, sGuid, numeroDeReferencia, monto, sJasonData, sKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub createMessageAsync(ByVal cuentaBeneficiario As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal monto As Decimal, ByVal sJasonData As String, ByVal sKey As String, ByVal userState As Object)
            ' Built on first use and then reused, so repeated calls share one delegate.
            If (Me.createMessageOperationCompleted Is Nothing) Then
                Me.createMessageOperationCompleted = AddressOf Me.OncreateMessageOperationCompleted
            End If
            ' Returns at once; the reply, an error or a cancellation is later delivered to
            ' OncreateMessageOperationCompleted, with userState handed back unchanged.
            Me.InvokeAsync("createMessage", New Object() {cuentaBeneficiario, sGuid, numeroDeReferencia, monto, sJasonData, sKey}, Me.createMessageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class when the request ends; if no handler is attached to
        ''' createMessageCompleted, the outcome is dropped.
        ''' </summary>
        Private Sub OncreateMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.createMessageCompletedEvent) Is Nothing) Then
                ' The Results array is passed on untouched and only read when a handler asks for
                ' Result.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent createMessageCompleted(Me, New createMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/createQRMessage", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function createQRMessage(ByVal numeroCelular As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal sJasonData As String, ByVal sKey As String) As String
            ' Same request pattern as createMessage, with five arguments and no amount.
            Dim results() As Object = Me.Invoke("createQRMessage", New Object() {numeroCelular, sGuid, numeroDeReferencia, sJasonData, sKey})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub createQRMessageAsync(ByVal numeroCelular As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal sJasonData As String, ByVal sKey As String)
            Me.createQRMessageAsync(numeroCelular, sGuid, numeroDeReferencia, sJasonData, sKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub createQRMessageAsync(ByVal numeroCelular As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal sJasonData As String, ByVal sKey As String, ByVal userState As Object)
            If (Me.createQRMessageOperationCompleted Is Nothing) Then
                Me.createQRMessageOperationCompleted = AddressOf Me.OncreateQRMessageOperationCompleted
            End If
            ' Completion is routed to OncreateQRMessageOperationCompleted, which raises
            ' createQRMessageCompleted.
            Me.InvokeAsync("createQRMessage", New Object() {numeroCelular, sGuid, numeroDeReferencia, sJasonData, sKey}, Me.createQRMessageOperationCompleted, userState)
        End Sub
        
        Private Sub OncreateQRMessageOperationCompleted(ByVal arg As Object)
            If (Not (Me.createQRMessageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent createQRMessageCompleted(Me, New createQRMessageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/createQRMessage22", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function createQRMessage22(ByVal cuentaBeneficiario2 As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal sJasonData As String, ByVal sKey As String) As String
            ' Same pattern again, with the beneficiary account as the first element instead of a
            ' phone number.
            Dim results() As Object = Me.Invoke("createQRMessage22", New Object() {cuentaBeneficiario2, sGuid, numeroDeReferencia, sJasonData, sKey})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub createQRMessage22Async(ByVal cuentaBeneficiario2 As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal sJasonData As String, ByVal sKey As String)
            Me.createQRMessage22Async(cuentaBeneficiario2, sGuid, numeroDeReferencia, sJasonData, sKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub createQRMessage22Async(ByVal cuentaBeneficiario2 As String, ByVal sGuid As String, ByVal numeroDeReferencia As String, ByVal sJasonData As String, ByVal sKey As String, ByVal userState As Object)
            If (Me.createQRMessage22OperationCompleted Is Nothing) Then
                Me.createQRMessage22OperationCompleted = AddressOf Me.OncreateQRMessage22OperationCompleted
            End If
            ' Completion is routed to OncreateQRMessage22OperationCompleted, which raises
            ' createQRMessage22Completed.
            Me.InvokeAsync("createQRMessage22", New Object() {cuentaBeneficiario2, sGuid, numeroDeReferencia, sJasonData, sKey}, Me.createQRMessage22OperationCompleted, userState)
        End Sub
        
        Private Sub OncreateQRMessage22OperationCompleted(ByVal arg As Object)
            If (Not (Me.createQRMessage22CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent createQRMessage22Completed(Me, New createQRMessage22CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call whose userState matches. Its event is still raised, with
            ' Cancelled set, and reading Result then throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' No address at all is treated as non-local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw, and this method
            ' does not catch it.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class createMessageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw Results array from the base class; element 0 holds the string reply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws first if the call failed (TargetInvocationException wrapping the error)
                ' or was cancelled (InvalidOperationException), so element 0 is read only after a
                ' successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class createQRMessageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw Results array; element 0 holds the createQRMessage reply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same failure and cancellation check as the createMessage result, before reading
                ' the reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class createQRMessage22CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw Results array; element 0 holds the createQRMessage22 reply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Same failure and cancellation check before the reply is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub createMessageCompletedEventHandler(ByVal sender As Object, ByVal e As createMessageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub createQRMessageCompletedEventHandler(ByVal sender As Object, ByVal e As createQRMessageCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub createQRMessage22CompletedEventHandler(ByVal sender As Object, ByVal e As createQRMessage22CompletedEventArgs)
    
End Namespace
