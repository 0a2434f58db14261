' A SOAP client for a remote service with four operations: inserting an ASN and confirming,
' inserting or updating, and listing traspasos. Each operation has a blocking method that packs
' its arguments into an object array for the base class's Invoke and returns the first result as a
' String. Each operation also has an event-based async pair: the call goes to InvokeAsync with a
' cached completion delegate, and that delegate raises a per-operation event whose args class
' holds the raw results. The shadowed Url and UseDefaultCredentials properties share one flag, so
' credentials switched on automatically for a localhost endpoint are switched off again when the
' URL moves elsewhere.
Option Strict On
Option Explicit On


Namespace net.azurewebsites.cydaro4
    
    ''' <summary>
    ''' The binding name and namespace set here, together with each method's SoapDocumentMethod
    ''' attribute, tell the SoapHttpClientProtocol base how to build the envelopes and SOAPAction
    ''' headers; the base does all serialization and HTTP work.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="globoSoap", [Namespace]:="https://solberix.com/")>  _
    Public Class globo
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call of its operation and reused for every later call; the
        ''' other three completion fields below follow the same lazy pattern.
        ''' </summary>
        Private insertASNOperationCompleted As System.Threading.SendOrPostCallback
        
        Private confirmaTraspasoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private insertOrUpdateTraspasoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getTraspasosOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials are on because the constructor saw a localhost URL
        ''' and no caller has assigned UseDefaultCredentials since; the Url setter reads it to
        ''' decide whether it may undo that choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings and is assigned through the shadowed
            ' Url setter, so changing the setting changes the target without touching code.
            Me.Url = My.MySettings.Default.GalviRen_net_azurewebsites_cydaro4_globo
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions are needed. Example: constructed on localhost:8080, then
                ' Url set to a remote host, so credentials are turned off. If the caller had
                ' assigned UseDefaultCredentials in between, the flag is true and their choice is
                ' kept; moving from one localhost port to another also keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written on the base property directly so the shadowed setter does not mark
                    ' the change as the caller's own.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, even of the current value, marks the choice as explicit, so the
                ' Url setter will no longer override it.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only for calls started through the matching Async method; synchronous calls never
        ''' raise these events.
        ''' </summary>
        Public Event insertASNCompleted As insertASNCompletedEventHandler
        
        Public Event confirmaTraspasoCompleted As confirmaTraspasoCompletedEventHandler
        
        Public Event insertOrUpdateTraspasoCompleted As insertOrUpdateTraspasoCompletedEventHandler
        
        Public Event getTraspasosCompleted As getTraspasosCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped style: the four arguments become child elements of one request
        ''' element, and the reply's single child becomes results(0).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertASN", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.[SoapParameterStyle].Wrapped)>  _
        Public Function insertASN(ByVal accessKey As String, ByVal areadenegocio As String, ByVal ASNData As String, ByVal uniqueID As String) As String
            ' The array order must match the parameter order of the SOAP message; a SOAP fault
            ' surfaces here as a SoapException instead of a return value.
            Dim results() As Object = Me.Invoke("insertASN", New Object() {accessKey, areadenegocio, ASNData, uniqueID})
            ' With Option Strict the cast is explicit; a returned Nothing stays Nothing, and a
            ' non-String result throws InvalidCastException.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertASNAsync(ByVal accessKey As String, ByVal areadenegocio As String, ByVal ASNData As String, ByVal uniqueID As String)
            ' Passes Nothing as the user state, so the caller cannot later tell this call apart
            ' when handling the event or cancel it by state.
            Me.insertASNAsync(accessKey, areadenegocio, ASNData, uniqueID, Nothing)
        End Sub
        
        Public Overloads Sub insertASNAsync(ByVal accessKey As String, ByVal areadenegocio As String, ByVal ASNData As String, ByVal uniqueID As String, ByVal userState As Object)
            ' The delegate is built once and reused, so repeated calls do not allocate a new one
            ' each time.
            If (Me.insertASNOperationCompleted Is Nothing) Then
                Me.insertASNOperationCompleted = AddressOf Me.OninsertASNOperationCompleted
            End If
            ' Returns at once; the base class later calls the cached delegate with an
            ' InvokeCompletedEventArgs carrying results, error, cancellation and user state.
            Me.InvokeAsync("insertASN", New Object() {accessKey, areadenegocio, ASNData, uniqueID}, Me.insertASNOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertASNOperationCompleted(ByVal arg As Object)
            ' insertASNCompletedEvent is the backing field Visual Basic creates for the event;
            ' with no subscribers the outcome, including any error, is dropped without notice.
            If (Not (Me.insertASNCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs here, so the cast is what
                ' unpacks the Results, Error, Cancelled and UserState it carries.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertASNCompleted(Me, New insertASNCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/confirmaTraspaso", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.[SoapParameterStyle].Wrapped)>  _
        Public Function confirmaTraspaso(ByVal Key As String, ByVal cuenta As String, ByVal sucursalOrigen As String, ByVal sucursalDestino As String, ByVal guid As String, ByVal puid As String, ByVal cantidadConfirmada As Decimal, ByVal cantidad2Confirmada As Decimal, ByVal usuarioConfirmacion As String, ByVal usuarioNombreConfirmacion As String, ByVal fechaConfirmacion As String, ByVal horaConfirmacion As String, ByVal conceptoConfirmacion As String) As String
            ' The thirteen values are sent in declaration order; the two Decimal quantities are
            ' boxed into the array and serialized as numbers, while date and time travel as
            ' caller-formatted strings.
            Dim results() As Object = Me.Invoke("confirmaTraspaso", New Object() {Key, cuenta, sucursalOrigen, sucursalDestino, guid, puid, cantidadConfirmada, cantidad2Confirmada, usuarioConfirmacion, usuarioNombreConfirmacion, fechaConfirmacion, horaConfirmacion, conceptoConfirmacion})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub confirmaTraspasoAsync(ByVal Key As String, ByVal cuenta As String, ByVal sucursalOrigen As String, ByVal sucursalDestino As String, ByVal guid As String, ByVal puid As String, ByVal cantidadConfirmada As Decimal, ByVal cantidad2Confirmada As Decimal, ByVal usuarioConfirmacion As String, ByVal usuarioNombreConfirmacion As String, ByVal fechaConfirmacion As String, ByVal horaConfirmacion As String, ByVal conceptoConfirmacion As String)
            Me.confirmaTraspasoAsync(Key, cuenta, sucursalOrigen, sucursalDestino, guid, puid, cantidadConfirmada, cantidad2Confirmada, usuarioConfirmacion, usuarioNombreConfirmacion, fechaConfirmacion, horaConfirmacion, conceptoConfirmacion, Nothing)
        End Sub
        
        Public Overloads Sub confirmaTraspasoAsync(ByVal Key As String, ByVal cuenta As String, ByVal sucursalOrigen As String, ByVal sucursalDestino As String, ByVal guid As String, ByVal puid As String, ByVal cantidadConfirmada As Decimal, ByVal cantidad2Confirmada As Decimal, ByVal usuarioConfirmacion As String, ByVal usuarioNombreConfirmacion As String, ByVal fechaConfirmacion As String, ByVal horaConfirmacion As String, ByVal conceptoConfirmacion As String, ByVal userState As Object)
            If (Me.confirmaTraspasoOperationCompleted Is Nothing) Then
                Me.confirmaTraspasoOperationCompleted = AddressOf Me.OnconfirmaTraspasoOperationCompleted
            End If
            ' Same shape as the synchronous call: the argument array must stay in step with the
            ' one in confirmaTraspaso if the message changes.
            Me.InvokeAsync("confirmaTraspaso", New Object() {Key, cuenta, sucursalOrigen, sucursalDestino, guid, puid, cantidadConfirmada, cantidad2Confirmada, usuarioConfirmacion, usuarioNombreConfirmacion, fechaConfirmacion, horaConfirmacion, conceptoConfirmacion}, Me.confirmaTraspasoOperationCompleted, userState)
        End Sub
        
        Private Sub OnconfirmaTraspasoOperationCompleted(ByVal arg As Object)
            If (Not (Me.confirmaTraspasoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args copy the base results; reading Result in a handler rethrows any
                ' error from the call.
                RaiseEvent confirmaTraspasoCompleted(Me, New confirmaTraspasoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertOrUpdateTraspaso", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.[SoapParameterStyle].Wrapped)>  _
        Public Function insertOrUpdateTraspaso(ByVal key As String, ByVal xmlTraspaso As String) As String
            ' The traspaso travels as one XML string argument, so its structure is checked only by
            ' the service, not by this client.
            Dim results() As Object = Me.Invoke("insertOrUpdateTraspaso", New Object() {key, xmlTraspaso})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertOrUpdateTraspasoAsync(ByVal key As String, ByVal xmlTraspaso As String)
            Me.insertOrUpdateTraspasoAsync(key, xmlTraspaso, Nothing)
        End Sub
        
        Public Overloads Sub insertOrUpdateTraspasoAsync(ByVal key As String, ByVal xmlTraspaso As String, ByVal userState As Object)
            If (Me.insertOrUpdateTraspasoOperationCompleted Is Nothing) Then
                Me.insertOrUpdateTraspasoOperationCompleted = AddressOf Me.OninsertOrUpdateTraspasoOperationCompleted
            End If
            ' Only key and the XML string are sent; the reply string arrives later through
            ' insertOrUpdateTraspasoCompleted.
            Me.InvokeAsync("insertOrUpdateTraspaso", New Object() {key, xmlTraspaso}, Me.insertOrUpdateTraspasoOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertOrUpdateTraspasoOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertOrUpdateTraspasoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertOrUpdateTraspasoCompleted(Me, New insertOrUpdateTraspasoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/getTraspasos", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.[SoapParameterStyle].Wrapped)>  _
        Public Function getTraspasos(ByVal key As String, ByVal cuenta As String, ByVal sTimeStamp As String) As String
            ' sTimeStamp is passed through unchanged as a string; what it filters on is decided by
            ' the service.
            Dim results() As Object = Me.Invoke("getTraspasos", New Object() {key, cuenta, sTimeStamp})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getTraspasosAsync(ByVal key As String, ByVal cuenta As String, ByVal sTimeStamp As String)
            Me.getTraspasosAsync(key, cuenta, sTimeStamp, Nothing)
        End Sub
        
        Public Overloads Sub getTraspasosAsync(ByVal key As String, ByVal cuenta As String, ByVal sTimeStamp As String, ByVal userState As Object)
            If (Me.getTraspasosOperationCompleted Is Nothing) Then
                Me.getTraspasosOperationCompleted = AddressOf Me.OngetTraspasosOperationCompleted
            End If
            ' The user state given here comes back in getTraspasosCompletedEventArgs.UserState and
            ' is also the handle CancelAsync uses.
            Me.InvokeAsync("getTraspasos", New Object() {key, cuenta, sTimeStamp}, Me.getTraspasosOperationCompleted, userState)
        End Sub
        
        Private Sub OngetTraspasosOperationCompleted(ByVal arg As Object)
            If (Not (Me.getTraspasosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getTraspasosCompleted(Me, New getTraspasosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call started with the same user state; its Completed event
        ''' then reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Nothing or the empty string returns False before the URI is parsed; any other value that
        ''' is not an absolute URI makes the Uri constructor throw.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Returned to insertASNCompleted handlers; it keeps the raw results array and exposes only the
    ''' first element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class insertASNCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as given, not copied; Result reads its first element on every
            ' access.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or
                ' InvalidOperationException if it was cancelled, so handlers should check Error
                ' and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout as insertASNCompletedEventArgs, delivered to confirmaTraspasoCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class confirmaTraspasoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Checked before the array is touched, because a failed or cancelled call may have
                ' no usable results.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the insertOrUpdateTraspaso reply string in the same way to its completion handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class insertOrUpdateTraspasoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Any fault from the insert or update is rethrown here, not when the event is
                ' raised.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delivers the getTraspasos reply string to getTraspasosCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getTraspasosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Reading Result is the only point where a failed or cancelled getTraspasos call
                ' surfaces as an exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class
    
End Namespace
