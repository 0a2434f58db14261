' Client proxy that calls a remote SOAP web service over HTTP: each remote operation has a
' blocking method, an asynchronous method that returns at once, and a private completion handler
' that turns the base class's completion data into a typed event. The blocking methods pass their
' arguments as an object array to the base Invoke and cast the first returned element to the
' declared type; the asynchronous methods pass the same array to InvokeAsync along with a callback
' that is cached per operation. The endpoint comes from application settings at construction. The
' shadowed Url and UseDefaultCredentials properties share one flag: it lets a localhost endpoint
' on port 1024 or above get default credentials automatically, and it lets that automatic setting
' be undone when the URL moves to another host, unless the caller has set credentials themselves.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PagoServicios
    
    ''' <summary>
    ''' The binding name and namespace must match the service description, because the base class
    ''' builds each request's SOAP action and element namespaces from these attributes.
    ''' DebuggerStepThrough makes the debugger step over the members of this class, so breakpoints
    ''' inside them are needed to stop here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="PagosServiciosSoap", [Namespace]:="http://servicios.pagos.example/")>  _
    Public Class PagosServicios
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The callback fields, one per remote operation, start as Nothing and are filled on the
        ''' first asynchronous call for that operation. Later calls reuse the same delegate, so
        ''' repeated calls do not allocate a new one each time.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PagoServiciosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DepositosServiciosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaldosServiciosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaBancoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaCuentasOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaOperacionesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConsultaDespositosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ServiciosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SKUServiciosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TraeSiguienteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MensajesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AvisosOperationCompleted As System.Threading.SendOrPostCallback
        
        Private URLdeServicioOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on by the constructor for a localhost
        ''' endpoint. It becomes True as soon as the constructor sees a non-local endpoint or any
        ''' caller assigns UseDefaultCredentials, and once True the Url setter never changes
        ''' credentials again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run before Url is set, because the setter reads MyBase.Url
            ' and MyBase.UseDefaultCredentials.
            MyBase.New
            ' The assignment goes through the shadowed Url setter while the flag still has its
            ' default False value, so the setter's credential reset can only run if the base URL
            ' before this assignment was already a localhost URL.
            Me.Url = My.MySettings.Default.TiempoAire_PagoServicios_Servicios
            ' This check is the only place that turns default credentials on automatically. A
            ' configured URL that cannot be parsed as an absolute URI throws from New Uri here, so
            ' construction fails.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting through Me goes through the shadowed property, which also sets the flag
                ' to True as a side effect.
                Me.UseDefaultCredentials = true
                ' This line must come after the previous one, or the side effect there would leave
                ' the flag True and later URL changes would never reset the credentials. False
                ' here records that the credentials were chosen automatically, not by the caller.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, credentials are left at the base default and marked as
                ' explicit, which stops the Url setter from ever touching them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The test reads the old URL from MyBase.Url before it is replaced, so the order
                ' of this check and the assignment below must not be swapped. A malformed new
                ' value throws inside IsLocalFileSystemWebService, which leaves the old URL in
                ' place.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' The base property is written directly so that this automatic reset is not
                    ' recorded as a caller's choice. Going through Me would set the flag to True.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even one that repeats the current value, marks credentials as the
        ''' caller's choice and so disables the automatic reset in the Url setter.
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
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        '''<remarks/>
        Public Event PagoServiciosCompleted As PagoServiciosCompletedEventHandler
        
        '''<remarks/>
        Public Event DepositosServiciosCompleted As DepositosServiciosCompletedEventHandler
        
        '''<remarks/>
        Public Event SaldosServiciosCompleted As SaldosServiciosCompletedEventHandler
        
        '''<remarks/>
        Public Event ConsultaBancoCompleted As ConsultaBancoCompletedEventHandler
        
        '''<remarks/>
        Public Event ConsultaCuentasCompleted As ConsultaCuentasCompletedEventHandler
        
        '''<remarks/>
        Public Event ConsultaOperacionesCompleted As ConsultaOperacionesCompletedEventHandler
        
        '''<remarks/>
        Public Event ConsultaDespositosCompleted As ConsultaDespositosCompletedEventHandler
        
        '''<remarks/>
        Public Event ServiciosCompleted As ServiciosCompletedEventHandler
        
        '''<remarks/>
        Public Event SKUServiciosCompleted As SKUServiciosCompletedEventHandler
        
        '''<remarks/>
        Public Event TraeSiguienteCompleted As TraeSiguienteCompletedEventHandler
        
        '''<remarks/>
        Public Event MensajesCompleted As MensajesCompletedEventHandler
        
        '''<remarks/>
        Public Event AvisosCompleted As AvisosCompletedEventHandler
        
        '''<remarks/>
        Public Event URLdeServicioCompleted As URLdeServicioCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/HelloWorld", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' Invoke finds the method by this name, serializes the arguments into a SOAP request
            ' to Url, blocks until the reply arrives and returns the output values in an array. A
            ' SOAP fault from the server surfaces as an exception here. The empty array means the
            ' operation takes no parameters.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' Element 0 holds the return value. If the response carries no value, CType of Nothing
            ' to String gives Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync()
            ' This overload passes Nothing as the user state, so two of these calls running at
            ' once cannot be told apart in the completed event or cancelled one by one.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The callback is created lazily once and then reused by every later asynchronous call
            ' for this operation on the same instance.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' InvokeAsync returns without waiting. When the reply, an error or a cancellation
            ' arrives, the cached callback runs with an InvokeCompletedEventArgs. userState
            ' travels with the call and is the key that CancelAsync matches.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the event's implicit backing delegate. It is Nothing
            ' while no handler is attached, and in that case the result is dropped without
            ' building event arguments.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' The base class always hands the callback an InvokeCompletedEventArgs, so this
                ' cast relies on the callback being reached only through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four parts of the base arguments are forwarded: the results array, the
                ' error, the cancelled flag and the caller's user state.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/PagoServicios", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PagoServicios(ByVal idpos As String, ByVal pin As String, ByVal sku As String, ByVal proveedor As String, ByVal Monto As Double, ByVal referencia As String, ByVal usuario As String, ByVal usufecha As Date, ByVal usuhora As String, ByVal venta As Integer, ByVal xmldepeticion As String) As String
            ' Invoke maps the array by position onto this method's parameters, so the element
            ' order must match the signature. The eleven values go out in exactly this order, with
            ' Monto serialized as a double and usufecha as an XML date-time.
            Dim results() As Object = Me.Invoke("PagoServicios", New Object() {idpos, pin, sku, proveedor, Monto, referencia, usuario, usufecha, usuhora, venta, xmldepeticion})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PagoServiciosAsync(ByVal idpos As String, ByVal pin As String, ByVal sku As String, ByVal proveedor As String, ByVal Monto As Double, ByVal referencia As String, ByVal usuario As String, ByVal usufecha As Date, ByVal usuhora As String, ByVal venta As Integer, ByVal xmldepeticion As String)
            ' All eleven arguments are forwarded unchanged, with Nothing added as the user state.
            Me.PagoServiciosAsync(idpos, pin, sku, proveedor, Monto, referencia, usuario, usufecha, usuhora, venta, xmldepeticion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PagoServiciosAsync(ByVal idpos As String, ByVal pin As String, ByVal sku As String, ByVal proveedor As String, ByVal Monto As Double, ByVal referencia As String, ByVal usuario As String, ByVal usufecha As Date, ByVal usuhora As String, ByVal venta As Integer, ByVal xmldepeticion As String, ByVal userState As Object)
            If (Me.PagoServiciosOperationCompleted Is Nothing) Then
                Me.PagoServiciosOperationCompleted = AddressOf Me.OnPagoServiciosOperationCompleted
            End If
            ' This array repeats the one in the blocking method. If a parameter is added or
            ' reordered, both the signatures and both arrays must change together.
            Me.InvokeAsync("PagoServicios", New Object() {idpos, pin, sku, proveedor, Monto, referencia, usuario, usufecha, usuhora, venta, xmldepeticion}, Me.PagoServiciosOperationCompleted, userState)
        End Sub
        
        Private Sub OnPagoServiciosOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the outcome of a payment call made this way, including
            ' any error, is never seen by the caller.
            If (Not (Me.PagoServiciosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PagoServiciosCompleted(Me, New PagoServiciosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/DepositosServicios", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DepositosServicios(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date) As String
            ' The seven values go out in parameter order, with monto as a double and f_operacion
            ' as a date-time. No value is checked on the client side.
            Dim results() As Object = Me.Invoke("DepositosServicios", New Object() {idpos, pin, monto, banco, referencia, mensaje, f_operacion})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DepositosServiciosAsync(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date)
            ' The short overload supplies Nothing as the user state.
            Me.DepositosServiciosAsync(idpos, pin, monto, banco, referencia, mensaje, f_operacion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DepositosServiciosAsync(ByVal idpos As String, ByVal pin As String, ByVal monto As Double, ByVal banco As String, ByVal referencia As String, ByVal mensaje As String, ByVal f_operacion As Date, ByVal userState As Object)
            If (Me.DepositosServiciosOperationCompleted Is Nothing) Then
                Me.DepositosServiciosOperationCompleted = AddressOf Me.OnDepositosServiciosOperationCompleted
            End If
            ' The argument array must stay identical to the one in the blocking DepositosServicios
            ' call.
            Me.InvokeAsync("DepositosServicios", New Object() {idpos, pin, monto, banco, referencia, mensaje, f_operacion}, Me.DepositosServiciosOperationCompleted, userState)
        End Sub
        
        Private Sub OnDepositosServiciosOperationCompleted(ByVal arg As Object)
            If (Not (Me.DepositosServiciosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DepositosServiciosCompleted(Me, New DepositosServiciosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/SaldosServicios", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaldosServicios(ByVal idpos As String, ByVal pin As String) As String
            ' Only the two identifying strings are sent, and the reply is read as a single string.
            Dim results() As Object = Me.Invoke("SaldosServicios", New Object() {idpos, pin})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaldosServiciosAsync(ByVal idpos As String, ByVal pin As String)
            Me.SaldosServiciosAsync(idpos, pin, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaldosServiciosAsync(ByVal idpos As String, ByVal pin As String, ByVal userState As Object)
            If (Me.SaldosServiciosOperationCompleted Is Nothing) Then
                Me.SaldosServiciosOperationCompleted = AddressOf Me.OnSaldosServiciosOperationCompleted
            End If
            ' Calls with the same user state cannot be cancelled separately, so callers that issue
            ' several balance queries should pass distinct state objects.
            Me.InvokeAsync("SaldosServicios", New Object() {idpos, pin}, Me.SaldosServiciosOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaldosServiciosOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaldosServiciosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaldosServiciosCompleted(Me, New SaldosServiciosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/ConsultaBanco", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaBanco() As System.Data.DataSet
            ' The reply is deserialized into a DataSet. A response without a value yields Nothing
            ' from CType, so callers must check for Nothing before reading tables.
            Dim results() As Object = Me.Invoke("ConsultaBanco", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConsultaBancoAsync()
            Me.ConsultaBancoAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConsultaBancoAsync(ByVal userState As Object)
            If (Me.ConsultaBancoOperationCompleted Is Nothing) Then
                Me.ConsultaBancoOperationCompleted = AddressOf Me.OnConsultaBancoOperationCompleted
            End If
            ' The empty array matches the parameterless blocking call.
            Me.InvokeAsync("ConsultaBanco", New Object(-1) {}, Me.ConsultaBancoOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaBancoOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaBancoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaBancoCompleted(Me, New ConsultaBancoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/ConsultaCuentas", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaCuentas(ByVal banco As String) As System.Data.DataSet
            ' The single banco string is the only request argument, and the result arrives as a
            ' DataSet.
            Dim results() As Object = Me.Invoke("ConsultaCuentas", New Object() {banco})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConsultaCuentasAsync(ByVal banco As String)
            Me.ConsultaCuentasAsync(banco, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConsultaCuentasAsync(ByVal banco As String, ByVal userState As Object)
            If (Me.ConsultaCuentasOperationCompleted Is Nothing) Then
                Me.ConsultaCuentasOperationCompleted = AddressOf Me.OnConsultaCuentasOperationCompleted
            End If
            ' The completed event carries the DataSet inside its results array, at position 0.
            Me.InvokeAsync("ConsultaCuentas", New Object() {banco}, Me.ConsultaCuentasOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaCuentasOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaCuentasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaCuentasCompleted(Me, New ConsultaCuentasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/ConsultaOperaciones", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaOperaciones(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date) As System.Data.DataSet
            ' Both dates are sent as given. The client does not check that fInicial is not after
            ' FFinal, so any range rule is left to the server.
            Dim results() As Object = Me.Invoke("ConsultaOperaciones", New Object() {IdPOS, fInicial, FFinal})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConsultaOperacionesAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date)
            Me.ConsultaOperacionesAsync(IdPOS, fInicial, FFinal, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConsultaOperacionesAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal FFinal As Date, ByVal userState As Object)
            If (Me.ConsultaOperacionesOperationCompleted Is Nothing) Then
                Me.ConsultaOperacionesOperationCompleted = AddressOf Me.OnConsultaOperacionesOperationCompleted
            End If
            ' The same three values and order as the blocking call must be kept here.
            Me.InvokeAsync("ConsultaOperaciones", New Object() {IdPOS, fInicial, FFinal}, Me.ConsultaOperacionesOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaOperacionesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaOperacionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaOperacionesCompleted(Me, New ConsultaOperacionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/ConsultaDespositos", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConsultaDespositos(ByVal IdPOS As String, ByVal fInicial As Date, ByVal fFinal As Date) As System.Data.DataSet
            ' The same three values and order are used as in ConsultaOperaciones, but they are
            ' sent under this operation's own SOAP action.
            Dim results() As Object = Me.Invoke("ConsultaDespositos", New Object() {IdPOS, fInicial, fFinal})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConsultaDespositosAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal fFinal As Date)
            Me.ConsultaDespositosAsync(IdPOS, fInicial, fFinal, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConsultaDespositosAsync(ByVal IdPOS As String, ByVal fInicial As Date, ByVal fFinal As Date, ByVal userState As Object)
            If (Me.ConsultaDespositosOperationCompleted Is Nothing) Then
                Me.ConsultaDespositosOperationCompleted = AddressOf Me.OnConsultaDespositosOperationCompleted
            End If
            ' The handler registered here raises ConsultaDespositosCompleted only when at least
            ' one subscriber exists.
            Me.InvokeAsync("ConsultaDespositos", New Object() {IdPOS, fInicial, fFinal}, Me.ConsultaDespositosOperationCompleted, userState)
        End Sub
        
        Private Sub OnConsultaDespositosOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConsultaDespositosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsultaDespositosCompleted(Me, New ConsultaDespositosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/Servicios", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Servicios() As System.Data.DataSet
            ' A parameterless request whose reply is deserialized into a DataSet.
            Dim results() As Object = Me.Invoke("Servicios", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ServiciosAsync()
            Me.ServiciosAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ServiciosAsync(ByVal userState As Object)
            If (Me.ServiciosOperationCompleted Is Nothing) Then
                Me.ServiciosOperationCompleted = AddressOf Me.OnServiciosOperationCompleted
            End If
            Me.InvokeAsync("Servicios", New Object(-1) {}, Me.ServiciosOperationCompleted, userState)
        End Sub
        
        Private Sub OnServiciosOperationCompleted(ByVal arg As Object)
            If (Not (Me.ServiciosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServiciosCompleted(Me, New ServiciosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/SKUServicios", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SKUServicios(ByVal servicio As String) As String
            ' Sends one string and reads one string back. Nothing in the reply gives Nothing.
            Dim results() As Object = Me.Invoke("SKUServicios", New Object() {servicio})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SKUServiciosAsync(ByVal servicio As String)
            Me.SKUServiciosAsync(servicio, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SKUServiciosAsync(ByVal servicio As String, ByVal userState As Object)
            If (Me.SKUServiciosOperationCompleted Is Nothing) Then
                Me.SKUServiciosOperationCompleted = AddressOf Me.OnSKUServiciosOperationCompleted
            End If
            Me.InvokeAsync("SKUServicios", New Object() {servicio}, Me.SKUServiciosOperationCompleted, userState)
        End Sub
        
        Private Sub OnSKUServiciosOperationCompleted(ByVal arg As Object)
            If (Not (Me.SKUServiciosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SKUServiciosCompleted(Me, New SKUServiciosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/TraeSiguiente", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TraeSiguiente(ByVal dato As String) As Integer
            ' Because the return type is a value type, a missing value in element 0 becomes 0
            ' through CType instead of Nothing. A caller cannot tell such a reply from a real 0.
            Dim results() As Object = Me.Invoke("TraeSiguiente", New Object() {dato})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub TraeSiguienteAsync(ByVal dato As String)
            Me.TraeSiguienteAsync(dato, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TraeSiguienteAsync(ByVal dato As String, ByVal userState As Object)
            If (Me.TraeSiguienteOperationCompleted Is Nothing) Then
                Me.TraeSiguienteOperationCompleted = AddressOf Me.OnTraeSiguienteOperationCompleted
            End If
            ' The integer result reaches handlers inside the completed event's results array, not
            ' as a return value.
            Me.InvokeAsync("TraeSiguiente", New Object() {dato}, Me.TraeSiguienteOperationCompleted, userState)
        End Sub
        
        Private Sub OnTraeSiguienteOperationCompleted(ByVal arg As Object)
            If (Not (Me.TraeSiguienteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TraeSiguienteCompleted(Me, New TraeSiguienteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/Mensajes", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Mensajes() As String
            ' A parameterless string request. Only the first output element is read.
            Dim results() As Object = Me.Invoke("Mensajes", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MensajesAsync()
            Me.MensajesAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MensajesAsync(ByVal userState As Object)
            If (Me.MensajesOperationCompleted Is Nothing) Then
                Me.MensajesOperationCompleted = AddressOf Me.OnMensajesOperationCompleted
            End If
            Me.InvokeAsync("Mensajes", New Object(-1) {}, Me.MensajesOperationCompleted, userState)
        End Sub
        
        Private Sub OnMensajesOperationCompleted(ByVal arg As Object)
            If (Not (Me.MensajesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MensajesCompleted(Me, New MensajesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/Avisos", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Avisos() As String
            ' Same shape as Mensajes: no arguments and a single string result.
            Dim results() As Object = Me.Invoke("Avisos", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AvisosAsync()
            Me.AvisosAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AvisosAsync(ByVal userState As Object)
            If (Me.AvisosOperationCompleted Is Nothing) Then
                Me.AvisosOperationCompleted = AddressOf Me.OnAvisosOperationCompleted
            End If
            Me.InvokeAsync("Avisos", New Object(-1) {}, Me.AvisosOperationCompleted, userState)
        End Sub
        
        Private Sub OnAvisosOperationCompleted(ByVal arg As Object)
            If (Not (Me.AvisosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AvisosCompleted(Me, New AvisosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://servicios.pagos.example/URLdeServicio", RequestNamespace:="http://servicios.pagos.example/", ResponseNamespace:="http://servicios.pagos.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function URLdeServicio() As String
            ' The returned string is only handed back to the caller. It does not change this
            ' proxy's Url property.
            Dim results() As Object = Me.Invoke("URLdeServicio", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub URLdeServicioAsync()
            Me.URLdeServicioAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub URLdeServicioAsync(ByVal userState As Object)
            If (Me.URLdeServicioOperationCompleted Is Nothing) Then
                Me.URLdeServicioOperationCompleted = AddressOf Me.OnURLdeServicioOperationCompleted
            End If
            ' No arguments are sent. The result arrives in URLdeServicioCompleted.
            Me.InvokeAsync("URLdeServicio", New Object(-1) {}, Me.URLdeServicioOperationCompleted, userState)
        End Sub
        
        Private Sub OnURLdeServicioOperationCompleted(ByVal arg As Object)
            If (Not (Me.URLdeServicioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent URLdeServicioCompleted(Me, New URLdeServicioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call started with this same userState object. Its
            ' completion then reaches the matching Completed event with the cancelled flag set.
            ' Calls started with Nothing share that state.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL counts as non-local, so clearing Url never triggers the credential
            ' reset for the new value.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed string, and that
            ' exception reaches the constructor or the Url setter that called here.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The port comes from the URI itself, so a URL without an explicit port uses the
            ' scheme default, such as 80 or 443, and fails the 1024 test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
