' Wraps a remote SOAP service that runs SQL statements and database maintenance tasks identified
' by an RFC value, and returns their outcomes to the client. Each remote operation has three entry
' points. The first is a blocking call through Invoke. Two more are asynchronous overloads that
' send through InvokeAsync; these lazily bind a SendOrPostCallback field that later raises a typed
' Completed event carrying a matching EventArgs object. SQL operations return a SQLiteResult
' holding the table, success flag, error text and last ID. The Url and UseDefaultCredentials
' properties share one flag, so that credentials chosen automatically for a local endpoint are
' withdrawn when the address moves elsewhere.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SQLiteWeb
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SQLiteWebSoap", [Namespace]:="http://solberix.com/")>  _
    Public Class SQLiteWeb
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field starts as Nothing and is bound to its On...Completed
        ''' method on the first asynchronous call of that operation, then reused by every later
        ''' call.
        ''' </summary>
        Private SelectSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnidadTrabajoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecSQL_IDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsOkOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LastErrorOperationCompleted As System.Threading.SendOrPostCallback
        
        Private backupDatabaseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private restoreDatabaseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when credentials were chosen by the caller or the endpoint is not local; the Url
        ''' setter only clears UseDefaultCredentials while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from application settings; the assignment goes through the shadowed
        ''' Url setter below, not straight to the base property.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.GalviRen_net_solberix_mydata_SQLiteWeb
            ' The order here matters: setting UseDefaultCredentials through the shadowed property
            ' marks it explicit, so the flag must be reset to False afterwards, or a later move to
            ' a remote URL would keep sending default credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the address can undo credentials turned on
        ''' automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit-choice flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this property, even of the current value, counts as an explicit
        ''' choice and stops the Url setter from touching credentials again.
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
        ''' Completed events are raised only from the matching On...Completed callbacks, which
        ''' InvokeAsync schedules through the synchronization context captured when the call
        ''' started.
        ''' </summary>
        Public Event SelectSQLCompleted As SelectSQLCompletedEventHandler
        
        Public Event ExecSQLCompleted As ExecSQLCompletedEventHandler
        
        Public Event UnidadTrabajoCompleted As UnidadTrabajoCompletedEventHandler
        
        Public Event ExecSQL_IDCompleted As ExecSQL_IDCompletedEventHandler
        
        Public Event IsOkCompleted As IsOkCompletedEventHandler
        
        Public Event LastErrorCompleted As LastErrorCompletedEventHandler
        
        Public Event backupDatabaseCompleted As backupDatabaseCompletedEventHandler
        
        Public Event restoreDatabaseCompleted As restoreDatabaseCompletedEventHandler
        
        ''' <summary>
        ''' The attribute fixes the SOAP action and namespaces and the wrapped literal style, so the
        ''' argument array is matched to the parameters by position and must keep the order RFC,
        ''' Usuario, Password, SQL.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/SelectSQL", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectSQL(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String) As SQLiteResult
            ' Invoke blocks until the response arrives; a SOAP fault or transport failure surfaces
            ' as an exception here, and results(0) holds the deserialized return value.
            Dim results() As Object = Me.Invoke("SelectSQL", New Object() {RFC, Usuario, Password, SQL})
            Return CType(results(0),SQLiteResult)
        End Function
        
        Public Overloads Sub SelectSQLAsync(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String)
            Me.SelectSQLAsync(RFC, Usuario, Password, SQL, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is handed back unchanged in the event args and is the key CancelAsync uses to
        ''' find this call; the shorter overload passes Nothing.
        ''' </summary>
        Public Overloads Sub SelectSQLAsync(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String, ByVal userState As Object)
            If (Me.SelectSQLOperationCompleted Is Nothing) Then
                Me.SelectSQLOperationCompleted = AddressOf Me.OnSelectSQLOperationCompleted
            End If
            ' InvokeAsync returns at once; the response reaches OnSelectSQLOperationCompleted as
            ' an InvokeCompletedEventArgs.
            Me.InvokeAsync("SelectSQL", New Object() {RFC, Usuario, Password, SQL}, Me.SelectSQLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' If no handler is attached, the result is dropped, including any error, without being
        ''' seen.
        ''' </summary>
        Private Sub OnSelectSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.SelectSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args; reading
                ' Result on them rethrows any error.
                RaiseEvent SelectSQLCompleted(Me, New SelectSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/ExecSQL", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecSQL(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String) As SQLiteResult
            ' Same wire shape and argument order as SelectSQL; only the SOAP action and operation
            ' name differ.
            Dim results() As Object = Me.Invoke("ExecSQL", New Object() {RFC, Usuario, Password, SQL})
            Return CType(results(0),SQLiteResult)
        End Function
        
        Public Overloads Sub ExecSQLAsync(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String)
            Me.ExecSQLAsync(RFC, Usuario, Password, SQL, Nothing)
        End Sub
        
        Public Overloads Sub ExecSQLAsync(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String, ByVal userState As Object)
            If (Me.ExecSQLOperationCompleted Is Nothing) Then
                Me.ExecSQLOperationCompleted = AddressOf Me.OnExecSQLOperationCompleted
            End If
            Me.InvokeAsync("ExecSQL", New Object() {RFC, Usuario, Password, SQL}, Me.ExecSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecSQLCompleted(Me, New ExecSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/UnidadTrabajo", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnidadTrabajo() As String
            ' An empty array (upper bound -1) sends the request with no parameters.
            Dim results() As Object = Me.Invoke("UnidadTrabajo", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Each parameterless async overload forwards Nothing as userState to the overload that
        ''' does the work.
        ''' </summary>
        Public Overloads Sub UnidadTrabajoAsync()
            Me.UnidadTrabajoAsync(Nothing)
        End Sub
        
        Public Overloads Sub UnidadTrabajoAsync(ByVal userState As Object)
            If (Me.UnidadTrabajoOperationCompleted Is Nothing) Then
                Me.UnidadTrabajoOperationCompleted = AddressOf Me.OnUnidadTrabajoOperationCompleted
            End If
            Me.InvokeAsync("UnidadTrabajo", New Object(-1) {}, Me.UnidadTrabajoOperationCompleted, userState)
        End Sub
        
        Private Sub OnUnidadTrabajoOperationCompleted(ByVal arg As Object)
            If (Not (Me.UnidadTrabajoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UnidadTrabajoCompleted(Me, New UnidadTrabajoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/ExecSQL_ID", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecSQL_ID(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String) As SQLiteResult
            ' Also returns a SQLiteResult, whose LastID field is the only numeric value the result
            ' type carries.
            Dim results() As Object = Me.Invoke("ExecSQL_ID", New Object() {RFC, Usuario, Password, SQL})
            Return CType(results(0),SQLiteResult)
        End Function
        
        Public Overloads Sub ExecSQL_IDAsync(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String)
            Me.ExecSQL_IDAsync(RFC, Usuario, Password, SQL, Nothing)
        End Sub
        
        Public Overloads Sub ExecSQL_IDAsync(ByVal RFC As String, ByVal Usuario As String, ByVal Password As String, ByVal SQL As String, ByVal userState As Object)
            If (Me.ExecSQL_IDOperationCompleted Is Nothing) Then
                Me.ExecSQL_IDOperationCompleted = AddressOf Me.OnExecSQL_IDOperationCompleted
            End If
            ' The callback field for this operation is separate from ExecSQL's, so completions of
            ' the two never share a handler.
            Me.InvokeAsync("ExecSQL_ID", New Object() {RFC, Usuario, Password, SQL}, Me.ExecSQL_IDOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecSQL_IDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecSQL_IDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecSQL_IDCompleted(Me, New ExecSQL_IDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/IsOk", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsOk() As Boolean
            Dim results() As Object = Me.Invoke("IsOk", New Object(-1) {})
            ' The response element is converted to Boolean; a missing or unparsable value fails in
            ' deserialization or in this conversion rather than yielding False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsOkAsync()
            Me.IsOkAsync(Nothing)
        End Sub
        
        Public Overloads Sub IsOkAsync(ByVal userState As Object)
            If (Me.IsOkOperationCompleted Is Nothing) Then
                Me.IsOkOperationCompleted = AddressOf Me.OnIsOkOperationCompleted
            End If
            Me.InvokeAsync("IsOk", New Object(-1) {}, Me.IsOkOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsOkOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsOkCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsOkCompleted(Me, New IsOkCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/LastError", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LastError() As String
            ' Returns plain text from the service, not a SQLiteResult, so there is no table or ID
            ' to read.
            Dim results() As Object = Me.Invoke("LastError", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LastErrorAsync()
            Me.LastErrorAsync(Nothing)
        End Sub
        
        Public Overloads Sub LastErrorAsync(ByVal userState As Object)
            If (Me.LastErrorOperationCompleted Is Nothing) Then
                Me.LastErrorOperationCompleted = AddressOf Me.OnLastErrorOperationCompleted
            End If
            Me.InvokeAsync("LastError", New Object(-1) {}, Me.LastErrorOperationCompleted, userState)
        End Sub
        
        Private Sub OnLastErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.LastErrorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LastErrorCompleted(Me, New LastErrorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/backupDatabase", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function backupDatabase(ByVal RFC As String, ByVal bloqueo As Boolean) As String
            ' bloqueo travels as the second wrapped parameter and is serialized as an XML boolean.
            Dim results() As Object = Me.Invoke("backupDatabase", New Object() {RFC, bloqueo})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub backupDatabaseAsync(ByVal RFC As String, ByVal bloqueo As Boolean)
            Me.backupDatabaseAsync(RFC, bloqueo, Nothing)
        End Sub
        
        Public Overloads Sub backupDatabaseAsync(ByVal RFC As String, ByVal bloqueo As Boolean, ByVal userState As Object)
            If (Me.backupDatabaseOperationCompleted Is Nothing) Then
                Me.backupDatabaseOperationCompleted = AddressOf Me.OnbackupDatabaseOperationCompleted
            End If
            ' The argument array must match the two-parameter order of the blocking call above.
            Me.InvokeAsync("backupDatabase", New Object() {RFC, bloqueo}, Me.backupDatabaseOperationCompleted, userState)
        End Sub
        
        Private Sub OnbackupDatabaseOperationCompleted(ByVal arg As Object)
            If (Not (Me.backupDatabaseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent backupDatabaseCompleted(Me, New backupDatabaseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://solberix.com/restoreDatabase", RequestNamespace:="http://solberix.com/", ResponseNamespace:="http://solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function restoreDatabase(ByVal RFC As String) As String
            ' Takes only the RFC; the service's text reply is returned as is.
            Dim results() As Object = Me.Invoke("restoreDatabase", New Object() {RFC})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub restoreDatabaseAsync(ByVal RFC As String)
            Me.restoreDatabaseAsync(RFC, Nothing)
        End Sub
        
        Public Overloads Sub restoreDatabaseAsync(ByVal RFC As String, ByVal userState As Object)
            If (Me.restoreDatabaseOperationCompleted Is Nothing) Then
                Me.restoreDatabaseOperationCompleted = AddressOf Me.OnrestoreDatabaseOperationCompleted
            End If
            Me.InvokeAsync("restoreDatabase", New Object() {RFC}, Me.restoreDatabaseOperationCompleted, userState)
        End Sub
        
        Private Sub OnrestoreDatabaseOperationCompleted(ByVal arg As Object)
            If (Not (Me.restoreDatabaseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent restoreDatabaseCompleted(Me, New restoreDatabaseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending call registered under this userState; its Completed event then
        ''' reports Cancelled, and reading Result throws instead of returning a value.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local for automatic credentials: Nothing or an
        ''' empty string gives False before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw, so bad settings fail
            ' here and not later during a call.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Data object filled by XmlSerializer from the service response; an element missing from the
    ''' reply leaves its field at the default: Nothing, False or 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://solberix.com/")>  _
    Public Class SQLiteResult
        
        ''' <summary>
        ''' Backing fields for the four serialized properties; the properties read and write them
        ''' directly with no checks.
        ''' </summary>
        Private tableField As System.Data.DataTable
        
        Private isOkField As Boolean
        
        Private lastErrorField As String
        
        Private lastIDField As Long
        
        ''' <summary>
        ''' Tabular rows returned by the service; callers should check for Nothing before reading
        ''' rows, since an absent element leaves this unset.
        ''' </summary>
        Public Property Table() As System.Data.DataTable
            Get
                Return Me.tableField
            End Get
            Set
                Me.tableField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Success flag as reported by the service itself; a call can finish without a SOAP fault
        ''' and still carry False here.
        ''' </summary>
        Public Property IsOk() As Boolean
            Get
                Return Me.isOkField
            End Get
            Set
                Me.isOkField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Error text reported by the service, meaningful together with IsOk rather than on its
        ''' own.
        ''' </summary>
        Public Property LastError() As String
            Get
                Return Me.lastErrorField
            End Get
            Set
                Me.lastErrorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A 64-bit value returned alongside the table and flag; it stays 0 when the response omits
        ''' it.
        ''' </summary>
        Public Property LastID() As Long
            Get
                Return Me.lastIDField
            End Get
            Set
                Me.lastIDField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Event payload for asynchronous SelectSQL calls, pairing the raw results array with the
    ''' error, cancellation and userState kept by the base class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array from InvokeCompletedEventArgs; element 0 is the operation's return
        ''' value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, namely the completion callback, builds these
        ''' args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result can only be read when the call succeeded and was not cancelled.
        ''' </summary>
        Public ReadOnly Property Result() As SQLiteResult
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, or an InvalidOperationException when it was cancelled, so
                ' results is only read after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),SQLiteResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as SelectSQLCompletedEventArgs, but built only by the ExecSQL completion
    ''' callback.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As SQLiteResult
            Get
                ' Throws on failure or cancellation before indexing results, exactly as the
                ' SelectSQL args do.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),SQLiteResult)
            End Get
        End Property
    End Class
    
End Namespace
