' Wraps a set of SOAP operations on the pos.example service as methods of a SoapHttpClientProtocol
' proxy, most offered in a blocking form and an event-based asynchronous form. A blocking call
' packs its arguments into an object array in declaration order, hands that array to Invoke under
' the operation's name, and returns element 0 of the reply converted to the declared type. An
' asynchronous call stores a completion delegate in a per-operation field on first use and passes
' it to InvokeAsync with an optional userState. When the request ends, the matching handler wraps
' the framework's InvokeCompletedEventArgs in the operation's typed event arguments and raises the
' matching Completed event. The delegate fields and events are shared with the rest of the partial
' class, so each operation name ties together an Invoke string, a callback and an event.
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
        ''' Runs as the callback InvokeAsync calls when an insertaMensajes request ends, whether it
        ''' succeeded, faulted or was cancelled. It is where the untyped completion becomes the
        ''' typed insertaMensajesCompleted event.
        ''' </summary>
        Private Sub OninsertaMensajesOperationCompleted(ByVal arg As Object)
            ' insertaMensajesCompletedEvent is the backing delegate VB keeps for the
            ' insertaMensajesCompleted event, and it is Nothing while no handler is attached. In
            ' that case the result, including any error it carries, is dropped without building
            ' event arguments.
            If (Not (Me.insertaMensajesCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this cast holds.
                ' It carries the raw results array, any exception, the cancel flag and the
                ' caller's userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four values pass through unchanged, so a server fault or transport error
                ' arrives in Error instead of being thrown on this thread. Handlers must check
                ' Error and Cancelled before they read a result.
                RaiseEvent insertaMensajesCompleted(Me, New insertaMensajesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/obtieneMensajes", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneMensajes(ByVal rfc As String, ByVal receptor As String) As String
            ' Invoke resolves the operation's metadata from this string, so it must equal the
            ' method name exactly. Array elements are serialized by position as the wrapped
            ' request's children, so their order must match the parameters. A SOAP fault or HTTP
            ' failure is thrown as an exception from this call.
            Dim results() As Object = Me.Invoke("obtieneMensajes", New Object() {rfc, receptor})
            ' Element 0 holds the operation's return value, since the operation has no ByRef
            ' parameters. If that value is Nothing, CType yields a Nothing string, not an empty
            ' one, so callers should test for Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneMensajesAsync(ByVal rfc As String, ByVal receptor As String)
            ' Forwards with a Nothing userState, so a completion handler cannot tell concurrent
            ' obtieneMensajes calls apart by their state object.
            Me.obtieneMensajesAsync(rfc, receptor, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneMensajesAsync(ByVal rfc As String, ByVal receptor As String, ByVal userState As Object)
            ' The callback delegate is built once per proxy instance and reused by later calls.
            ' The check takes no lock, but two racing threads would each store a delegate to the
            ' same method, so either result works.
            If (Me.obtieneMensajesOperationCompleted Is Nothing) Then
                Me.obtieneMensajesOperationCompleted = AddressOf Me.OnobtieneMensajesOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply arrives later through the stored callback,
            ' which the framework posts to the synchronization context that was current when this
            ' call started, such as a UI thread.
            Me.InvokeAsync("obtieneMensajes", New Object() {rfc, receptor}, Me.obtieneMensajesOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneMensajesOperationCompleted(ByVal arg As Object)
            ' The check and raise follow the same pattern as the insertaMensajes handler above,
            ' but they read the obtieneMensajes backing field. Each operation's result therefore
            ' reaches only its own subscribers.
            If (Not (Me.obtieneMensajesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Me is passed as sender, so one handler attached to several proxy instances can
                ' tell which instance finished.
                RaiseEvent obtieneMensajesCompleted(Me, New obtieneMensajesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/obtieneMensaje", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneMensaje(ByVal rfc As String, ByVal guidMensaje As String) As String
            ' Has the same two-string shape as obtieneMensajes, but sends guidMensaje second.
            ' Swapping the array elements would put each value under the other parameter's element
            ' name in the request.
            Dim results() As Object = Me.Invoke("obtieneMensaje", New Object() {rfc, guidMensaje})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String)
            ' Shorter overload for callers that do not need to match a completion to a particular
            ' request.
            Me.obtieneMensajeAsync(rfc, guidMensaje, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtieneMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String, ByVal userState As Object)
            ' obtieneMensajeOperationCompleted is a separate field from the obtieneMensajes one,
            ' which keeps the callbacks of these two similarly named operations apart.
            If (Me.obtieneMensajeOperationCompleted Is Nothing) Then
                Me.obtieneMensajeOperationCompleted = AddressOf Me.OnobtieneMensajeOperationCompleted
            End If
            ' InvokeAsync resolves metadata from this string just as Invoke does. It must match
            ' both the blocking method's name and the callback wired on the line above.
            Me.InvokeAsync("obtieneMensaje", New Object() {rfc, guidMensaje}, Me.obtieneMensajeOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtieneMensajeOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the finished obtieneMensaje reply is discarded here.
            If (Not (Me.obtieneMensajeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments get the full results array, and element 0 is the string the
                ' server returned.
                RaiseEvent obtieneMensajeCompleted(Me, New obtieneMensajeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/entendidoMensaje", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function entendidoMensaje(ByVal rfc As String, ByVal guidMensaje As String) As String
            ' Sends rfc and guidMensaje as a wrapped entendidoMensaje request. The server's reply
            ' string comes back as is, with no parsing or status check on this side.
            Dim results() As Object = Me.Invoke("entendidoMensaje", New Object() {rfc, guidMensaje})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub entendidoMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String)
            ' Passes Nothing as userState, so all calls made through this overload share the same
            ' null state.
            Me.entendidoMensajeAsync(rfc, guidMensaje, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub entendidoMensajeAsync(ByVal rfc As String, ByVal guidMensaje As String, ByVal userState As Object)
            ' The entendidoMensaje delegate is created lazily on the first asynchronous call and
            ' kept for the proxy's lifetime.
            If (Me.entendidoMensajeOperationCompleted Is Nothing) Then
                Me.entendidoMensajeOperationCompleted = AddressOf Me.OnentendidoMensajeOperationCompleted
            End If
            ' The argument array must list the same two values in the same order as the blocking
            ' entendidoMensaje call above.
            Me.InvokeAsync("entendidoMensaje", New Object() {rfc, guidMensaje}, Me.entendidoMensajeOperationCompleted, userState)
        End Sub
        
        Private Sub OnentendidoMensajeOperationCompleted(ByVal arg As Object)
            ' Skipping the raise when nothing is subscribed also means that an error from this
            ' request is never reported anywhere.
            If (Not (Me.entendidoMensajeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent entendidoMensajeCompleted(Me, New entendidoMensajeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/insertaDispositivos", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaDispositivos(ByVal rfc As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal SQLString As String) As String
            ' Packs seven arguments in signature order. descuento is boxed as an Integer and
            ' serialized as a number, while the other six go as strings. SQLString is handed to
            ' the serializer unchanged, with no inspection on this side.
            Dim results() As Object = Me.Invoke("insertaDispositivos", New Object() {rfc, concentrador, nombre, tipo, almacen, descuento, SQLString})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertaDispositivosAsync(ByVal rfc As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal SQLString As String)
            ' Forwards all seven values plus Nothing. Any parameter added to the blocking method
            ' must also be added to both async overloads and to both argument arrays.
            Me.insertaDispositivosAsync(rfc, concentrador, nombre, tipo, almacen, descuento, SQLString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertaDispositivosAsync(ByVal rfc As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal SQLString As String, ByVal userState As Object)
            ' Each asynchronous call reuses the same insertaDispositivos callback instance once it
            ' has been created.
            If (Me.insertaDispositivosOperationCompleted Is Nothing) Then
                Me.insertaDispositivosOperationCompleted = AddressOf Me.OninsertaDispositivosOperationCompleted
            End If
            ' descuento keeps sixth position here as in the blocking call. Moving it would place
            ' an Integer where the serializer expects a string, and the request would fail.
            Me.InvokeAsync("insertaDispositivos", New Object() {rfc, concentrador, nombre, tipo, almacen, descuento, SQLString}, Me.insertaDispositivosOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaDispositivosOperationCompleted(ByVal arg As Object)
            ' When a handler is attached, it receives the reply string, or the error if the
            ' request failed.
            If (Not (Me.insertaDispositivosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertaDispositivosCompleted(Me, New insertaDispositivosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/insertMobileDevice", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertMobileDevice(ByVal rfc As String, ByVal guid As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal SQLString As String) As String
            ' Takes the same seven-value layout as insertaDispositivos, except that guid replaces
            ' concentrador in second position. The two calls therefore send different element
            ' names even though their arrays look alike.
            Dim results() As Object = Me.Invoke("insertMobileDevice", New Object() {rfc, guid, nombre, tipo, almacen, descuento, SQLString})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub insertMobileDeviceAsync(ByVal rfc As String, ByVal guid As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal SQLString As String)
            ' Forwards to the userState overload with Nothing, keeping the seven arguments in the
            ' same order.
            Me.insertMobileDeviceAsync(rfc, guid, nombre, tipo, almacen, descuento, SQLString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub insertMobileDeviceAsync(ByVal rfc As String, ByVal guid As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal SQLString As String, ByVal userState As Object)
            ' Creates the insertMobileDevice callback on first use, so later calls skip the
            ' delegate allocation.
            If (Me.insertMobileDeviceOperationCompleted Is Nothing) Then
                Me.insertMobileDeviceOperationCompleted = AddressOf Me.OninsertMobileDeviceOperationCompleted
            End If
            ' The operation string, the array and the callback must all refer to
            ' insertMobileDevice. A mismatch would route metadata or completion to another
            ' operation.
            Me.InvokeAsync("insertMobileDevice", New Object() {rfc, guid, nombre, tipo, almacen, descuento, SQLString}, Me.insertMobileDeviceOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertMobileDeviceOperationCompleted(ByVal arg As Object)
            ' No subscriber means the result of insertMobileDevice is never delivered.
            If (Not (Me.insertMobileDeviceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertMobileDeviceCompleted(Me, New insertMobileDeviceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/obtenerDispositivo", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerDispositivo(ByVal rfc As String, ByVal guidDispositivo As String) As String
            ' Fetches by rfc and guidDispositivo and returns the server's string as is.
            Dim results() As Object = Me.Invoke("obtenerDispositivo", New Object() {rfc, guidDispositivo})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtenerDispositivoAsync(ByVal rfc As String, ByVal guidDispositivo As String)
            ' Convenience overload with no userState.
            Me.obtenerDispositivoAsync(rfc, guidDispositivo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtenerDispositivoAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal userState As Object)
            ' Uses its own obtenerDispositivo field, distinct from the plural obtenerDispositivos
            ' one further down.
            If (Me.obtenerDispositivoOperationCompleted Is Nothing) Then
                Me.obtenerDispositivoOperationCompleted = AddressOf Me.OnobtenerDispositivoOperationCompleted
            End If
            ' Starts the request and returns without waiting. The callback stored above fires once
            ' when the request ends.
            Me.InvokeAsync("obtenerDispositivo", New Object() {rfc, guidDispositivo}, Me.obtenerDispositivoOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerDispositivoOperationCompleted(ByVal arg As Object)
            ' The result is discarded when no handler is attached to obtenerDispositivoCompleted.
            If (Not (Me.obtenerDispositivoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerDispositivoCompleted(Me, New obtenerDispositivoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/obtenerDispositivos", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerDispositivos(ByVal rfc As String) As String
            ' Sends only rfc, but still as a one-element array, because Invoke always takes the
            ' full parameter list as an array.
            Dim results() As Object = Me.Invoke("obtenerDispositivos", New Object() {rfc})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtenerDispositivosAsync(ByVal rfc As String)
            ' Forwards rfc and a Nothing userState.
            Me.obtenerDispositivosAsync(rfc, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtenerDispositivosAsync(ByVal rfc As String, ByVal userState As Object)
            ' The obtenerDispositivos callback is created once and shared by every later
            ' asynchronous call on this instance.
            If (Me.obtenerDispositivosOperationCompleted Is Nothing) Then
                Me.obtenerDispositivosOperationCompleted = AddressOf Me.OnobtenerDispositivosOperationCompleted
            End If
            ' The single-element array here mirrors the blocking call and must stay in step with
            ' it if parameters change.
            Me.InvokeAsync("obtenerDispositivos", New Object() {rfc}, Me.obtenerDispositivosOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerDispositivosOperationCompleted(ByVal arg As Object)
            ' Wraps the framework's completion data in obtenerDispositivosCompletedEventArgs for
            ' subscribers.
            If (Not (Me.obtenerDispositivosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerDispositivosCompleted(Me, New obtenerDispositivosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/actualizaDispositivos", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function actualizaDispositivos(ByVal rfc As String, ByVal guidDispositivo As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal sql As String) As String
            ' Sends eight values in order, with sql last. The parameter is named sql here, not
            ' SQLString as in the insert calls, and the request element names follow these
            ' parameter names.
            Dim results() As Object = Me.Invoke("actualizaDispositivos", New Object() {rfc, guidDispositivo, concentrador, nombre, tipo, almacen, descuento, sql})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub actualizaDispositivosAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal sql As String)
            ' Forwards all eight values and a Nothing userState.
            Me.actualizaDispositivosAsync(rfc, guidDispositivo, concentrador, nombre, tipo, almacen, descuento, sql, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub actualizaDispositivosAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal sql As String, ByVal userState As Object)
            ' Lazily wires the actualizaDispositivos completion callback.
            If (Me.actualizaDispositivosOperationCompleted Is Nothing) Then
                Me.actualizaDispositivosOperationCompleted = AddressOf Me.OnactualizaDispositivosOperationCompleted
            End If
            ' The order must match the blocking actualizaDispositivos call: descuento is seventh
            ' and sql eighth.
            Me.InvokeAsync("actualizaDispositivos", New Object() {rfc, guidDispositivo, concentrador, nombre, tipo, almacen, descuento, sql}, Me.actualizaDispositivosOperationCompleted, userState)
        End Sub
        
        Private Sub OnactualizaDispositivosOperationCompleted(ByVal arg As Object)
            ' Raises actualizaDispositivosCompleted only when at least one handler is attached.
            If (Not (Me.actualizaDispositivosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent actualizaDispositivosCompleted(Me, New actualizaDispositivosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/actualizaDispositivo", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function actualizaDispositivo(ByVal rfc As String, ByVal guidDispositivo As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal sql As String, ByVal ventas As Boolean, ByVal facturas As Boolean, ByVal pedidos As Boolean, ByVal productos As Boolean, ByVal masterproductos As Boolean, ByVal zona As String) As String
            ' Sends fourteen arguments: the eight of actualizaDispositivos, then five Booleans and
            ' zona. The Booleans are boxed into the array and sent as XML booleans. Swapping any
            ' two of ventas through masterproductos compiles without error but sends the values
            ' under the wrong names.
            Dim results() As Object = Me.Invoke("actualizaDispositivo", New Object() {rfc, guidDispositivo, concentrador, nombre, tipo, almacen, descuento, sql, ventas, facturas, pedidos, productos, masterproductos, zona})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub actualizaDispositivoAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal sql As String, ByVal ventas As Boolean, ByVal facturas As Boolean, ByVal pedidos As Boolean, ByVal productos As Boolean, ByVal masterproductos As Boolean, ByVal zona As String)
            ' Forwards all fourteen values plus a Nothing userState to the full overload.
            Me.actualizaDispositivoAsync(rfc, guidDispositivo, concentrador, nombre, tipo, almacen, descuento, sql, ventas, facturas, pedidos, productos, masterproductos, zona, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub actualizaDispositivoAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal concentrador As String, ByVal nombre As String, ByVal tipo As String, ByVal almacen As String, ByVal descuento As Integer, ByVal sql As String, ByVal ventas As Boolean, ByVal facturas As Boolean, ByVal pedidos As Boolean, ByVal productos As Boolean, ByVal masterproductos As Boolean, ByVal zona As String, ByVal userState As Object)
            ' Stores the actualizaDispositivo callback on first use. It is a separate field from
            ' the plural actualizaDispositivos one.
            If (Me.actualizaDispositivoOperationCompleted Is Nothing) Then
                Me.actualizaDispositivoOperationCompleted = AddressOf Me.OnactualizaDispositivoOperationCompleted
            End If
            ' This fourteen-element array must list the values in exactly the order of the
            ' blocking actualizaDispositivo call.
            Me.InvokeAsync("actualizaDispositivo", New Object() {rfc, guidDispositivo, concentrador, nombre, tipo, almacen, descuento, sql, ventas, facturas, pedidos, productos, masterproductos, zona}, Me.actualizaDispositivoOperationCompleted, userState)
        End Sub
        
        Private Sub OnactualizaDispositivoOperationCompleted(ByVal arg As Object)
            ' A finished actualizaDispositivo request with no subscriber is dropped here.
            If (Not (Me.actualizaDispositivoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent actualizaDispositivoCompleted(Me, New actualizaDispositivoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/eliminaDispositivos", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eliminaDispositivos(ByVal rfc As String, ByVal guidDispositivo As String) As String
            ' Sends rfc and guidDispositivo and returns the reply string unchanged.
            Dim results() As Object = Me.Invoke("eliminaDispositivos", New Object() {rfc, guidDispositivo})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub eliminaDispositivosAsync(ByVal rfc As String, ByVal guidDispositivo As String)
            ' Forwards with Nothing as userState.
            Me.eliminaDispositivosAsync(rfc, guidDispositivo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub eliminaDispositivosAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal userState As Object)
            ' Creates the eliminaDispositivos callback the first time this overload runs.
            If (Me.eliminaDispositivosOperationCompleted Is Nothing) Then
                Me.eliminaDispositivosOperationCompleted = AddressOf Me.OneliminaDispositivosOperationCompleted
            End If
            ' The arguments keep the same two-string order as the blocking eliminaDispositivos
            ' call.
            Me.InvokeAsync("eliminaDispositivos", New Object() {rfc, guidDispositivo}, Me.eliminaDispositivosOperationCompleted, userState)
        End Sub
        
        Private Sub OneliminaDispositivosOperationCompleted(ByVal arg As Object)
            ' Raises eliminaDispositivosCompleted only when a handler is attached.
            If (Not (Me.eliminaDispositivosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent eliminaDispositivosCompleted(Me, New eliminaDispositivosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/nuevaAsociacion", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function nuevaAsociacion(ByVal rfc As String, ByVal guidDispositivo As String, ByVal nombre As String, ByVal Device1 As String, ByVal Device2 As String) As String
            ' Sends Device1 and Device2 in that order after nombre. Both are strings, so swapping
            ' them compiles but changes which element each value lands in.
            Dim results() As Object = Me.Invoke("nuevaAsociacion", New Object() {rfc, guidDispositivo, nombre, Device1, Device2})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub nuevaAsociacionAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal nombre As String, ByVal Device1 As String, ByVal Device2 As String)
            ' Forwards the five values and a Nothing userState.
            Me.nuevaAsociacionAsync(rfc, guidDispositivo, nombre, Device1, Device2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub nuevaAsociacionAsync(ByVal rfc As String, ByVal guidDispositivo As String, ByVal nombre As String, ByVal Device1 As String, ByVal Device2 As String, ByVal userState As Object)
            ' Lazily creates the nuevaAsociacion callback and keeps it for later calls.
            If (Me.nuevaAsociacionOperationCompleted Is Nothing) Then
                Me.nuevaAsociacionOperationCompleted = AddressOf Me.OnnuevaAsociacionOperationCompleted
            End If
            ' Keeps the five values in the same order as the blocking nuevaAsociacion call.
            Me.InvokeAsync("nuevaAsociacion", New Object() {rfc, guidDispositivo, nombre, Device1, Device2}, Me.nuevaAsociacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnnuevaAsociacionOperationCompleted(ByVal arg As Object)
            ' A nuevaAsociacion completion is raised only when a handler is attached.
            If (Not (Me.nuevaAsociacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent nuevaAsociacionCompleted(Me, New nuevaAsociacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/obtenerAsociaciones", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenerAsociaciones(ByVal rfc As String) As String
            ' Like obtenerDispositivos, it sends rfc alone and returns the reply string as is.
            Dim results() As Object = Me.Invoke("obtenerAsociaciones", New Object() {rfc})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtenerAsociacionesAsync(ByVal rfc As String)
            ' Forwards rfc with Nothing as userState.
            Me.obtenerAsociacionesAsync(rfc, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtenerAsociacionesAsync(ByVal rfc As String, ByVal userState As Object)
            ' Stores the obtenerAsociaciones callback on first use.
            If (Me.obtenerAsociacionesOperationCompleted Is Nothing) Then
                Me.obtenerAsociacionesOperationCompleted = AddressOf Me.OnobtenerAsociacionesOperationCompleted
            End If
            ' Starts the asynchronous obtenerAsociaciones request with a one-element argument
            ' array.
            Me.InvokeAsync("obtenerAsociaciones", New Object() {rfc}, Me.obtenerAsociacionesOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenerAsociacionesOperationCompleted(ByVal arg As Object)
            ' No subscriber means the obtenerAsociaciones result is not delivered.
            If (Not (Me.obtenerAsociacionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenerAsociacionesCompleted(Me, New obtenerAsociacionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/eliminaAsociacion", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eliminaAsociacion(ByVal rfc As String, ByVal guidAsociacion As String) As String
            ' The identifier goes in second position as guidAsociacion, so the request element
            ' carries that name.
            Dim results() As Object = Me.Invoke("eliminaAsociacion", New Object() {rfc, guidAsociacion})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub eliminaAsociacionAsync(ByVal rfc As String, ByVal guidAsociacion As String)
            ' Short form of eliminaAsociacionAsync that passes Nothing as userState.
            Me.eliminaAsociacionAsync(rfc, guidAsociacion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub eliminaAsociacionAsync(ByVal rfc As String, ByVal guidAsociacion As String, ByVal userState As Object)
            ' Creates the eliminaAsociacion callback once per proxy instance.
            If (Me.eliminaAsociacionOperationCompleted Is Nothing) Then
                Me.eliminaAsociacionOperationCompleted = AddressOf Me.OneliminaAsociacionOperationCompleted
            End If
            ' Sends the same two values in the same order as the blocking eliminaAsociacion call.
            Me.InvokeAsync("eliminaAsociacion", New Object() {rfc, guidAsociacion}, Me.eliminaAsociacionOperationCompleted, userState)
        End Sub
        
        Private Sub OneliminaAsociacionOperationCompleted(ByVal arg As Object)
            ' Raises eliminaAsociacionCompleted only when a handler is attached.
            If (Not (Me.eliminaAsociacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent eliminaAsociacionCompleted(Me, New eliminaAsociacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/obtenFolio", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtenFolio(ByVal rfc As String, ByVal serie As String) As Long
            ' Of the operations in this file, obtenFolio is the one that returns a Long; the rest
            ' return strings.
            Dim results() As Object = Me.Invoke("obtenFolio", New Object() {rfc, serie})
            ' CType unboxes the returned Long. If element 0 were Nothing, CType would give 0, so a
            ' 0 result cannot be told apart from an empty reply.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtenFolioAsync(ByVal rfc As String, ByVal serie As String)
            ' Forwards rfc, serie and a Nothing userState.
            Me.obtenFolioAsync(rfc, serie, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub obtenFolioAsync(ByVal rfc As String, ByVal serie As String, ByVal userState As Object)
            ' Lazily wires the obtenFolio callback, and the typed event it raises later carries
            ' the results array holding the Long.
            If (Me.obtenFolioOperationCompleted Is Nothing) Then
                Me.obtenFolioOperationCompleted = AddressOf Me.OnobtenFolioOperationCompleted
            End If
            ' Sends rfc and serie in the same order as the blocking obtenFolio call.
            Me.InvokeAsync("obtenFolio", New Object() {rfc, serie}, Me.obtenFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OnobtenFolioOperationCompleted(ByVal arg As Object)
            ' Raises obtenFolioCompleted only when a handler is attached.
            If (Not (Me.obtenFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent obtenFolioCompleted(Me, New obtenFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/actualizaFolio", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function actualizaFolio(ByVal rfc As String, ByVal serie As String, ByVal folio As Integer) As String
            ' folio is an Integer, while obtenFolio returns a Long. Converting a folio read there
            ' that is above 2147483647 (Integer.MaxValue) to pass here throws an
            ' OverflowException.
            Dim results() As Object = Me.Invoke("actualizaFolio", New Object() {rfc, serie, folio})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub actualizaFolioAsync(ByVal rfc As String, ByVal serie As String, ByVal folio As Integer)
            ' Forwards with a Nothing userState. folio stays an Integer through the forwarding.
            Me.actualizaFolioAsync(rfc, serie, folio, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub actualizaFolioAsync(ByVal rfc As String, ByVal serie As String, ByVal folio As Integer, ByVal userState As Object)
            ' Creates the actualizaFolio callback on first use.
            If (Me.actualizaFolioOperationCompleted Is Nothing) Then
                Me.actualizaFolioOperationCompleted = AddressOf Me.OnactualizaFolioOperationCompleted
            End If
            ' folio is boxed as an Integer in third position, matching the blocking call.
            Me.InvokeAsync("actualizaFolio", New Object() {rfc, serie, folio}, Me.actualizaFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OnactualizaFolioOperationCompleted(ByVal arg As Object)
            ' No subscriber means the actualizaFolio reply is dropped.
            If (Not (Me.actualizaFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent actualizaFolioCompleted(Me, New actualizaFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos.example/obtieneVenta", RequestNamespace:="https://pos.example/", ResponseNamespace:="https://pos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function obtieneVenta(ByVal rfc As String, ByVal guid As String) As String
            ' Sends rfc and guid and returns the reply string without interpreting it.
            Dim results() As Object = Me.Invoke("obtieneVenta", New Object() {rfc, guid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub obtieneVentaAsync(ByVal rfc As String, ByVal guid As String)
            ' Like the other short overloads, it forwards to the version that takes a userState
            ' and passes Nothing.
            Me.obtieneVentaAsync(rfc, guid, Nothing)
        End Sub
        
    End Class
    
End Namespace
