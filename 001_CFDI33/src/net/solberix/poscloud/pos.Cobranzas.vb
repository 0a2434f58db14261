' Exposes a set of remote SOAP operations as client methods that send string arguments to the
' service; the blocking functions return the service's single string reply. Most operations come
' as a trio: a blocking function that calls Invoke and returns the first result, a pair of
' asynchronous overloads that call InvokeAsync, and a private handler that turns the completion
' into a typed event. On first use, the asynchronous overloads cache their completion delegate in
' a per-operation field. The handler raises its event only when a subscriber exists. The operation
' name passed as a string, and the order of the argument array, must match a SOAP-attributed
' method of this class.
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
        
        '''<remarks/>
        Public Overloads Sub marcarVentaComoCanceladoAsync(ByVal rfc As String, ByVal guid As String)
            ' Passing Nothing as the user state means the completion event reports UserState as
            ' Nothing. A caller who starts several of these calls at once cannot tell their
            ' completions apart, and has no state to hand to CancelAsync.
            Me.marcarVentaComoCanceladoAsync(rfc, guid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub marcarVentaComoCanceladoAsync(ByVal rfc As String, ByVal guid As String, ByVal userState As Object)
            ' The completion delegate is built once per client instance and kept in a field so
            ' later calls reuse it. Creating a fresh delegate each time would behave the same; the
            ' field only avoids the repeated allocation.
            If (Me.marcarVentaComoCanceladoOperationCompleted Is Nothing) Then
                Me.marcarVentaComoCanceladoOperationCompleted = AddressOf Me.OnmarcarVentaComoCanceladoOperationCompleted
            End If
            ' InvokeAsync finds the operation by this name string, so it must equal the name of a
            ' SOAP-attributed method on this class. The array must list values in that method's
            ' parameter order, here rfc then guid. The call returns at once; the cached delegate
            ' runs when the response or a failure arrives, and userState is handed back unchanged.
            Me.InvokeAsync("marcarVentaComoCancelado", New Object() {rfc, guid}, Me.marcarVentaComoCanceladoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion that InvokeAsync posts through the framework's
        ''' asynchronous-operation support. In a Windows Forms or WPF caller, it therefore runs on
        ''' the thread that started the call, so handlers may touch controls directly.
        ''' </summary>
        Private Sub OnmarcarVentaComoCanceladoOperationCompleted(ByVal arg As Object)
            ' VB exposes an event's handler list as a hidden field named after the event plus
            ' "Event". When nobody has subscribed, that field is Nothing and the completion is
            ' dropped without notice, including any Error from a failed call.
            If (Not (Me.marcarVentaComoCanceladoCompletedEvent) Is Nothing) Then
                ' The argument is typed Object only to fit the SendOrPostCallback signature; the
                ' cast recovers Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four values are forwarded in order. Subscribers should check Error and
                ' Cancelled before using the result, since Results holds no usable reply when the
                ' call failed or was cancelled.
                RaiseEvent marcarVentaComoCanceladoCompleted(Me, New marcarVentaComoCanceladoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertSales", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertSales(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Invoke blocks the calling thread until the response is parsed. It serializes
            ' container, file and Data as child elements of a wrapper element named after the
            ' operation, as the Literal and Wrapped settings in the attribute require. A SOAP
            ' fault surfaces as a SoapException and a transport failure as a WebException.
            Dim results() As Object = Me.Invoke("insertSales", New Object() {container, file, Data})
            ' The first array element holds the operation's return value. If the response carries
            ' no value, the element is Nothing and the CType yields Nothing rather than an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertSalesAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            ' Forwards Nothing as user state, so the insertSalesCompleted event carries nothing
            ' that ties it to a particular call.
            Me.insertSalesAsync(container, file, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertSalesAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            ' The field is tested and set without a lock, so two threads racing here can each
            ' create a delegate. This is harmless, because both delegates point at the same
            ' handler.
            If (Me.insertSalesOperationCompleted Is Nothing) Then
                Me.insertSalesOperationCompleted = AddressOf Me.OninsertSalesOperationCompleted
            End If
            ' The argument array mirrors the blocking insertSales call exactly, so both paths send
            ' the same request body.
            Me.InvokeAsync("insertSales", New Object() {container, file, Data}, Me.insertSalesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the untyped completion callback to the insertSalesCompleted event. It is reached
        ''' through the delegate that the asynchronous overload caches in
        ''' insertSalesOperationCompleted.
        ''' </summary>
        Private Sub OninsertSalesOperationCompleted(ByVal arg As Object)
            ' Skips both the cast and the allocation of event arguments when no handler is
            ' attached.
            If (Not (Me.insertSalesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments hold the raw Results array; the service's string reply sits
                ' at index 0, as in the blocking path.
                RaiseEvent insertSalesCompleted(Me, New insertSalesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarPOSString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarPOSString(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Same request shape as insertSales (container, file and Data, all strings) but with a
            ' different operation name and SOAPAction, so the request is addressed to a different
            ' remote operation.
            Dim results() As Object = Me.Invoke("insertarPOSString", New Object() {container, file, Data})
            ' Returns the service's reply untouched; this client does not parse or check it.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarPOSStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            ' Short overload for callers that do not need to correlate completions with their
            ' calls.
            Me.insertarPOSStringAsync(container, file, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarPOSStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call only and reused afterwards
            ' for this operation.
            If (Me.insertarPOSStringOperationCompleted Is Nothing) Then
                Me.insertarPOSStringOperationCompleted = AddressOf Me.OninsertarPOSStringOperationCompleted
            End If
            ' The name string and argument order must stay in step with the insertarPOSString
            ' function above. Renaming that function without updating this string would leave
            ' InvokeAsync unable to find the method.
            Me.InvokeAsync("insertarPOSString", New Object() {container, file, Data}, Me.insertarPOSStringOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per insertarPOSStringAsync call, whether the call succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OninsertarPOSStringOperationCompleted(ByVal arg As Object)
            ' A missing subscriber means the result, and any failure, is discarded.
            If (Not (Me.insertarPOSStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion is handed on with the instance as sender, so one handler can
                ' serve several client instances.
                RaiseEvent insertarPOSStringCompleted(Me, New insertarPOSStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarPOSStringAzureGuid", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarPOSStringAzureGuid(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Sends the same three strings as insertarPOSString; the operation name and SOAPAction
            ' are the only differences in the request.
            Dim results() As Object = Me.Invoke("insertarPOSStringAzureGuid", New Object() {container, file, Data})
            ' The reply is returned as the service sent it; no format is imposed here.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarPOSStringAzureGuidAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            ' Convenience overload with no user state.
            Me.insertarPOSStringAzureGuidAsync(container, file, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarPOSStringAzureGuidAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            ' Lazily binds the completion handler for this operation to its own field, so events
            ' for different operations never cross.
            If (Me.insertarPOSStringAzureGuidOperationCompleted Is Nothing) Then
                Me.insertarPOSStringAzureGuidOperationCompleted = AddressOf Me.OninsertarPOSStringAzureGuidOperationCompleted
            End If
            ' The array order container, file, Data must match the parameter order of
            ' insertarPOSStringAzureGuid.
            Me.InvokeAsync("insertarPOSStringAzureGuid", New Object() {container, file, Data}, Me.insertarPOSStringAzureGuidOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarPOSStringAzureGuidOperationCompleted(ByVal arg As Object)
            ' The completion is dropped when no one listens to
            ' insertarPOSStringAzureGuidCompleted.
            If (Not (Me.insertarPOSStringAzureGuidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through unchanged from the framework's
                ' completion arguments.
                RaiseEvent insertarPOSStringAzureGuidCompleted(Me, New insertarPOSStringAzureGuidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarVentaPendiente", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarVentaPendiente(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Blocking call; any exception from Invoke propagates to the caller unchanged, because
            ' nothing here catches it.
            Dim results() As Object = Me.Invoke("insertarVentaPendiente", New Object() {container, file, Data})
            ' Index 0 is the only result read; the wrapped response is expected to carry a single
            ' return element.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarVentaPendienteAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            ' Delegates to the four-argument overload with Nothing as the state.
            Me.insertarVentaPendienteAsync(container, file, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarVentaPendienteAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            ' First-use initialization of the cached completion delegate.
            If (Me.insertarVentaPendienteOperationCompleted Is Nothing) Then
                Me.insertarVentaPendienteOperationCompleted = AddressOf Me.OninsertarVentaPendienteOperationCompleted
            End If
            ' Returns before the service answers; the result arrives only through
            ' insertarVentaPendienteCompleted.
            Me.InvokeAsync("insertarVentaPendiente", New Object() {container, file, Data}, Me.insertarVentaPendienteOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarVentaPendienteOperationCompleted(ByVal arg As Object)
            ' No subscriber, no event: the completion is silently ignored.
            If (Not (Me.insertarVentaPendienteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion in the operation-specific event arguments type before
                ' raising.
                RaiseEvent insertarVentaPendienteCompleted(Me, New insertarVentaPendienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarCobranza", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarCobranza(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Sends container, file and Data in that order; because all three are strings,
            ' swapping two arguments at a call site compiles but sends the values under the wrong
            ' element names.
            Dim results() As Object = Me.Invoke("insertarCobranza", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarCobranzaAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            ' Omits the user state, so the completion cannot be matched to this specific call.
            Me.insertarCobranzaAsync(container, file, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarCobranzaAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            ' Caches the completion delegate on first asynchronous use.
            If (Me.insertarCobranzaOperationCompleted Is Nothing) Then
                Me.insertarCobranzaOperationCompleted = AddressOf Me.OninsertarCobranzaOperationCompleted
            End If
            ' The argument array matches the blocking insertarCobranza call, so both paths produce
            ' the same request.
            Me.InvokeAsync("insertarCobranza", New Object() {container, file, Data}, Me.insertarCobranzaOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarCobranzaOperationCompleted(ByVal arg As Object)
            ' When nothing is attached to insertarCobranzaCompleted, the response and any error
            ' are lost.
            If (Not (Me.insertarCobranzaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised with the full completion state, so subscribers can detect failure through
                ' Error.
                RaiseEvent insertarCobranzaCompleted(Me, New insertarCobranzaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneCobranzas", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCobranzas(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' rfc, filtro and ContinuationString are forwarded verbatim; this client neither
            ' builds nor checks the filter or continuation text.
            Dim results() As Object = Me.Invoke("obtieneCobranzas", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneCobranzasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            ' Short form of obtieneCobranzasAsync without user state.
            Me.obtieneCobranzasAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneCobranzasAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            ' One delegate per client instance serves every obtieneCobranzasAsync call.
            If (Me.obtieneCobranzasOperationCompleted Is Nothing) Then
                Me.obtieneCobranzasOperationCompleted = AddressOf Me.OnobtieneCobranzasOperationCompleted
            End If
            ' Same three values in the same order as the blocking obtieneCobranzas call.
            Me.InvokeAsync("obtieneCobranzas", New Object() {rfc, filtro, ContinuationString}, Me.obtieneCobranzasOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneCobranzasOperationCompleted(ByVal arg As Object)
            ' Completions are discarded when obtieneCobranzasCompleted has no handler.
            If (Not (Me.obtieneCobranzasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results keeps the raw object array; the reply string is its first element.
                RaiseEvent obtieneCobranzasCompleted(Me, New obtieneCobranzasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneVentasPendientes", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneVentasPendientes(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Same parameter shape as obtieneCobranzas, with a different operation name.
            Dim results() As Object = Me.Invoke("obtieneVentasPendientes", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneVentasPendientesAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            ' Passes Nothing as user state to the full overload.
            Me.obtieneVentasPendientesAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneVentasPendientesAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            ' Binds the completion handler once and keeps it for later calls.
            If (Me.obtieneVentasPendientesOperationCompleted Is Nothing) Then
                Me.obtieneVentasPendientesOperationCompleted = AddressOf Me.OnobtieneVentasPendientesOperationCompleted
            End If
            ' The order rfc, filtro, ContinuationString must match the parameters of
            ' obtieneVentasPendientes.
            Me.InvokeAsync("obtieneVentasPendientes", New Object() {rfc, filtro, ContinuationString}, Me.obtieneVentasPendientesOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneVentasPendientesOperationCompleted(ByVal arg As Object)
            ' Unobserved completions, including failures, are ignored.
            If (Not (Me.obtieneVentasPendientesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneVentasPendientesCompleted(Me, New obtieneVentasPendientesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneCobranza", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCobranza(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Takes the same three strings as obtieneCobranzas; only the operation name differs in
            ' the request.
            Dim results() As Object = Me.Invoke("obtieneCobranza", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneCobranzaAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            ' Forwards Nothing as user state.
            Me.obtieneCobranzaAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneCobranzaAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            ' Creates the completion delegate on first use.
            If (Me.obtieneCobranzaOperationCompleted Is Nothing) Then
                Me.obtieneCobranzaOperationCompleted = AddressOf Me.OnobtieneCobranzaOperationCompleted
            End If
            ' Nonblocking; the reply is delivered through obtieneCobranzaCompleted.
            Me.InvokeAsync("obtieneCobranza", New Object() {rfc, filtro, ContinuationString}, Me.obtieneCobranzaOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneCobranzaOperationCompleted(ByVal arg As Object)
            If (Not (Me.obtieneCobranzaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the typed event arguments from the framework completion, with all four
                ' values unchanged.
                RaiseEvent obtieneCobranzaCompleted(Me, New obtieneCobranzaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarCodeString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarCodeString(ByVal container As String, ByVal file As String, ByVal Data As String) As String
            ' Sends container, file and Data as wrapped literal elements and blocks until the
            ' reply is parsed.
            Dim results() As Object = Me.Invoke("insertarCodeString", New Object() {container, file, Data})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarCodeStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String)
            ' No-state overload of insertarCodeStringAsync.
            Me.insertarCodeStringAsync(container, file, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarCodeStringAsync(ByVal container As String, ByVal file As String, ByVal Data As String, ByVal userState As Object)
            ' Lazily caches the completion delegate for this operation.
            If (Me.insertarCodeStringOperationCompleted Is Nothing) Then
                Me.insertarCodeStringOperationCompleted = AddressOf Me.OninsertarCodeStringOperationCompleted
            End If
            ' Name string and argument order must match the insertarCodeString function.
            Me.InvokeAsync("insertarCodeString", New Object() {container, file, Data}, Me.insertarCodeStringOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarCodeStringOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when insertarCodeStringCompleted has no subscriber.
            If (Not (Me.insertarCodeStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarCodeStringCompleted(Me, New insertarCodeStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneCodeString", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneCodeString(ByVal container As String, ByVal fileName As String) As String
            ' The wrapper element names come from this function's parameter names, so this
            ' operation's second element is fileName rather than file as in the insert operations.
            ' Renaming a parameter changes the XML the service receives.
            Dim results() As Object = Me.Invoke("obtieneCodeString", New Object() {container, fileName})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneCodeStringAsync(ByVal container As String, ByVal fileName As String)
            ' Convenience overload with Nothing as user state.
            Me.obtieneCodeStringAsync(container, fileName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneCodeStringAsync(ByVal container As String, ByVal fileName As String, ByVal userState As Object)
            ' Initializes the cached delegate on the first asynchronous call.
            If (Me.obtieneCodeStringOperationCompleted Is Nothing) Then
                Me.obtieneCodeStringOperationCompleted = AddressOf Me.OnobtieneCodeStringOperationCompleted
            End If
            ' Two-element array, matching the two parameters of obtieneCodeString.
            Me.InvokeAsync("obtieneCodeString", New Object() {container, fileName}, Me.obtieneCodeStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneCodeStringOperationCompleted(ByVal arg As Object)
            ' The reply is dropped if nobody subscribed to obtieneCodeStringCompleted.
            If (Not (Me.obtieneCodeStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the completion state so subscribers can tell success from failure or
                ' cancellation.
                RaiseEvent obtieneCodeStringCompleted(Me, New obtieneCodeStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertar", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertar(ByVal rfc As String, ByVal guid As String, ByVal Data As String, ByVal tipo As String) As String
            ' Four values in the order rfc, guid, Data, tipo; the wrapped request lists the
            ' elements in this same order.
            Dim results() As Object = Me.Invoke("insertar", New Object() {rfc, guid, Data, tipo})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarAsync(ByVal rfc As String, ByVal guid As String, ByVal Data As String, ByVal tipo As String)
            ' Forwards Nothing as user state, so concurrent insertarAsync calls are
            ' indistinguishable at completion.
            Me.insertarAsync(rfc, guid, Data, tipo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarAsync(ByVal rfc As String, ByVal guid As String, ByVal Data As String, ByVal tipo As String, ByVal userState As Object)
            ' Caches the delegate for the insertar completion on first use.
            If (Me.insertarOperationCompleted Is Nothing) Then
                Me.insertarOperationCompleted = AddressOf Me.OninsertarOperationCompleted
            End If
            ' The array order must stay identical to the insertar parameter list.
            Me.InvokeAsync("insertar", New Object() {rfc, guid, Data, tipo}, Me.insertarOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarOperationCompleted(ByVal arg As Object)
            ' No handler means the outcome of the call is not observed.
            If (Not (Me.insertarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarCompleted(Me, New insertarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarSKU", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarSKU(ByVal rfc As String, ByVal idSku As String, ByVal Data As String) As String
            ' Sends rfc, idSku and Data; idSku is passed through as a string without validation.
            Dim results() As Object = Me.Invoke("insertarSKU", New Object() {rfc, idSku, Data})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarSKUAsync(ByVal rfc As String, ByVal idSku As String, ByVal Data As String)
            ' Short overload without user state.
            Me.insertarSKUAsync(rfc, idSku, Data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarSKUAsync(ByVal rfc As String, ByVal idSku As String, ByVal Data As String, ByVal userState As Object)
            ' Binds the completion delegate lazily.
            If (Me.insertarSKUOperationCompleted Is Nothing) Then
                Me.insertarSKUOperationCompleted = AddressOf Me.OninsertarSKUOperationCompleted
            End If
            ' Mirrors the blocking insertarSKU argument order.
            Me.InvokeAsync("insertarSKU", New Object() {rfc, idSku, Data}, Me.insertarSKUOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarSKUOperationCompleted(ByVal arg As Object)
            ' Skips raising when insertarSKUCompleted has no subscriber.
            If (Not (Me.insertarSKUCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarSKUCompleted(Me, New insertarSKUCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertarSKUZona", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertarSKUZona(ByVal rfc As String, ByVal idSku As String, ByVal Data As String, ByVal sZona As String) As String
            ' Like insertarSKU, with sZona appended as a fourth element; the extra parameter makes
            ' this a separate remote operation rather than an overload.
            Dim results() As Object = Me.Invoke("insertarSKUZona", New Object() {rfc, idSku, Data, sZona})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertarSKUZonaAsync(ByVal rfc As String, ByVal idSku As String, ByVal Data As String, ByVal sZona As String)
            ' Passes Nothing as the state to the five-argument overload.
            Me.insertarSKUZonaAsync(rfc, idSku, Data, sZona, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertarSKUZonaAsync(ByVal rfc As String, ByVal idSku As String, ByVal Data As String, ByVal sZona As String, ByVal userState As Object)
            ' Lazily creates the completion delegate for this operation.
            If (Me.insertarSKUZonaOperationCompleted Is Nothing) Then
                Me.insertarSKUZonaOperationCompleted = AddressOf Me.OninsertarSKUZonaOperationCompleted
            End If
            ' Four values, in the parameter order of insertarSKUZona.
            Me.InvokeAsync("insertarSKUZona", New Object() {rfc, idSku, Data, sZona}, Me.insertarSKUZonaOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertarSKUZonaOperationCompleted(ByVal arg As Object)
            ' Drops the completion when no one listens.
            If (Not (Me.insertarSKUZonaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertarSKUZonaCompleted(Me, New insertarSKUZonaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneSKUs", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneSKUs(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String) As String
            ' Same rfc, filtro, ContinuationString shape as the other listing operations,
            ' forwarded unchanged.
            Dim results() As Object = Me.Invoke("obtieneSKUs", New Object() {rfc, filtro, ContinuationString})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneSKUsAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String)
            ' No-state overload.
            Me.obtieneSKUsAsync(rfc, filtro, ContinuationString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneSKUsAsync(ByVal rfc As String, ByVal filtro As String, ByVal ContinuationString As String, ByVal userState As Object)
            ' First-use binding of the completion handler.
            If (Me.obtieneSKUsOperationCompleted Is Nothing) Then
                Me.obtieneSKUsOperationCompleted = AddressOf Me.OnobtieneSKUsOperationCompleted
            End If
            ' Argument order matches the obtieneSKUs parameters.
            Me.InvokeAsync("obtieneSKUs", New Object() {rfc, filtro, ContinuationString}, Me.obtieneSKUsOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneSKUsOperationCompleted(ByVal arg As Object)
            ' Ignored when obtieneSKUsCompleted has no handler.
            If (Not (Me.obtieneSKUsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneSKUsCompleted(Me, New obtieneSKUsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/obtieneSKU", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneSKU(ByVal rfc As String, ByVal idsku As String) As String
            ' Two-element request of rfc and idsku; the element name follows this parameter's
            ' spelling, idsku, not the idSku used by the insert operations.
            Dim results() As Object = Me.Invoke("obtieneSKU", New Object() {rfc, idsku})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneSKUAsync(ByVal rfc As String, ByVal idsku As String)
            ' Forwards Nothing as user state.
            Me.obtieneSKUAsync(rfc, idsku, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneSKUAsync(ByVal rfc As String, ByVal idsku As String, ByVal userState As Object)
            ' Caches the completion delegate once per instance.
            If (Me.obtieneSKUOperationCompleted Is Nothing) Then
                Me.obtieneSKUOperationCompleted = AddressOf Me.OnobtieneSKUOperationCompleted
            End If
            ' Same two values as the blocking obtieneSKU call.
            Me.InvokeAsync("obtieneSKU", New Object() {rfc, idsku}, Me.obtieneSKUOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneSKUOperationCompleted(ByVal arg As Object)
            ' Completions go unreported when obtieneSKUCompleted has no subscriber.
            If (Not (Me.obtieneSKUCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtieneSKUCompleted(Me, New obtieneSKUCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/mensajeCorreo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function mensajeCorreo(ByVal rfc As String, ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String) As String
            ' Six strings are sent in the order rfc, nombreEmisor, correo, receptorNombre, asunto,
            ' s. All are String, so a swapped argument at a call site compiles and silently sends
            ' values under the wrong element names.
            Dim results() As Object = Me.Invoke("mensajeCorreo", New Object() {rfc, nombreEmisor, correo, receptorNombre, asunto, s})
            ' Returns the service's reply string as is.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub mensajeCorreoAsync(ByVal rfc As String, ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String)
            ' Short overload passing Nothing as user state.
            Me.mensajeCorreoAsync(rfc, nombreEmisor, correo, receptorNombre, asunto, s, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub mensajeCorreoAsync(ByVal rfc As String, ByVal nombreEmisor As String, ByVal correo As String, ByVal receptorNombre As String, ByVal asunto As String, ByVal s As String, ByVal userState As Object)
            ' Lazily binds the mensajeCorreo completion delegate on the first asynchronous call.
            If (Me.mensajeCorreoOperationCompleted Is Nothing) Then
                Me.mensajeCorreoOperationCompleted = AddressOf Me.OnmensajeCorreoOperationCompleted
            End If
            ' The six-element array must follow the parameter order of mensajeCorreo; the call
            ' returns at once and completion flows through the cached delegate.
            Me.InvokeAsync("mensajeCorreo", New Object() {rfc, nombreEmisor, correo, receptorNombre, asunto, s}, Me.mensajeCorreoOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
