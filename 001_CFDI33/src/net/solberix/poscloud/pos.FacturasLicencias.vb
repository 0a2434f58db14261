' Wraps remote SOAP operations as methods of the pos client, which inherits HTTP transport and XML
' serialization from SoapHttpClientProtocol. Each operation has a blocking function that calls
' Invoke and returns the first result as a String. Its Async overloads pass the same argument
' array to InvokeAsync instead. The short Async overload forwards with Nothing as userState, while
' the long one lazily caches a completion delegate in a per-operation field. When the reply
' arrives, the matching On...OperationCompleted method unwraps InvokeCompletedEventArgs and raises
' that operation's Completed event if a handler is attached.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.poscloud
    
    Partial Public Class pos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts getServerDate without blocking. The result comes back only through the
        ''' getServerDateCompleted event. userState is returned unchanged in the event args and is
        ''' the key that CancelAsync takes to abort this particular call.
        ''' </summary>
        Public Overloads Sub getServerDateAsync(ByVal userState As Object)
            ' A Nothing field means no async call of this operation has run on this instance yet.
            ' The delegate is then built once and reused by every later call instead of being
            ' allocated each time.
            If (Me.getServerDateOperationCompleted Is Nothing) Then
                Me.getServerDateOperationCompleted = AddressOf Me.OngetServerDateOperationCompleted
            End If
            ' New Object(-1) {} declares an array whose upper bound is -1, so its length is 0 and
            ' the request carries only the operation's wrapper element. The cached field must be
            ' filled before this line, because InvokeAsync receives the delegate value, not the
            ' field.
            Me.InvokeAsync("getServerDate", New Object(-1) {}, Me.getServerDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this as its SendOrPostCallback, posted through the synchronization
        ''' context captured when the call began. In a UI application, handlers therefore run on the
        ''' thread that started the call.
        ''' </summary>
        Private Sub OngetServerDateOperationCompleted(ByVal arg As Object)
            ' The event's backing field is tested so the args object is built only when at least
            ' one handler is attached. With no handler the reply is dropped, including any Error
            ' it carried.
            If (Not (Me.getServerDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied through as received. After a
                ' SOAP fault or transport failure, Error is set and the results should not be
                ' relied on.
                RaiseEvent getServerDateCompleted(Me, New getServerDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fixes the SOAP action and the request and response namespaces. With Literal use and
        ''' Wrapped style, each argument becomes a child element named after its parameter inside an
        ''' element named after the operation. Renaming a parameter of this function therefore
        ''' changes what the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaFactura", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaFactura(ByVal rfc As String, ByVal serie As String, ByVal folio As String, ByVal MyTimeStamp As String, ByVal uuid As String, ByVal pac As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal Tipo As String, ByVal nTotal As Decimal, ByVal nTipoDeCambio As Decimal, ByVal sMoneda As String, ByVal xml As String) As String
            ' Invoke looks the operation up by this string, which must equal this function's name,
            ' and maps the array to its parameters by position, so the 14 values must stay in
            ' signature order. The call blocks until the reply arrives or Timeout expires. It
            ' throws SoapException on a fault and WebException on a transport failure.
            Dim results() As Object = Me.Invoke("insertaFactura", New Object() {rfc, serie, folio, MyTimeStamp, uuid, pac, rfcReceptor, nombreReceptor, Estado, Tipo, nTotal, nTipoDeCambio, sMoneda, xml})
            ' results(0) holds the deserialized return value. An absent return element yields
            ' Nothing, so callers should test for it before using string members.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState. Concurrent calls made this way cannot be told apart
        ''' in the Completed handler, and none can be singled out for CancelAsync.
        ''' </summary>
        Public Overloads Sub insertaFacturaAsync(ByVal rfc As String, ByVal serie As String, ByVal folio As String, ByVal MyTimeStamp As String, ByVal uuid As String, ByVal pac As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal Tipo As String, ByVal nTotal As Decimal, ByVal nTipoDeCambio As Decimal, ByVal sMoneda As String, ByVal xml As String)
            Me.insertaFacturaAsync(rfc, serie, folio, MyTimeStamp, uuid, pac, rfcReceptor, nombreReceptor, Estado, Tipo, nTotal, nTipoDeCambio, sMoneda, xml, Nothing)
        End Sub
        
        ''' <summary>
        ''' Unlike the blocking insertaFactura, this returns at once. Any failure shows up later as
        ''' Error in insertaFacturaCompleted rather than as a thrown exception here.
        ''' </summary>
        Public Overloads Sub insertaFacturaAsync(ByVal rfc As String, ByVal serie As String, ByVal folio As String, ByVal MyTimeStamp As String, ByVal uuid As String, ByVal pac As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal Tipo As String, ByVal nTotal As Decimal, ByVal nTipoDeCambio As Decimal, ByVal sMoneda As String, ByVal xml As String, ByVal userState As Object)
            If (Me.insertaFacturaOperationCompleted Is Nothing) Then
                Me.insertaFacturaOperationCompleted = AddressOf Me.OninsertaFacturaOperationCompleted
            End If
            ' The array must mirror the synchronous insertaFactura array exactly, because
            ' InvokeAsync maps it against that function's signature by name. nTotal and
            ' nTipoDeCambio sit at positions 11 and 12 and go out as Decimal text. MyTimeStamp is
            ' a String, so its text is sent exactly as the caller formatted it.
            Me.InvokeAsync("insertaFactura", New Object() {rfc, serie, folio, MyTimeStamp, uuid, pac, rfcReceptor, nombreReceptor, Estado, Tipo, nTotal, nTipoDeCambio, sMoneda, xml}, Me.insertaFacturaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Reached once per completed insertaFactura async call, whether it succeeded, failed or
        ''' was cancelled.
        ''' </summary>
        Private Sub OninsertaFacturaOperationCompleted(ByVal arg As Object)
            ' Without this check the args object would be built for nobody; RaiseEvent alone would
            ' already do nothing with no handlers attached.
            If (Not (Me.insertaFacturaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The caller's userState returns here, letting one handler match several
                ' overlapping insertaFactura replies to their requests.
                RaiseEvent insertaFacturaCompleted(Me, New insertaFacturaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding settings as the other operations; only the action URI differs. The wire
        ''' element names come from rfcReceptor and uuid.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaEnCompras", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaEnCompras(ByVal rfcReceptor As String, ByVal uuid As String) As String
            ' Two values, rfcReceptor then uuid. Swapping them here would send each value under
            ' the other's element name without any compile-time error.
            Dim results() As Object = Me.Invoke("insertaEnCompras", New Object() {rfcReceptor, uuid})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand that drops userState; the reply still arrives through
        ''' insertaEnComprasCompleted.
        ''' </summary>
        Public Overloads Sub insertaEnComprasAsync(ByVal rfcReceptor As String, ByVal uuid As String)
            Me.insertaEnComprasAsync(rfcReceptor, uuid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached OninsertaEnComprasOperationCompleted delegate after the first call.
        ''' Overlapping calls all report through the same handler, distinguished only by userState.
        ''' </summary>
        Public Overloads Sub insertaEnComprasAsync(ByVal rfcReceptor As String, ByVal uuid As String, ByVal userState As Object)
            If (Me.insertaEnComprasOperationCompleted Is Nothing) Then
                Me.insertaEnComprasOperationCompleted = AddressOf Me.OninsertaEnComprasOperationCompleted
            End If
            ' Order here must match insertaEnCompras exactly: rfcReceptor first, uuid second.
            Me.InvokeAsync("insertaEnCompras", New Object() {rfcReceptor, uuid}, Me.insertaEnComprasOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaEnComprasOperationCompleted(ByVal arg As Object)
            ' No attached handler means the reply of this call is discarded.
            If (Not (Me.insertaEnComprasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error is filled on faults, and Cancelled is set when CancelAsync was called with
                ' this call's userState.
                RaiseEvent insertaEnComprasCompleted(Me, New insertaEnComprasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation with 18 parameters. The element names sent to the server come from these
        ''' parameter names, with the capitalization they have here, such as RFC, PAC and Addenda.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaFacturaCompra", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaFacturaCompra(ByVal RFC As String, ByVal xmlTimbre As String, ByVal datosAdicionales As String, ByVal Addenda As String, ByVal sUUID As String, ByVal correo As String, ByVal fechaTimbrado As Date, ByVal serie As String, ByVal folio As String, ByVal PAC As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal nombreEmisor As String, ByVal total As Decimal, ByVal moneda As String, ByVal tipoDeCambio As Decimal, ByVal tipo As String) As String
            ' Values stay in signature order. fechaTimbrado at position 7 is the only Date in any
            ' operation here and is written by the XML serializer as a dateTime value, whereas
            ' insertaFactura's MyTimeStamp travels as plain text. total and tipoDeCambio are
            ' Decimal.
            Dim results() As Object = Me.Invoke("insertaFacturaCompra", New Object() {RFC, xmlTimbre, datosAdicionales, Addenda, sUUID, correo, fechaTimbrado, serie, folio, PAC, rfcReceptor, nombreReceptor, Estado, nombreEmisor, total, moneda, tipoDeCambio, tipo})
            ' A Nothing return means the response held no result element, not an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards all 18 arguments unchanged plus Nothing as userState.
        ''' </summary>
        Public Overloads Sub insertaFacturaCompraAsync(ByVal RFC As String, ByVal xmlTimbre As String, ByVal datosAdicionales As String, ByVal Addenda As String, ByVal sUUID As String, ByVal correo As String, ByVal fechaTimbrado As Date, ByVal serie As String, ByVal folio As String, ByVal PAC As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal nombreEmisor As String, ByVal total As Decimal, ByVal moneda As String, ByVal tipoDeCambio As Decimal, ByVal tipo As String)
            Me.insertaFacturaCompraAsync(RFC, xmlTimbre, datosAdicionales, Addenda, sUUID, correo, fechaTimbrado, serie, folio, PAC, rfcReceptor, nombreReceptor, Estado, nombreEmisor, total, moneda, tipoDeCambio, tipo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns immediately, and failures surface only as Error in
        ''' insertaFacturaCompraCompleted.
        ''' </summary>
        Public Overloads Sub insertaFacturaCompraAsync(ByVal RFC As String, ByVal xmlTimbre As String, ByVal datosAdicionales As String, ByVal Addenda As String, ByVal sUUID As String, ByVal correo As String, ByVal fechaTimbrado As Date, ByVal serie As String, ByVal folio As String, ByVal PAC As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Estado As String, ByVal nombreEmisor As String, ByVal total As Decimal, ByVal moneda As String, ByVal tipoDeCambio As Decimal, ByVal tipo As String, ByVal userState As Object)
            If (Me.insertaFacturaCompraOperationCompleted Is Nothing) Then
                Me.insertaFacturaCompraOperationCompleted = AddressOf Me.OninsertaFacturaCompraOperationCompleted
            End If
            ' This array must stay identical in order to the one in insertaFacturaCompra, or
            ' arguments land under the wrong element names.
            Me.InvokeAsync("insertaFacturaCompra", New Object() {RFC, xmlTimbre, datosAdicionales, Addenda, sUUID, correo, fechaTimbrado, serie, folio, PAC, rfcReceptor, nombreReceptor, Estado, nombreEmisor, total, moneda, tipoDeCambio, tipo}, Me.insertaFacturaCompraOperationCompleted, userState)
        End Sub
        
        Private Sub OninsertaFacturaCompraOperationCompleted(ByVal arg As Object)
            ' Skips building the args object when nobody listens for
            ' insertaFacturaCompraCompleted.
            If (Not (Me.insertaFacturaCompraCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent insertaFacturaCompraCompleted(Me, New insertaFacturaCompraCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The trick value is sent as given, with no transformation on the client side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/licencia2", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function licencia2(ByVal rfc As String, ByVal trick As String) As String
            ' Two arguments, rfc then trick.
            Dim results() As Object = Me.Invoke("licencia2", New Object() {rfc, trick})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState, so this call cannot be cancelled individually.
        ''' </summary>
        Public Overloads Sub licencia2Async(ByVal rfc As String, ByVal trick As String)
            Me.licencia2Async(rfc, trick, Nothing)
        End Sub
        
        ''' <summary>
        ''' Delegate caching follows the same once-per-instance pattern as the other Async methods.
        ''' </summary>
        Public Overloads Sub licencia2Async(ByVal rfc As String, ByVal trick As String, ByVal userState As Object)
            If (Me.licencia2OperationCompleted Is Nothing) Then
                Me.licencia2OperationCompleted = AddressOf Me.Onlicencia2OperationCompleted
            End If
            ' Must list rfc and trick in the same order as licencia2.
            Me.InvokeAsync("licencia2", New Object() {rfc, trick}, Me.licencia2OperationCompleted, userState)
        End Sub
        
        Private Sub Onlicencia2OperationCompleted(ByVal arg As Object)
            ' Handlers of licencia2Completed receive the reply on the captured synchronization
            ' context.
            If (Not (Me.licencia2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent licencia2Completed(Me, New licencia2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' meses is Integer and is written as an integer element. The client applies no range
        ''' check, so 0 or a negative count reaches the server unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/agregarAlicencia", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function agregarAlicencia(ByVal rfc As String, ByVal meses As Integer, ByVal trick As String) As String
            ' Three values in signature order: rfc, meses, trick. meses is boxed into the Object
            ' array before serialization.
            Dim results() As Object = Me.Invoke("agregarAlicencia", New Object() {rfc, meses, trick})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub agregarAlicenciaAsync(ByVal rfc As String, ByVal meses As Integer, ByVal trick As String)
            Me.agregarAlicenciaAsync(rfc, meses, trick, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState overload shares one cached completion delegate with every agregarAlicencia
        ''' call on this instance.
        ''' </summary>
        Public Overloads Sub agregarAlicenciaAsync(ByVal rfc As String, ByVal meses As Integer, ByVal trick As String, ByVal userState As Object)
            If (Me.agregarAlicenciaOperationCompleted Is Nothing) Then
                Me.agregarAlicenciaOperationCompleted = AddressOf Me.OnagregarAlicenciaOperationCompleted
            End If
            ' This array must keep meses second; a shifted position would send the integer under a
            ' string parameter's element.
            Me.InvokeAsync("agregarAlicencia", New Object() {rfc, meses, trick}, Me.agregarAlicenciaOperationCompleted, userState)
        End Sub
        
        Private Sub OnagregarAlicenciaOperationCompleted(ByVal arg As Object)
            If (Not (Me.agregarAlicenciaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent agregarAlicenciaCompleted(Me, New agregarAlicenciaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' licencia takes rfc and dispositivo. Both travel as text elements named after these
        ''' parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/licencia", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function licencia(ByVal rfc As String, ByVal dispositivo As String) As String
            ' Blocks the calling thread until the service answers or the proxy Timeout elapses.
            Dim results() As Object = Me.Invoke("licencia", New Object() {rfc, dispositivo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub licenciaAsync(ByVal rfc As String, ByVal dispositivo As String)
            Me.licenciaAsync(rfc, dispositivo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns before the request completes. Any exception arrives later as Error in
        ''' licenciaCompleted.
        ''' </summary>
        Public Overloads Sub licenciaAsync(ByVal rfc As String, ByVal dispositivo As String, ByVal userState As Object)
            If (Me.licenciaOperationCompleted Is Nothing) Then
                Me.licenciaOperationCompleted = AddressOf Me.OnlicenciaOperationCompleted
            End If
            ' Argument order mirrors licencia: rfc, then dispositivo.
            Me.InvokeAsync("licencia", New Object() {rfc, dispositivo}, Me.licenciaOperationCompleted, userState)
        End Sub
        
        Private Sub OnlicenciaOperationCompleted(ByVal arg As Object)
            If (Not (Me.licenciaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent licenciaCompleted(Me, New licenciaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' codigopostal is a String, so leading zeros survive. For example, "01000" is sent as
        ''' "01000", whereas an Integer parameter would have sent 1000.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/ColoniasDeCodigoPOSTAL", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ColoniasDeCodigoPOSTAL(ByVal codigopostal As String) As String
            ' Single-element array carrying only codigopostal.
            Dim results() As Object = Me.Invoke("ColoniasDeCodigoPOSTAL", New Object() {codigopostal})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ColoniasDeCodigoPOSTALAsync(ByVal codigopostal As String)
            Me.ColoniasDeCodigoPOSTALAsync(codigopostal, Nothing)
        End Sub
        
        ''' <summary>
        ''' The cached delegate routes every reply of this operation to
        ''' OnColoniasDeCodigoPOSTALOperationCompleted.
        ''' </summary>
        Public Overloads Sub ColoniasDeCodigoPOSTALAsync(ByVal codigopostal As String, ByVal userState As Object)
            If (Me.ColoniasDeCodigoPOSTALOperationCompleted Is Nothing) Then
                Me.ColoniasDeCodigoPOSTALOperationCompleted = AddressOf Me.OnColoniasDeCodigoPOSTALOperationCompleted
            End If
            Me.InvokeAsync("ColoniasDeCodigoPOSTAL", New Object() {codigopostal}, Me.ColoniasDeCodigoPOSTALOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the outcome of each ColoniasDeCodigoPOSTAL async call to its event, but only
        ''' when a handler is attached.
        ''' </summary>
        Private Sub OnColoniasDeCodigoPOSTALOperationCompleted(ByVal arg As Object)
            If (Not (Me.ColoniasDeCodigoPOSTALCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ColoniasDeCodigoPOSTALCompleted(Me, New ColoniasDeCodigoPOSTALCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Pairs codigopostal with SubLocality. The capital S in SubLocality becomes part of the
        ''' element name on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/latitudLongitud", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function latitudLongitud(ByVal codigopostal As String, ByVal SubLocality As String) As String
            ' Order matters: codigopostal first, SubLocality second.
            Dim results() As Object = Me.Invoke("latitudLongitud", New Object() {codigopostal, SubLocality})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub latitudLongitudAsync(ByVal codigopostal As String, ByVal SubLocality As String)
            Me.latitudLongitudAsync(codigopostal, SubLocality, Nothing)
        End Sub
        
        ''' <summary>
        ''' Like the other long overloads, this passes userState through untouched for later
        ''' matching or cancellation.
        ''' </summary>
        Public Overloads Sub latitudLongitudAsync(ByVal codigopostal As String, ByVal SubLocality As String, ByVal userState As Object)
            If (Me.latitudLongitudOperationCompleted Is Nothing) Then
                Me.latitudLongitudOperationCompleted = AddressOf Me.OnlatitudLongitudOperationCompleted
            End If
            Me.InvokeAsync("latitudLongitud", New Object() {codigopostal, SubLocality}, Me.latitudLongitudOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' A missing handler here silently discards any Error from latitudLongitud.
        ''' </summary>
        Private Sub OnlatitudLongitudOperationCompleted(ByVal arg As Object)
            If (Not (Me.latitudLongitudCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent latitudLongitudCompleted(Me, New latitudLongitudCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same three-string shape as uuidPorSerieFolio but its own action URI. The two are
        ''' separate remote operations and are not interchangeable even though their arguments
        ''' match.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/uuidSerieFolio", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function uuidSerieFolio(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String) As String
            ' The string "uuidSerieFolio" selects this function; passing "uuidPorSerieFolio"
            ' instead would call the other operation with the same values.
            Dim results() As Object = Me.Invoke("uuidSerieFolio", New Object() {rfc, Serie, Folio})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub uuidSerieFolioAsync(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String)
            Me.uuidSerieFolioAsync(rfc, Serie, Folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnuuidSerieFolioOperationCompleted on first use, then reuses it.
        ''' </summary>
        Public Overloads Sub uuidSerieFolioAsync(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String, ByVal userState As Object)
            If (Me.uuidSerieFolioOperationCompleted Is Nothing) Then
                Me.uuidSerieFolioOperationCompleted = AddressOf Me.OnuuidSerieFolioOperationCompleted
            End If
            ' rfc, Serie, Folio must keep the same order as in uuidSerieFolio.
            Me.InvokeAsync("uuidSerieFolio", New Object() {rfc, Serie, Folio}, Me.uuidSerieFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OnuuidSerieFolioOperationCompleted(ByVal arg As Object)
            If (Not (Me.uuidSerieFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent uuidSerieFolioCompleted(Me, New uuidSerieFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Separate operation from uuidSerieFolio, with an identical parameter list and its own
        ''' action URI.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/uuidPorSerieFolio", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function uuidPorSerieFolio(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String) As String
            ' Three values in signature order, sent under the element names rfc, Serie and Folio.
            Dim results() As Object = Me.Invoke("uuidPorSerieFolio", New Object() {rfc, Serie, Folio})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub uuidPorSerieFolioAsync(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String)
            Me.uuidPorSerieFolioAsync(rfc, Serie, Folio, Nothing)
        End Sub
        
        ''' <summary>
        ''' Replies come back through uuidPorSerieFolioCompleted, never through the uuidSerieFolio
        ''' event.
        ''' </summary>
        Public Overloads Sub uuidPorSerieFolioAsync(ByVal rfc As String, ByVal Serie As String, ByVal Folio As String, ByVal userState As Object)
            If (Me.uuidPorSerieFolioOperationCompleted Is Nothing) Then
                Me.uuidPorSerieFolioOperationCompleted = AddressOf Me.OnuuidPorSerieFolioOperationCompleted
            End If
            Me.InvokeAsync("uuidPorSerieFolio", New Object() {rfc, Serie, Folio}, Me.uuidPorSerieFolioOperationCompleted, userState)
        End Sub
        
        Private Sub OnuuidPorSerieFolioOperationCompleted(ByVal arg As Object)
            ' The event args are built only when uuidPorSerieFolioCompleted has at least one
            ' handler.
            If (Not (Me.uuidPorSerieFolioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent uuidPorSerieFolioCompleted(Me, New uuidPorSerieFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' filtro is passed through as one opaque string; the client does no parsing or escaping
        ''' beyond normal XML serialization.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/getUpgrades", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getUpgrades(ByVal filtro As String) As String
            ' One-element array holding filtro.
            Dim results() As Object = Me.Invoke("getUpgrades", New Object() {filtro})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getUpgradesAsync(ByVal filtro As String)
            Me.getUpgradesAsync(filtro, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate setup as the rest; replies go to OngetUpgradesOperationCompleted.
        ''' </summary>
        Public Overloads Sub getUpgradesAsync(ByVal filtro As String, ByVal userState As Object)
            If (Me.getUpgradesOperationCompleted Is Nothing) Then
                Me.getUpgradesOperationCompleted = AddressOf Me.OngetUpgradesOperationCompleted
            End If
            Me.InvokeAsync("getUpgrades", New Object() {filtro}, Me.getUpgradesOperationCompleted, userState)
        End Sub
        
        Private Sub OngetUpgradesOperationCompleted(ByVal arg As Object)
            If (Not (Me.getUpgradesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getUpgradesCompleted(Me, New getUpgradesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same single-string signature as getUpgrades, distinguished only by operation name and
        ''' action URI.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/salesSearch", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function salesSearch(ByVal filtro As String) As String
            ' Invoke resolves "salesSearch" against this function; a typo in the string would
            ' break the call at run time.
            Dim results() As Object = Me.Invoke("salesSearch", New Object() {filtro})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub salesSearchAsync(ByVal filtro As String)
            Me.salesSearchAsync(filtro, Nothing)
        End Sub
        
        ''' <summary>
        ''' Cached delegate plus userState lets several searches run at once and be told apart in
        ''' salesSearchCompleted.
        ''' </summary>
        Public Overloads Sub salesSearchAsync(ByVal filtro As String, ByVal userState As Object)
            If (Me.salesSearchOperationCompleted Is Nothing) Then
                Me.salesSearchOperationCompleted = AddressOf Me.OnsalesSearchOperationCompleted
            End If
            Me.InvokeAsync("salesSearch", New Object() {filtro}, Me.salesSearchOperationCompleted, userState)
        End Sub
        
        Private Sub OnsalesSearchOperationCompleted(ByVal arg As Object)
            If (Not (Me.salesSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent salesSearchCompleted(Me, New salesSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' PartitionKey and RowKey are both needed by the operation and are sent as two text
        ''' elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/markSaleInSQL", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function markSaleInSQL(ByVal PartitionKey As String, ByVal RowKey As String) As String
            ' PartitionKey first, RowKey second. Reversing them compiles but sends each key under
            ' the other's name.
            Dim results() As Object = Me.Invoke("markSaleInSQL", New Object() {PartitionKey, RowKey})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub markSaleInSQLAsync(ByVal PartitionKey As String, ByVal RowKey As String)
            Me.markSaleInSQLAsync(PartitionKey, RowKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once. The reply, or any Error, arrives in markSaleInSQLCompleted.
        ''' </summary>
        Public Overloads Sub markSaleInSQLAsync(ByVal PartitionKey As String, ByVal RowKey As String, ByVal userState As Object)
            If (Me.markSaleInSQLOperationCompleted Is Nothing) Then
                Me.markSaleInSQLOperationCompleted = AddressOf Me.OnmarkSaleInSQLOperationCompleted
            End If
            ' This array must match markSaleInSQL's order exactly.
            Me.InvokeAsync("markSaleInSQL", New Object() {PartitionKey, RowKey}, Me.markSaleInSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnmarkSaleInSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.markSaleInSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent markSaleInSQLCompleted(Me, New markSaleInSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes 12 parameters, five of them Decimal: impuesto, total, precio, cantidad and
        ''' porcentajeImpuesto. Nothing is computed client-side. For example, precio 10 and cantidad
        ''' 3 reach the server as 10 and 3, and total is whatever the caller supplied, not
        ''' recomputed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/creaVentaDeUnProducto", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function creaVentaDeUnProducto(ByVal KeyCode As String, ByVal cliente As String, ByVal email As String, ByVal impuesto As Decimal, ByVal total As Decimal, ByVal formaDePago As String, ByVal sku As String, ByVal descripcion As String, ByVal precio As Decimal, ByVal cantidad As Decimal, ByVal nombreImpuesto As String, ByVal porcentajeImpuesto As Decimal) As String
            ' Twelve values in signature order. Each Decimal is boxed into the array and written
            ' as decimal text.
            Dim results() As Object = Me.Invoke("creaVentaDeUnProducto", New Object() {KeyCode, cliente, email, impuesto, total, formaDePago, sku, descripcion, precio, cantidad, nombreImpuesto, porcentajeImpuesto})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub creaVentaDeUnProductoAsync(ByVal KeyCode As String, ByVal cliente As String, ByVal email As String, ByVal impuesto As Decimal, ByVal total As Decimal, ByVal formaDePago As String, ByVal sku As String, ByVal descripcion As String, ByVal precio As Decimal, ByVal cantidad As Decimal, ByVal nombreImpuesto As String, ByVal porcentajeImpuesto As Decimal)
            Me.creaVentaDeUnProductoAsync(KeyCode, cliente, email, impuesto, total, formaDePago, sku, descripcion, precio, cantidad, nombreImpuesto, porcentajeImpuesto, Nothing)
        End Sub
        
        ''' <summary>
        ''' Builds the completion delegate once per instance, then hands the 12 arguments and
        ''' userState to InvokeAsync.
        ''' </summary>
        Public Overloads Sub creaVentaDeUnProductoAsync(ByVal KeyCode As String, ByVal cliente As String, ByVal email As String, ByVal impuesto As Decimal, ByVal total As Decimal, ByVal formaDePago As String, ByVal sku As String, ByVal descripcion As String, ByVal precio As Decimal, ByVal cantidad As Decimal, ByVal nombreImpuesto As String, ByVal porcentajeImpuesto As Decimal, ByVal userState As Object)
            If (Me.creaVentaDeUnProductoOperationCompleted Is Nothing) Then
                Me.creaVentaDeUnProductoOperationCompleted = AddressOf Me.OncreaVentaDeUnProductoOperationCompleted
            End If
            ' This array must mirror creaVentaDeUnProducto element for element; a misplaced
            ' Decimal would still compile.
            Me.InvokeAsync("creaVentaDeUnProducto", New Object() {KeyCode, cliente, email, impuesto, total, formaDePago, sku, descripcion, precio, cantidad, nombreImpuesto, porcentajeImpuesto}, Me.creaVentaDeUnProductoOperationCompleted, userState)
        End Sub
        
        Private Sub OncreaVentaDeUnProductoOperationCompleted(ByVal arg As Object)
            ' Without a handler, the outcome of creaVentaDeUnProducto is dropped, errors included.
            If (Not (Me.creaVentaDeUnProductoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent creaVentaDeUnProductoCompleted(Me, New creaVentaDeUnProductoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes 11 parameters. fecha, hora, latitud and longitud are all Strings, so their format
        ''' is the caller's responsibility, and importe is the only Decimal.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.com/insertaFlujo", RequestNamespace:="https://solberix.com/", ResponseNamespace:="https://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function insertaFlujo(ByVal rfc As String, ByVal guid As String, ByVal fecha As String, ByVal hora As String, ByVal concepto As String, ByVal observaciones As String, ByVal usuario As String, ByVal importe As Decimal, ByVal dispositivo As String, ByVal latitud As String, ByVal longitud As String) As String
            ' Order in this array defines the wire mapping: importe is eighth, between usuario and
            ' dispositivo.
            Dim results() As Object = Me.Invoke("insertaFlujo", New Object() {rfc, guid, fecha, hora, concepto, observaciones, usuario, importe, dispositivo, latitud, longitud})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards every argument unchanged with Nothing as userState, so the call cannot be
        ''' singled out later for cancellation or matching.
        ''' </summary>
        Public Overloads Sub insertaFlujoAsync(ByVal rfc As String, ByVal guid As String, ByVal fecha As String, ByVal hora As String, ByVal concepto As String, ByVal observaciones As String, ByVal usuario As String, ByVal importe As Decimal, ByVal dispositivo As String, ByVal latitud As String, ByVal longitud As String)
            Me.insertaFlujoAsync(rfc, guid, fecha, hora, concepto, observaciones, usuario, importe, dispositivo, latitud, longitud, Nothing)
        End Sub
        
    End Class
    
End Namespace
