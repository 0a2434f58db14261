' Client proxy that calls a SOAP web service over HTTP and exposes eight operations that take
' string arguments, plus byte arrays in one case, and hand back the reply's first value. Each
' operation has a blocking form that calls Invoke and casts results(0). It also has a pair of
' Async overloads that call InvokeAsync with a private callback created on first use; that
' callback turns the base class's completion arguments into an event for that operation. The
' constructor reads the endpoint URL from application settings. The Url and UseDefaultCredentials
' properties share one flag, so the process's default credentials are switched on automatically
' only for a localhost endpoint on port 1024 or higher, and stay as the caller set them once the
' caller assigns them directly.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZaldaTraTimbrado
    
    ''' <summary>
    ''' SoapHttpClientProtocol supplies the HTTP transport, XML serialization and async machinery.
    ''' The binding attribute ties this client to the ZaldaTraSoap binding, and each method's
    ''' SoapDocumentMethod attribute repeats the same namespace for its request and response
    ''' elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ZaldaTraSoap", [Namespace]:="http://timbrado.example/")>  _
    Public Class ZaldaTra
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for HelloWorldAsync. It stays Nothing until the first async call and
        ''' is then reused for every later call. The seven fields below follow the same pattern for
        ''' their own operations.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Timbre33OperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaTimbresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private cancelaFacturaRFacilOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaEstadoCancelacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsAutPendientesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AutorizaCancelacionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ventaFacturadaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the constructor found a
        ''' non-local endpoint. While it is False, the Url setter may switch default credentials off
        ''' by itself.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowing Url setter rather than straight to the
            ' base, so the credential rule there also runs for the initial value.
            Me.Url = Global.CFDI33.My.MySettings.Default.CFDI33_ZaldaTraTimbrado_ZaldaTra
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowing property, whose setter sets the flag to True.
                ' The next line must therefore come after it so the flag ends up False.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set, so later Url changes will not alter
                ' UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Declared with Shadows, not Overrides, so the credential rule applies only when code
        ''' reaches the property through a reference typed as this class. A reference typed as the
        ''' base class bypasses it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False and the automatic
                    ' state is not mistaken for a caller's choice.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even of the current value, marks the setting as chosen by the caller.
        ''' After that, Url changes leave it alone.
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
        
        ''' <summary>
        ''' The completion callbacks below raise these events, and only for calls started through
        ''' the matching Async method. The synchronous methods never raise them.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event Timbre33Completed As Timbre33CompletedEventHandler
        
        Public Event ConsultaTimbresCompleted As ConsultaTimbresCompletedEventHandler
        
        Public Event cancelaFacturaRFacilCompleted As cancelaFacturaRFacilCompletedEventHandler
        
        Public Event ConsultaEstadoCancelacionCompleted As ConsultaEstadoCancelacionCompletedEventHandler
        
        Public Event ConsAutPendientesCompleted As ConsAutPendientesCompletedEventHandler
        
        Public Event AutorizaCancelacionCompleted As AutorizaCancelacionCompletedEventHandler
        
        Public Event ventaFacturadaCompleted As ventaFacturadaCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped style: the first attribute argument becomes the SOAPAction
        ''' header, and the request body is one element named after the operation in the service
        ''' namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/HelloWorld", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' New Object(-1) {} is a zero-length argument array because the operation takes no
            ' parameters. Invoke finds this method's SOAP metadata by the name passed in, so the
            ' string must match the method name.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' The reply's return value is element 0. A Nothing result passes through CType as
            ' Nothing; a value of another type would make it throw InvalidCastException.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HelloWorldAsync()
            ' Passes Nothing as userState, so handlers see Nothing in the event's UserState.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The delegate is created once and cached in the field, so repeated async calls reuse
            ' it instead of building a new one each time.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' Returns at once. The base class runs the request and later calls the cached callback
            ' with an InvokeCompletedEventArgs holding the results, the error, the cancellation
            ' flag and the userState.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the hidden backing field VB creates for the event, and
            ' Nothing means no handler is attached. In that case the outcome is dropped, including
            ' any error.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' The argument arrives typed as Object because SendOrPostCallback takes Object. It
                ' is cast back to the InvokeCompletedEventArgs that InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures are not thrown here. They reach handlers inside the event arguments, as
                ' Error and Cancelled, next to the raw Results array.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Twelve positional parameters. The request carries them as child elements in this
        ''' declared order, and test is the only one that is not a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/Timbre33", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbre33(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String) As String
            ' The array order must match the parameter list exactly, because values are paired
            ' with the method's parameters by position. Swapping two string arguments would still
            ' compile but would send each value under the wrong element.
            Dim results() As Object = Me.Invoke("Timbre33", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Timbre33Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String)
            Me.Timbre33Async(rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas, Nothing)
        End Sub
        
        Public Overloads Sub Timbre33Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String, ByVal userState As Object)
            If (Me.Timbre33OperationCompleted Is Nothing) Then
                Me.Timbre33OperationCompleted = AddressOf Me.OnTimbre33OperationCompleted
            End If
            ' Same arguments in the same order as the synchronous call, plus the cached callback
            ' and the caller's userState.
            Me.InvokeAsync("Timbre33", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas}, Me.Timbre33OperationCompleted, userState)
        End Sub
        
        Private Sub OnTimbre33OperationCompleted(ByVal arg As Object)
            ' Same no-handler guard as the HelloWorld callback: without a subscriber, the stamp
            ' result or its error is discarded.
            If (Not (Me.Timbre33CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Timbre33Completed(Me, New Timbre33CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/ConsultaTimbres", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaTimbres(ByVal RFC As String, ByVal trick As String) As String
            ' Whatever text the service returns comes back unchanged; Nothing and empty replies
            ' both pass the cast.
            Dim results() As Object = Me.Invoke("ConsultaTimbres", New Object() {RFC, trick})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ConsultaTimbresAsync(ByVal RFC As String, ByVal trick As String)
            Me.ConsultaTimbresAsync(RFC, trick, Nothing)
        End Sub
        
        Public Overloads Sub ConsultaTimbresAsync(ByVal RFC As String, ByVal trick As String, ByVal userState As Object)
            If (Me.ConsultaTimbresOperationCompleted Is Nothing) Then
                Me.ConsultaTimbresOperationCompleted = AddressOf Me.OnConsultaTimbresOperationCompleted
            End If
            Me.InvokeAsync("ConsultaTimbres", New Object() {RFC, trick}, Me.ConsultaTimbresOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaTimbresOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaTimbresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaTimbresCompleted(Me, New ConsultaTimbresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The two byte-array parameters carry the XmlElement base64Binary data type, so the
        ''' serializer writes them as base64 text inside their elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/cancelaFacturaRFacil", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelaFacturaRFacil(ByVal cfdiXML As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal certificadoEmisor() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal llavePrivadaEmisor() As Byte, ByVal llavePrivadaPassword As String) As String
            ' Order is XML text, certificate bytes, key bytes, then password, matching the
            ' declared parameters.
            Dim results() As Object = Me.Invoke("cancelaFacturaRFacil", New Object() {cfdiXML, certificadoEmisor, llavePrivadaEmisor, llavePrivadaPassword})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The Async overloads have no base64Binary attributes of their own. InvokeAsync finds the
        ''' encoding rules through the synchronous method's metadata, using the operation name.
        ''' </summary>
        Public Overloads Sub cancelaFacturaRFacilAsync(ByVal cfdiXML As String, ByVal certificadoEmisor() As Byte, ByVal llavePrivadaEmisor() As Byte, ByVal llavePrivadaPassword As String)
            Me.cancelaFacturaRFacilAsync(cfdiXML, certificadoEmisor, llavePrivadaEmisor, llavePrivadaPassword, Nothing)
        End Sub
        
        Public Overloads Sub cancelaFacturaRFacilAsync(ByVal cfdiXML As String, ByVal certificadoEmisor() As Byte, ByVal llavePrivadaEmisor() As Byte, ByVal llavePrivadaPassword As String, ByVal userState As Object)
            If (Me.cancelaFacturaRFacilOperationCompleted Is Nothing) Then
                Me.cancelaFacturaRFacilOperationCompleted = AddressOf Me.OncancelaFacturaRFacilOperationCompleted
            End If
            Me.InvokeAsync("cancelaFacturaRFacil", New Object() {cfdiXML, certificadoEmisor, llavePrivadaEmisor, llavePrivadaPassword}, Me.cancelaFacturaRFacilOperationCompleted, userState)
        End Sub
        
        Private Sub OncancelaFacturaRFacilOperationCompleted(ByVal arg As Object)
            If (Not (Me.cancelaFacturaRFacilCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent cancelaFacturaRFacilCompleted(Me, New cancelaFacturaRFacilCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other operations, this one returns Object because the reply element's type is
        ''' left open. Callers must check the runtime type themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/ConsultaEstadoCancelacion", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaEstadoCancelacion(ByVal cfdiXML As String, ByVal Id As String) As Object
            Dim results() As Object = Me.Invoke("ConsultaEstadoCancelacion", New Object() {cfdiXML, Id})
            ' No cast is applied, so whatever value the serializer produced, including Nothing,
            ' reaches the caller as it is.
            Return results(0)
        End Function
        
        Public Overloads Sub ConsultaEstadoCancelacionAsync(ByVal cfdiXML As String, ByVal Id As String)
            Me.ConsultaEstadoCancelacionAsync(cfdiXML, Id, Nothing)
        End Sub
        
        Public Overloads Sub ConsultaEstadoCancelacionAsync(ByVal cfdiXML As String, ByVal Id As String, ByVal userState As Object)
            If (Me.ConsultaEstadoCancelacionOperationCompleted Is Nothing) Then
                Me.ConsultaEstadoCancelacionOperationCompleted = AddressOf Me.OnConsultaEstadoCancelacionOperationCompleted
            End If
            Me.InvokeAsync("ConsultaEstadoCancelacion", New Object() {cfdiXML, Id}, Me.ConsultaEstadoCancelacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaEstadoCancelacionOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaEstadoCancelacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is forwarded as it is; no conversion to a specific type happens in this
                ' callback either.
                RaiseEvent ConsultaEstadoCancelacionCompleted(Me, New ConsultaEstadoCancelacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/ConsAutPendientes", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsAutPendientes(ByVal RFC As String) As String
            ' Single-element argument array: the one RFC string becomes the request's only child
            ' element.
            Dim results() As Object = Me.Invoke("ConsAutPendientes", New Object() {RFC})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ConsAutPendientesAsync(ByVal RFC As String)
            Me.ConsAutPendientesAsync(RFC, Nothing)
        End Sub
        
        Public Overloads Sub ConsAutPendientesAsync(ByVal RFC As String, ByVal userState As Object)
            If (Me.ConsAutPendientesOperationCompleted Is Nothing) Then
                Me.ConsAutPendientesOperationCompleted = AddressOf Me.OnConsAutPendientesOperationCompleted
            End If
            Me.InvokeAsync("ConsAutPendientes", New Object() {RFC}, Me.ConsAutPendientesOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsAutPendientesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsAutPendientesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsAutPendientesCompleted(Me, New ConsAutPendientesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/AutorizaCancelacion", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AutorizaCancelacion(ByVal RFC As String, ByVal UUID As String, ByVal Respuesta As String) As String
            ' Sent in the order RFC, UUID, Respuesta. In wrapped style the parameter names become
            ' the element names, so renaming a parameter here would change the message the service
            ' receives.
            Dim results() As Object = Me.Invoke("AutorizaCancelacion", New Object() {RFC, UUID, Respuesta})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AutorizaCancelacionAsync(ByVal RFC As String, ByVal UUID As String, ByVal Respuesta As String)
            Me.AutorizaCancelacionAsync(RFC, UUID, Respuesta, Nothing)
        End Sub
        
        Public Overloads Sub AutorizaCancelacionAsync(ByVal RFC As String, ByVal UUID As String, ByVal Respuesta As String, ByVal userState As Object)
            If (Me.AutorizaCancelacionOperationCompleted Is Nothing) Then
                Me.AutorizaCancelacionOperationCompleted = AddressOf Me.OnAutorizaCancelacionOperationCompleted
            End If
            Me.InvokeAsync("AutorizaCancelacion", New Object() {RFC, UUID, Respuesta}, Me.AutorizaCancelacionOperationCompleted, userState)
        End Sub
        
        Private Sub OnAutorizaCancelacionOperationCompleted(ByVal arg As Object)
            If (Not (Me.AutorizaCancelacionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AutorizaCancelacionCompleted(Me, New AutorizaCancelacionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://timbrado.example/ventaFacturada", RequestNamespace:="http://timbrado.example/", ResponseNamespace:="http://timbrado.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ventaFacturada(ByVal rfc As String, ByVal GUID As String) As String
            ' GUID goes out as plain text; no format check happens on this side.
            Dim results() As Object = Me.Invoke("ventaFacturada", New Object() {rfc, GUID})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ventaFacturadaAsync(ByVal rfc As String, ByVal GUID As String)
            Me.ventaFacturadaAsync(rfc, GUID, Nothing)
        End Sub
        
        Public Overloads Sub ventaFacturadaAsync(ByVal rfc As String, ByVal GUID As String, ByVal userState As Object)
            If (Me.ventaFacturadaOperationCompleted Is Nothing) Then
                Me.ventaFacturadaOperationCompleted = AddressOf Me.OnventaFacturadaOperationCompleted
            End If
            ' Like every Async overload here, this returns before the service answers. The result
            ' reaches calling code only through ventaFacturadaCompleted.
            Me.InvokeAsync("ventaFacturada", New Object() {rfc, GUID}, Me.ventaFacturadaOperationCompleted, userState)
        End Sub
        
        Private Sub OnventaFacturadaOperationCompleted(ByVal arg As Object)
            If (Not (Me.ventaFacturadaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with the other callbacks, an error or a cancellation arrives here instead of
                ' being thrown, and is lost if no handler is attached.
                RaiseEvent ventaFacturadaCompleted(Me, New ventaFacturadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call whose userState matches the argument. That call then
        ''' completes through the callbacks above with Cancelled set instead of a result.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local: the host must be localhost in any letter
        ''' case and the port must be 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' A missing URL counts as not local, so an unset setting never switches default
            ' credentials on.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a string that is not an absolute
            ' URI. A relative or malformed setting therefore fails here, inside the constructor or
            ' the Url setter, before any request is sent.
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
