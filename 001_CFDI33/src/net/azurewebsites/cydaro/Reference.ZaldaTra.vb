' Client proxy for an eight-operation SOAP web service that receives invoice data such as RFCs,
' UUIDs and XML, plus resultCancel, the reply type of the cancellation call. Each operation comes
' in three forms. A blocking method calls Invoke with its parameters in a fixed order and casts
' the first reply element. One Async overload forwards a Nothing user state; the other creates a
' completion callback on first use and calls InvokeAsync. When a reply arrives, the private
' On...Completed handler wraps it in the matching event-args class and raises the Completed event,
' if any handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.azurewebsites.cydaro

    ''' <summary>
    ''' The binding name and namespace must match the service description, and every SOAP action
    ''' below is built on this same namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ZaldaTraSoap", [Namespace]:="https://solberix.como/")>  _
    Public Class ZaldaTra
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' One completion callback per operation. Each is created on its first Async call and
        ''' reused afterwards, so repeated calls do not allocate a new delegate.
        ''' </summary>
        Private cancelaCFDIOperationCompleted As System.Threading.SendOrPostCallback

        Private validaCFDIqrOperationCompleted As System.Threading.SendOrPostCallback

        Private validaCFDIOperationCompleted As System.Threading.SendOrPostCallback

        Private Timbre2OperationCompleted As System.Threading.SendOrPostCallback

        Private TimbreOperationCompleted As System.Threading.SendOrPostCallback

        Private ventaFacturadaOperationCompleted As System.Threading.SendOrPostCallback

        Private ventaFacturada2OperationCompleted As System.Threading.SendOrPostCallback

        Private liberaFacturaOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once the caller has set credentials or the endpoint is not a local-host one. While
        ''' it is False, the Url setter may switch default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' The endpoint comes from application settings. For a local-host URL on port 1024 or
        ''' higher, default credentials are turned on and marked as not explicit. The flag is
        ''' cleared after that assignment because the shadowing setter marks it True. Any other URL
        ''' marks the flag True, so later Url changes leave credentials alone.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' A relative or malformed URL in the setting makes IsLocalFileSystemWebService throw
            ' from the Uri constructor, so construction fails.
            Me.Url = My.MySettings.Default.GalviRen_net_azurewebsites_cydaro2_ZaldaTra
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base Url so that moving from an automatically credentialed local-host
        ''' address to a non-local one turns default credentials off. All three conditions must
        ''' hold, so an explicit choice by the caller is never overridden.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Assigns through MyBase so the explicit flag stays False; going through the
                    ' shadow property would mark it True.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored after the check because the check compares the old MyBase.Url with the
                ' new value.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment by the caller, True or False, is recorded as explicit, so later Url
        ''' changes keep that choice.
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
        ''' The events are raised from the completion callbacks only after an Async call finishes;
        ''' the blocking methods never raise them.
        ''' </summary>
        Public Event cancelaCFDICompleted As cancelaCFDICompletedEventHandler

        Public Event validaCFDIqrCompleted As validaCFDIqrCompletedEventHandler

        Public Event validaCFDICompleted As validaCFDICompletedEventHandler

        Public Event Timbre2Completed As Timbre2CompletedEventHandler

        Public Event TimbreCompleted As TimbreCompletedEventHandler

        Public Event ventaFacturadaCompleted As ventaFacturadaCompletedEventHandler

        Public Event ventaFacturada2Completed As ventaFacturada2CompletedEventHandler

        Public Event liberaFacturaCompleted As liberaFacturaCompletedEventHandler

        ''' <summary>
        ''' The attribute fixes the SOAP action and the wrapped literal message format. In wrapped
        ''' style the parameter names become element names, so renaming or reordering a parameter
        ''' changes the request the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/cancelaCFDI", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function cancelaCFDI(ByVal rfc As String, ByVal uuid As String, ByVal selloPassword As String) As resultCancel
            ' Invoke looks up the SOAP metadata by this name string, so it must equal the method
            ' name. A fault returned by the service is thrown as SoapException.
            Dim results() As Object = Me.Invoke("cancelaCFDI", New Object() {rfc, uuid, selloPassword})
            ' Element 0 is the deserialized return value; further elements would hold ByRef
            ' outputs, and this operation has none.
            Return CType(results(0),resultCancel)
        End Function

        Public Overloads Sub cancelaCFDIAsync(ByVal rfc As String, ByVal uuid As String, ByVal selloPassword As String)
            Me.cancelaCFDIAsync(rfc, uuid, selloPassword, Nothing)
        End Sub

        ''' <summary>
        ''' Starts the request without blocking; the reply comes back later through
        ''' OncancelaCFDIOperationCompleted, carrying userState so the caller can match it to this
        ''' call.
        ''' </summary>
        Public Overloads Sub cancelaCFDIAsync(ByVal rfc As String, ByVal uuid As String, ByVal selloPassword As String, ByVal userState As Object)
            If (Me.cancelaCFDIOperationCompleted Is Nothing) Then
                Me.cancelaCFDIOperationCompleted = AddressOf Me.OncancelaCFDIOperationCompleted
            End If
            Me.InvokeAsync("cancelaCFDI", New Object() {rfc, uuid, selloPassword}, Me.cancelaCFDIOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' cancelaCFDICompletedEvent is the delegate field Visual Basic creates for the event. With
        ''' no handler attached, the reply, including any error, is dropped.
        ''' </summary>
        Private Sub OncancelaCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.cancelaCFDICompletedEvent) Is Nothing) Then
                ' InvokeAsync passes an InvokeCompletedEventArgs holding results, error,
                ' cancellation flag and user state. All four are forwarded so Result can rethrow a
                ' failure.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent cancelaCFDICompleted(Me, New cancelaCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Single-argument operation: the QR code text goes out as is and the reply string comes
        ''' back unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/validaCFDIqr", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function validaCFDIqr(ByVal qrCode As String) As String
            Dim results() As Object = Me.Invoke("validaCFDIqr", New Object() {qrCode})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub validaCFDIqrAsync(ByVal qrCode As String)
            Me.validaCFDIqrAsync(qrCode, Nothing)
        End Sub

        Public Overloads Sub validaCFDIqrAsync(ByVal qrCode As String, ByVal userState As Object)
            If (Me.validaCFDIqrOperationCompleted Is Nothing) Then
                Me.validaCFDIqrOperationCompleted = AddressOf Me.OnvalidaCFDIqrOperationCompleted
            End If
            Me.InvokeAsync("validaCFDIqr", New Object() {qrCode}, Me.validaCFDIqrOperationCompleted, userState)
        End Sub

        Private Sub OnvalidaCFDIqrOperationCompleted(ByVal arg As Object)
            If (Not (Me.validaCFDIqrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validaCFDIqrCompleted(Me, New validaCFDIqrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' total is sent as a Decimal and serialized as an XML decimal, so its digits are kept
        ''' exactly rather than rounded through floating point.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/validaCFDI", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function validaCFDI(ByVal rfcEmisor As String, ByVal rfcReceptor As String, ByVal uuid As String, ByVal total As Decimal) As String
            ' The array order rfcEmisor, rfcReceptor, uuid, total must match the method's
            ' parameter list, because Invoke pairs values with parameters by position.
            Dim results() As Object = Me.Invoke("validaCFDI", New Object() {rfcEmisor, rfcReceptor, uuid, total})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub validaCFDIAsync(ByVal rfcEmisor As String, ByVal rfcReceptor As String, ByVal uuid As String, ByVal total As Decimal)
            Me.validaCFDIAsync(rfcEmisor, rfcReceptor, uuid, total, Nothing)
        End Sub

        Public Overloads Sub validaCFDIAsync(ByVal rfcEmisor As String, ByVal rfcReceptor As String, ByVal uuid As String, ByVal total As Decimal, ByVal userState As Object)
            If (Me.validaCFDIOperationCompleted Is Nothing) Then
                Me.validaCFDIOperationCompleted = AddressOf Me.OnvalidaCFDIOperationCompleted
            End If
            Me.InvokeAsync("validaCFDI", New Object() {rfcEmisor, rfcReceptor, uuid, total}, Me.validaCFDIOperationCompleted, userState)
        End Sub

        Private Sub OnvalidaCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.validaCFDICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent validaCFDICompleted(Me, New validaCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Twelve values are sent in this order. The test flag travels as an XML boolean, and the
        ''' whole reply comes back as one string with no checking here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/Timbre2", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbre2(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String) As String
            Dim results() As Object = Me.Invoke("Timbre2", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub Timbre2Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String)
            Me.Timbre2Async(rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas, Nothing)
        End Sub

        ''' <summary>
        ''' Same lazy callback setup as the other Async overloads. The twelve values are passed in
        ''' the same order as the blocking call, so adding a parameter means changing both arrays.
        ''' </summary>
        Public Overloads Sub Timbre2Async(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String, ByVal userState As Object)
            If (Me.Timbre2OperationCompleted Is Nothing) Then
                Me.Timbre2OperationCompleted = AddressOf Me.OnTimbre2OperationCompleted
            End If
            Me.InvokeAsync("Timbre2", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas}, Me.Timbre2OperationCompleted, userState)
        End Sub

        Private Sub OnTimbre2OperationCompleted(ByVal arg As Object)
            If (Not (Me.Timbre2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Timbre2Completed(Me, New Timbre2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same twelve parameters as Timbre2 but has its own SOAP action, so the service
        ''' treats the two as separate operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/Timbre", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Timbre(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String) As String
            Dim results() As Object = Me.Invoke("Timbre", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub TimbreAsync(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String)
            Me.TimbreAsync(rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas, Nothing)
        End Sub

        Public Overloads Sub TimbreAsync(ByVal rfc As String, ByVal nombre As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal Serie As String, ByVal Folio As String, ByVal xmlString As String, ByVal test As Boolean, ByVal Addenda As String, ByVal datosAdicionales As String, ByVal correo As String, ByVal ventas As String, ByVal userState As Object)
            If (Me.TimbreOperationCompleted Is Nothing) Then
                Me.TimbreOperationCompleted = AddressOf Me.OnTimbreOperationCompleted
            End If
            Me.InvokeAsync("Timbre", New Object() {rfc, nombre, rfcReceptor, nombreReceptor, Serie, Folio, xmlString, test, Addenda, datosAdicionales, correo, ventas}, Me.TimbreOperationCompleted, userState)
        End Sub

        Private Sub OnTimbreOperationCompleted(ByVal arg As Object)
            If (Not (Me.TimbreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TimbreCompleted(Me, New TimbreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The GUID argument is a plain string, so the service receives whatever format the caller
        ''' supplies.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/ventaFacturada", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ventaFacturada(ByVal rfc As String, ByVal GUID As String) As String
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
            Me.InvokeAsync("ventaFacturada", New Object() {rfc, GUID}, Me.ventaFacturadaOperationCompleted, userState)
        End Sub

        Private Sub OnventaFacturadaOperationCompleted(ByVal arg As Object)
            If (Not (Me.ventaFacturadaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ventaFacturadaCompleted(Me, New ventaFacturadaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same two arguments as ventaFacturada but a distinct SOAP action and its own completion
        ''' event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/ventaFacturada2", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ventaFacturada2(ByVal rfc As String, ByVal GUID As String) As String
            Dim results() As Object = Me.Invoke("ventaFacturada2", New Object() {rfc, GUID})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ventaFacturada2Async(ByVal rfc As String, ByVal GUID As String)
            Me.ventaFacturada2Async(rfc, GUID, Nothing)
        End Sub

        Public Overloads Sub ventaFacturada2Async(ByVal rfc As String, ByVal GUID As String, ByVal userState As Object)
            If (Me.ventaFacturada2OperationCompleted Is Nothing) Then
                Me.ventaFacturada2OperationCompleted = AddressOf Me.OnventaFacturada2OperationCompleted
            End If
            Me.InvokeAsync("ventaFacturada2", New Object() {rfc, GUID}, Me.ventaFacturada2OperationCompleted, userState)
        End Sub

        Private Sub OnventaFacturada2OperationCompleted(ByVal arg As Object)
            If (Not (Me.ventaFacturada2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ventaFacturada2Completed(Me, New ventaFacturada2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Two-string operation; its reply, like the others, is returned without interpretation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://solberix.como/liberaFactura", RequestNamespace:="https://solberix.como/", ResponseNamespace:="https://solberix.como/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function liberaFactura(ByVal rfc As String, ByVal GUID As String) As String
            Dim results() As Object = Me.Invoke("liberaFactura", New Object() {rfc, GUID})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub liberaFacturaAsync(ByVal rfc As String, ByVal GUID As String)
            Me.liberaFacturaAsync(rfc, GUID, Nothing)
        End Sub

        Public Overloads Sub liberaFacturaAsync(ByVal rfc As String, ByVal GUID As String, ByVal userState As Object)
            If (Me.liberaFacturaOperationCompleted Is Nothing) Then
                Me.liberaFacturaOperationCompleted = AddressOf Me.OnliberaFacturaOperationCompleted
            End If
            Me.InvokeAsync("liberaFactura", New Object() {rfc, GUID}, Me.liberaFacturaOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Builds liberaFacturaCompletedEventArgs from the finished call and raises the event only
        ''' when a handler is attached.
        ''' </summary>
        Private Sub OnliberaFacturaOperationCompleted(ByVal arg As Object)
            If (Not (Me.liberaFacturaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent liberaFacturaCompleted(Me, New liberaFacturaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Exposes the base CancelAsync. A pending Async call started with the same userState
        ''' completes with Cancelled set, and reading its Result then throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' True only for an absolute URL whose host is "localhost" in any case and whose port is
        ''' 1024 or higher; Nothing gives False. Example: localhost on port 8080 gives True, while
        ''' localhost on the default HTTP port 80 gives False. A relative or malformed URL throws
        ''' UriFormatException from the Uri constructor.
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
    ''' Reply of cancelaCFDI, filled by the XML serializer from elements in the service namespace.
    ''' The serializer needs the public parameterless constructor and the read/write properties
    ''' below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://solberix.como/")>  _
    Public Class resultCancel

        ''' <summary>
        ''' Backing fields for the serialized properties. A reply element that is missing leaves its
        ''' String as Nothing and IsOk as False.
        ''' </summary>
        Private acuseField As String

        Private codeField As String

        Private messageField As String

        Private subCodeField As String

        Private isOkField As Boolean

        Private errorMessageField As String

        ''' <summary>
        ''' Each property passes straight through to its field, so deserialization sets the values
        ''' without any checks or conversion.
        ''' </summary>
        Public Property Acuse() As String
            Get
                Return Me.acuseField
            End Get
            Set
                Me.acuseField = value
            End Set
        End Property

        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property

        Public Property SubCode() As String
            Get
                Return Me.subCodeField
            End Get
            Set
                Me.subCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Read separately from Code and Message. Callers decide success from the values the
        ''' service sends, since nothing here derives one from the other.
        ''' </summary>
        Public Property IsOk() As Boolean
            Get
                Return Me.isOkField
            End Get
            Set
                Me.isOkField = value
            End Set
        End Property

        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class

End Namespace
