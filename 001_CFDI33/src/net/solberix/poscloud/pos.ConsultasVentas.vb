' Calls a remote SOAP service through SoapHttpClientProtocol, with every operation taking only
' String arguments and returning a single String. Each operation has the same parts. A blocking
' function passes its own method name and an argument array to Invoke and casts the first result.
' A short Async overload forwards Nothing as userState to the full overload. The full overload
' binds a completion callback field on first use, then calls InvokeAsync. A private completion
' handler repackages the base class's InvokeCompletedEventArgs as a typed event. The callback
' fields are per-instance state shared by all async calls of the same operation, and the proxy
' keeps no paging state of its own.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.poscloud
    
    Partial Public Class pos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts a non-blocking call and returns at once. The outcome arrives later through
        ''' obtieneVentaCompleted. The userState object is handed back unchanged in the event args,
        ''' so it is the way to match completions to requests when several calls are outstanding. It
        ''' is also the key that CancelAsync on the base class takes to cancel this particular call.
        ''' </summary>
        Public Overloads Sub obtieneVentaAsync(ByVal rfc As String, ByVal guid As String, ByVal userState As Object)
            ' The delegate is created only on the first async call and then reused by later calls.
            ' InvokeAsync needs a SendOrPostCallback, and AddressOf against that field type
            ' supplies it without allocating a new delegate per request.
            If (Me.obtieneVentaOperationCompleted Is Nothing) Then
                Me.obtieneVentaOperationCompleted = AddressOf Me.OnobtieneVentaOperationCompleted
            End If
            ' The name string must equal the name of a SOAP-attributed method on this class,
            ' because the base class looks up the operation's serialization metadata by that name.
            ' Renaming a method without updating this string makes the call fail at run time, not
            ' at compile time.
            Me.InvokeAsync("obtieneVenta", New Object() {rfc, guid}, Me.obtieneVentaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes, whether by success, fault or cancellation. Because the
        ''' callback is a SendOrPostCallback, the base class can post it to the caller's
        ''' synchronization context, so UI handlers run on the thread that started the call.
        ''' </summary>
        Private Sub OnobtieneVentaOperationCompleted(ByVal arg As Object)
            ' With no subscribers the outcome is dropped, including any Error. A caller that
            ' starts the call without handling the event never learns whether it failed.
            If (Not (Me.obtieneVentaCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs to this callback, so this
                ' cast holds. It would throw only if the method were wired to some other sender of
                ' a different argument type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied as-is into the typed args. No
                ' result is read here, so a faulted call does not throw on this path; the error
                ' only travels inside the event args.
                RaiseEvent obtieneVentaCompleted(Me, New obtieneVentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal with Wrapped style means the request body is one element named after
        ''' the operation, in the request namespace, holding the parameters as child elements. The
        ''' first string becomes the SOAPAction header, so both must match what the server expects
        ''' or it rejects the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtenerFacturaMedianteGUIDDeVenta", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerFacturaMedianteGUIDDeVenta(ByVal rfc As String, ByVal guid As String) As String
            ' Blocks until the response arrives. A SOAP fault surfaces as a SoapException and a
            ' transport failure as a WebException, thrown from here to the caller. The array order
            ' must match the parameter order of this function, because the serializer maps
            ' positions to the wrapped child elements.
            Dim results() As Object = Me.Invoke("obtenerFacturaMedianteGUIDDeVenta", New Object() {rfc, guid})
            ' The wrapped response carries the return value as its first part, hence index 0. If
            ' that element is absent or nil the slot holds Nothing, and CType then yields Nothing
            ' rather than throwing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience form for callers that never need to tell concurrent completions apart. It
        ''' passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtenerFacturaMedianteGUIDDeVentaAsync(ByVal rfc As String, ByVal guid As String)
            Me.obtenerFacturaMedianteGUIDDeVentaAsync(rfc, guid, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same lazy-bind-then-InvokeAsync sequence as the other full async overloads. The
        ''' completion is reported through obtenerFacturaMedianteGUIDDeVentaCompleted.
        ''' </summary>
        Public Overloads Sub obtenerFacturaMedianteGUIDDeVentaAsync(ByVal rfc As String, ByVal guid As String, ByVal userState As Object)
            If (Me.obtenerFacturaMedianteGUIDDeVentaOperationCompleted Is Nothing) Then
                Me.obtenerFacturaMedianteGUIDDeVentaOperationCompleted = AddressOf Me.OnobtenerFacturaMedianteGUIDDeVentaOperationCompleted
            End If
            ' rfc and guid are sent in that order, the same order the blocking version uses, so
            ' both paths produce the same request body.
            Me.InvokeAsync("obtenerFacturaMedianteGUIDDeVenta", New Object() {rfc, guid}, Me.obtenerFacturaMedianteGUIDDeVentaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises obtenerFacturaMedianteGUIDDeVentaCompleted only when it has subscribers.
        ''' Otherwise the result or error of this operation is discarded.
        ''' </summary>
        Private Sub OnobtenerFacturaMedianteGUIDDeVentaOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerFacturaMedianteGUIDDeVentaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerFacturaMedianteGUIDDeVentaCompleted(Me, New obtenerFacturaMedianteGUIDDeVentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation name here is all lower case. It is a different SOAPAction from
        ''' obtieneVentas below, which also takes an rfc, so the two are not interchangeable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtenerventas", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerventas(ByVal filtro As String, ByVal ContinuationString As String) As String
            ' filtro and ContinuationString are passed through untouched. Building the filter text
            ' and carrying the continuation value from one response into the next request is left
            ' to the caller.
            Dim results() As Object = Me.Invoke("obtenerventas", New Object() {filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the four-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub obtenerventasAsync(ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtenerventasAsync(filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds the obtenerventas callback and starts the call. Each operation has its own
        ''' callback field, so async calls to different operations do not share completion handlers.
        ''' </summary>
        Public Overloads Sub obtenerventasAsync(ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtenerventasOperationCompleted Is Nothing) Then
                Me.obtenerventasOperationCompleted = AddressOf Me.OnobtenerventasOperationCompleted
            End If
            Me.InvokeAsync("obtenerventas", New Object() {filtro, ContinuationString}, Me.obtenerventasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for obtenerventas. It follows the same subscriber check and argument
        ''' copy as the other handlers.
        ''' </summary>
        Private Sub OnobtenerventasOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerventasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerventasCompleted(Me, New obtenerventasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as obtenerventas plus a leading rfc. The three values go out as child
        ''' elements in rfc, filtro, ContinuationString order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneVentas", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneVentas(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' The argument order in the array decides the element order on the wire. Swapping
            ' filtro and ContinuationString here would send each value under the other's name
            ' without any compile error.
            Dim results() As Object = Me.Invoke("obtieneVentas", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing userState. Results come back only through obtieneVentasCompleted.
        ''' </summary>
        Public Overloads Sub obtieneVentasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneVentasAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts obtieneVentas asynchronously. The callback field is written only when still
        ''' Nothing, so repeated calls keep the first delegate.
        ''' </summary>
        Public Overloads Sub obtieneVentasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneVentasOperationCompleted Is Nothing) Then
                Me.obtieneVentasOperationCompleted = AddressOf Me.OnobtieneVentasOperationCompleted
            End If
            Me.InvokeAsync("obtieneVentas", New Object() {rfc, filtro, ContinuationString}, Me.obtieneVentasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base completion args into obtieneVentasCompletedEventArgs and raises the
        ''' event when someone is listening.
        ''' </summary>
        Private Sub OnobtieneVentasOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneVentasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneVentasCompleted(Me, New obtieneVentasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no rfc, unlike obtieneVentas, so the filter and continuation strings are the whole
        ''' request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneVentasGlobales", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneVentasGlobales(ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Sends filtro then ContinuationString. The first element of the response is the
            ' String returned to the caller.
            Dim results() As Object = Me.Invoke("obtieneVentasGlobales", New Object() {filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneVentasGlobalesAsync(ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneVentasGlobalesAsync(filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of obtieneVentasGlobales. A caller that passes the same userState to two
        ''' pending calls cannot tell their completions apart in the event.
        ''' </summary>
        Public Overloads Sub obtieneVentasGlobalesAsync(ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneVentasGlobalesOperationCompleted Is Nothing) Then
                Me.obtieneVentasGlobalesOperationCompleted = AddressOf Me.OnobtieneVentasGlobalesOperationCompleted
            End If
            Me.InvokeAsync("obtieneVentasGlobales", New Object() {filtro, ContinuationString}, Me.obtieneVentasGlobalesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises obtieneVentasGlobalesCompleted with the results, error, cancellation flag and
        ''' userState of the finished call.
        ''' </summary>
        Private Sub OnobtieneVentasGlobalesOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneVentasGlobalesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneVentasGlobalesCompleted(Me, New obtieneVentasGlobalesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Another two-argument filtro plus ContinuationString operation, with its own SOAPAction
        ''' and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneSkusGlobales", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneSkusGlobales(ByVal filtro As String, ByVal ContinuationString As String) As String
            ' The method name string is the lookup key into the client's cached method metadata,
            ' so it must stay identical to the function name above.
            Dim results() As Object = Me.Invoke("obtieneSkusGlobales", New Object() {filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneSkusGlobalesAsync(ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneSkusGlobalesAsync(filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds and invokes obtieneSkusGlobales. The completion comes through
        ''' obtieneSkusGlobalesCompleted.
        ''' </summary>
        Public Overloads Sub obtieneSkusGlobalesAsync(ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneSkusGlobalesOperationCompleted Is Nothing) Then
                Me.obtieneSkusGlobalesOperationCompleted = AddressOf Me.OnobtieneSkusGlobalesOperationCompleted
            End If
            Me.InvokeAsync("obtieneSkusGlobales", New Object() {filtro, ContinuationString}, Me.obtieneSkusGlobalesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Drops the completion when nothing is subscribed to obtieneSkusGlobalesCompleted.
        ''' </summary>
        Private Sub OnobtieneSkusGlobalesOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneSkusGlobalesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneSkusGlobalesCompleted(Me, New obtieneSkusGlobalesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-argument query: rfc, filtro and ContinuationString, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneFacturas", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneFacturas(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Sends the three values positionally. The service's response string is passed back
            ' as-is; no parsing happens in the proxy.
            Dim results() As Object = Me.Invoke("obtieneFacturas", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneFacturasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneFacturasAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Full async overload for obtieneFacturas. The shorter overload at the top routes here
        ''' with a Nothing userState.
        ''' </summary>
        Public Overloads Sub obtieneFacturasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneFacturasOperationCompleted Is Nothing) Then
                Me.obtieneFacturasOperationCompleted = AddressOf Me.OnobtieneFacturasOperationCompleted
            End If
            Me.InvokeAsync("obtieneFacturas", New Object() {rfc, filtro, ContinuationString}, Me.obtieneFacturasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for obtieneFacturas. Cancelled is true when the call was cancelled
        ''' through CancelAsync with the matching userState.
        ''' </summary>
        Private Sub OnobtieneFacturasOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneFacturasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneFacturasCompleted(Me, New obtieneFacturasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Separate operation from obtieneFacturas with the same parameter list. Which one is
        ''' invoked depends only on the name and SOAPAction, not on the arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneFacturasCompleto", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneFacturasCompleto(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' The reply is returned unchanged. Any structure inside the string is left for the
            ' caller to interpret.
            Dim results() As Object = Me.Invoke("obtieneFacturasCompleto", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneFacturasCompletoAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneFacturasCompletoAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts obtieneFacturasCompleto asynchronously, binding its callback field on first use.
        ''' </summary>
        Public Overloads Sub obtieneFacturasCompletoAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneFacturasCompletoOperationCompleted Is Nothing) Then
                Me.obtieneFacturasCompletoOperationCompleted = AddressOf Me.OnobtieneFacturasCompletoOperationCompleted
            End If
            Me.InvokeAsync("obtieneFacturasCompleto", New Object() {rfc, filtro, ContinuationString}, Me.obtieneFacturasCompletoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises obtieneFacturasCompletoCompleted. The typed args carry the raw Results array
        ''' taken from the base completion args.
        ''' </summary>
        Private Sub OnobtieneFacturasCompletoOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneFacturasCompletoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneFacturasCompletoCompleted(Me, New obtieneFacturasCompletoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' rfc, filtro and ContinuationString query whose single String result is returned like the
        ''' others.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneUUIDS", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneUUIDS(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' A fault from the server surfaces as an exception here, before any cast. CType is
            ' reached only on a successful response.
            Dim results() As Object = Me.Invoke("obtieneUUIDS", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneUUIDSAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneUUIDSAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async overload for obtieneUUIDS, following the same lazy callback setup.
        ''' </summary>
        Public Overloads Sub obtieneUUIDSAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneUUIDSOperationCompleted Is Nothing) Then
                Me.obtieneUUIDSOperationCompleted = AddressOf Me.OnobtieneUUIDSOperationCompleted
            End If
            Me.InvokeAsync("obtieneUUIDS", New Object() {rfc, filtro, ContinuationString}, Me.obtieneUUIDSOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for obtieneUUIDS. Errors reach the caller only through the event args, never
        ''' as a thrown exception on this path.
        ''' </summary>
        Private Sub OnobtieneUUIDSOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneUUIDSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneUUIDSCompleted(Me, New obtieneUUIDSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three-string query for obtieneCancelaciones. Its SOAPAction and wrapper element are
        ''' distinct from the other queries.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneCancelaciones", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCancelaciones(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Sends rfc, filtro and ContinuationString in declaration order.
            Dim results() As Object = Me.Invoke("obtieneCancelaciones", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneCancelacionesAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneCancelacionesAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the obtieneCancelaciones callback once and reuses it on later calls from the same
        ''' instance.
        ''' </summary>
        Public Overloads Sub obtieneCancelacionesAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneCancelacionesOperationCompleted Is Nothing) Then
                Me.obtieneCancelacionesOperationCompleted = AddressOf Me.OnobtieneCancelacionesOperationCompleted
            End If
            Me.InvokeAsync("obtieneCancelaciones", New Object() {rfc, filtro, ContinuationString}, Me.obtieneCancelacionesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises obtieneCancelacionesCompleted only when it has subscribers.
        ''' </summary>
        Private Sub OnobtieneCancelacionesOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneCancelacionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneCancelacionesCompleted(Me, New obtieneCancelacionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same argument layout as the other rfc-scoped queries. The one String in the response is
        ''' the whole result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneReceptores", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneReceptores(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Invokes obtieneReceptores by name, and the base class serializes the three strings
            ' into the wrapped request element.
            Dim results() As Object = Me.Invoke("obtieneReceptores", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneReceptoresAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneReceptoresAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form for obtieneReceptores with caller-supplied userState.
        ''' </summary>
        Public Overloads Sub obtieneReceptoresAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneReceptoresOperationCompleted Is Nothing) Then
                Me.obtieneReceptoresOperationCompleted = AddressOf Me.OnobtieneReceptoresOperationCompleted
            End If
            Me.InvokeAsync("obtieneReceptores", New Object() {rfc, filtro, ContinuationString}, Me.obtieneReceptoresOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for obtieneReceptores, carrying the raw results and any error.
        ''' </summary>
        Private Sub OnobtieneReceptoresOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneReceptoresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneReceptoresCompleted(Me, New obtieneReceptoresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no rfc, like obtieneVentasGlobales; only a filter and a continuation string are
        ''' sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtieneCompras", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCompras(ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Positional arguments: filtro first, ContinuationString second.
            Dim results() As Object = Me.Invoke("obtieneCompras", New Object() {filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtieneComprasAsync(ByVal filtro As String, ByVal ContinuationString As String)
            Me.obtieneComprasAsync(filtro, ContinuationString, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form for obtieneCompras. The completion arrives through obtieneComprasCompleted.
        ''' </summary>
        Public Overloads Sub obtieneComprasAsync(ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            If (Me.obtieneComprasOperationCompleted Is Nothing) Then
                Me.obtieneComprasOperationCompleted = AddressOf Me.OnobtieneComprasOperationCompleted
            End If
            Me.InvokeAsync("obtieneCompras", New Object() {filtro, ContinuationString}, Me.obtieneComprasOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Discards the completion when obtieneComprasCompleted has no handlers.
        ''' </summary>
        Private Sub OnobtieneComprasOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneComprasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneComprasCompleted(Me, New obtieneComprasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A write-style call whose three strings are sent as PartitionKey, RowKey and xml
        ''' elements. The xml argument travels as a string value, so the serializer escapes its
        ''' markup rather than embedding it as child elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/insertaLineaXML", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaLineaXML(ByVal PartitionKey As String, ByVal RowKey As String, ByVal xml As String) As String
            ' The order PartitionKey, RowKey, xml must match the parameter list. Since all three
            ' are strings, a swap compiles and sends the values under the wrong element names.
            Dim results() As Object = Me.Invoke("insertaLineaXML", New Object() {PartitionKey, RowKey, xml})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertaLineaXMLAsync(ByVal PartitionKey As String, ByVal RowKey As String, ByVal xml As String)
            Me.insertaLineaXMLAsync(PartitionKey, RowKey, xml, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of insertaLineaXML. A caller that needs confirmation must subscribe to
        ''' insertaLineaXMLCompleted before calling, or the outcome is lost.
        ''' </summary>
        Public Overloads Sub insertaLineaXMLAsync(ByVal PartitionKey As String, ByVal RowKey As String, ByVal xml As String, ByVal userState As Object)
            If (Me.insertaLineaXMLOperationCompleted Is Nothing) Then
                Me.insertaLineaXMLOperationCompleted = AddressOf Me.OninsertaLineaXMLOperationCompleted
            End If
            Me.InvokeAsync("insertaLineaXML", New Object() {PartitionKey, RowKey, xml}, Me.insertaLineaXMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises insertaLineaXMLCompleted with the result string or the error of the write.
        ''' </summary>
        Private Sub OninsertaLineaXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaLineaXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertaLineaXMLCompleted(Me, New insertaLineaXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-argument operation. The array has one element, so the wrapped request holds only
        ''' a PartitionKey child.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/recuperaVenta", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function recuperaVenta(ByVal PartitionKey As String) As String
            ' A one-element argument array matching the single parameter.
            Dim results() As Object = Me.Invoke("recuperaVenta", New Object() {PartitionKey})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub recuperaVentaAsync(ByVal PartitionKey As String)
            Me.recuperaVentaAsync(PartitionKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form for recuperaVenta, with the usual lazy callback binding.
        ''' </summary>
        Public Overloads Sub recuperaVentaAsync(ByVal PartitionKey As String, ByVal userState As Object)
            If (Me.recuperaVentaOperationCompleted Is Nothing) Then
                Me.recuperaVentaOperationCompleted = AddressOf Me.OnrecuperaVentaOperationCompleted
            End If
            Me.InvokeAsync("recuperaVenta", New Object() {PartitionKey}, Me.recuperaVentaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for recuperaVenta, converting the base args into
        ''' recuperaVentaCompletedEventArgs.
        ''' </summary>
        Private Sub OnrecuperaVentaOperationCompleted(ByVal arg As Object)
            If (Not (Me.recuperaVentaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent recuperaVentaCompleted(Me, New recuperaVentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends six strings, including expiresIn, which is a string too, so any numeric meaning is
        ''' left to the server. The token values go in the request body as plain element text, so
        ''' whatever protects them in transit comes from the endpoint's transport.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/insertaPayPal", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaPayPal(ByVal rfc As String, ByVal idDispositivo As String, ByVal tockenType As String, ByVal refreshTocken As String, ByVal accessTocken As String, ByVal expiresIn As String) As String
            ' The six values are placed in the exact order of the parameter list; the serializer
            ' relies on that position-to-element mapping.
            Dim results() As Object = Me.Invoke("insertaPayPal", New Object() {rfc, idDispositivo, tockenType, refreshTocken, accessTocken, expiresIn})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub insertaPayPalAsync(ByVal rfc As String, ByVal idDispositivo As String, ByVal tockenType As String, ByVal refreshTocken As String, ByVal accessTocken As String, ByVal expiresIn As String)
            Me.insertaPayPalAsync(rfc, idDispositivo, tockenType, refreshTocken, accessTocken, expiresIn, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of insertaPayPal. All six values plus userState are passed straight to
        ''' InvokeAsync.
        ''' </summary>
        Public Overloads Sub insertaPayPalAsync(ByVal rfc As String, ByVal idDispositivo As String, ByVal tockenType As String, ByVal refreshTocken As String, ByVal accessTocken As String, ByVal expiresIn As String, ByVal userState As Object)
            If (Me.insertaPayPalOperationCompleted Is Nothing) Then
                Me.insertaPayPalOperationCompleted = AddressOf Me.OninsertaPayPalOperationCompleted
            End If
            Me.InvokeAsync("insertaPayPal", New Object() {rfc, idDispositivo, tockenType, refreshTocken, accessTocken, expiresIn}, Me.insertaPayPalOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises insertaPayPalCompleted when there are subscribers; otherwise the outcome of the
        ''' store is dropped.
        ''' </summary>
        Private Sub OninsertaPayPalOperationCompleted(ByVal arg As Object)
            If (Not (Me.insertaPayPalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertaPayPalCompleted(Me, New insertaPayPalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument read keyed by rfc and idDispositivo, the same pair insertaPayPal takes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/obtenerPayPal", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerPayPal(ByVal rfc As String, ByVal idDispositivo As String) As String
            ' Sends rfc then idDispositivo. The stored data comes back as the single String
            ' result.
            Dim results() As Object = Me.Invoke("obtenerPayPal", New Object() {rfc, idDispositivo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub obtenerPayPalAsync(ByVal rfc As String, ByVal idDispositivo As String)
            Me.obtenerPayPalAsync(rfc, idDispositivo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of obtenerPayPal, binding its completion callback on first use.
        ''' </summary>
        Public Overloads Sub obtenerPayPalAsync(ByVal rfc As String, ByVal idDispositivo As String, ByVal userState As Object)
            If (Me.obtenerPayPalOperationCompleted Is Nothing) Then
                Me.obtenerPayPalOperationCompleted = AddressOf Me.OnobtenerPayPalOperationCompleted
            End If
            Me.InvokeAsync("obtenerPayPal", New Object() {rfc, idDispositivo}, Me.obtenerPayPalOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for obtenerPayPal, passing results, error, cancellation and userState through
        ''' to the typed event.
        ''' </summary>
        Private Sub OnobtenerPayPalOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtenerPayPalCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerPayPalCompleted(Me, New obtenerPayPalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless operation. The wrapped request element is sent with no children.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/getServerDate", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getServerDate() As String
            ' New Object(-1) {} declares upper bound -1, which gives a zero-length array. That
            ' matches the method's empty parameter list, and the base class still expects an array
            ' here rather than Nothing.
            Dim results() As Object = Me.Invoke("getServerDate", New Object(-1) {})
            ' As with every other operation, the single response value sits at index 0 and is
            ' returned as a String with no parsing in the proxy.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the userState overload with Nothing, so callers that do not track concurrent
        ''' calls can start this request without a state object.
        ''' </summary>
        Public Overloads Sub getServerDateAsync()
            Me.getServerDateAsync(Nothing)
        End Sub
        
    End Class
    
End Namespace
