Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace SQLWebConnection
    
    ''' <summary>
    ''' Client proxy for a SOAP service with four operations. Each operation has a blocking method
    ''' that calls Invoke and casts the first returned element, and an Async pair that calls
    ''' InvokeAsync. That Async pair goes through a lazily created callback, which raises the
    ''' matching Completed event with typed arguments. The Url and UseDefaultCredentials overrides
    ''' share one flag so that moving off a localhost address can switch default credentials off.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SQLConnectionSoap", [Namespace]:="https://pos-service.example/")>  _
    Public Class SQLConnection
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these four callback fields stays Nothing until the first Async call of its
        ''' operation. After that it holds the delegate passed to InvokeAsync for every later call
        ''' of that operation.
        ''' </summary>
        Private SelectSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecSQL_IDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecRemoteProcessOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the constructor found a localhost start address and no caller has set
        ''' UseDefaultCredentials since. The Url setter adjusts credentials only in that state. Once
        ''' this is True, nothing in this class sets it back to False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Me.Url runs the Shadows setter below rather than the base property directly.
            Me.Url = My.MySettings.Default.GalviRen_SQLWebConnection_SQLConnection
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must come after the line above, whose setter marks the choice as explicit.
                ' Clearing the flag here lets a later move away from localhost turn the
                ' credentials back off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting address the choice counts as explicit, so later Url
                ' changes never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows only applies through a reference typed as this class. Setting Url or
        ''' UseDefaultCredentials through a SoapHttpClientProtocol reference skips the credential
        ''' tracking.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Leaving a localhost address for any other host turns default credentials off, so
                ' the current Windows identity is not sent on to a remote server. This happens
                ' only while the caller has never set UseDefaultCredentials; after an explicit
                ' setting, changing Url leaves credentials alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly because the Shadows setter would mark
                    ' the choice as explicit and stop later Url changes from adjusting it.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the check, because the check must read the
                ' old address from MyBase.Url. Storing first would make the local-to-remote test
                ' compare the new value with itself.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even one that repeats the current value, marks the choice as explicit.
        ''' From then on, changing Url never alters credentials again.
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
        ''' These four events are raised only for calls made through the Async methods. The blocking
        ''' methods return their result directly and never raise them.
        ''' </summary>
        Public Event SelectSQLCompleted As SelectSQLCompletedEventHandler
        
        Public Event ExecSQLCompleted As ExecSQLCompletedEventHandler
        
        Public Event ExecSQL_IDCompleted As ExecSQL_IDCompletedEventHandler
        
        Public Event ExecRemoteProcessCompleted As ExecRemoteProcessCompletedEventHandler
        
        ''' <summary>
        ''' The action URI and namespaces must match the service's binding exactly, or the server
        ''' will not dispatch the request to SelectSQL.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/SelectSQL", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectSQL(ByVal SQL As String, ByVal ConnectionString As String) As SQLResult
            ' The connection string travels in every request body along with the SQL text. A
            ' server fault comes back as a SoapException from Invoke, not as a SQLResult.
            Dim results() As Object = Me.Invoke("SelectSQL", New Object() {SQL, ConnectionString})
            ' With wrapped literal style, the operation's single return value arrives as element 0
            ' of the results array.
            Return CType(results(0),SQLResult)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so this call cannot be picked out later by CancelAsync.
        ''' </summary>
        Public Overloads Sub SelectSQLAsync(ByVal SQL As String, ByVal ConnectionString As String)
            Me.SelectSQLAsync(SQL, ConnectionString, Nothing)
        End Sub
        
        Public Overloads Sub SelectSQLAsync(ByVal SQL As String, ByVal ConnectionString As String, ByVal userState As Object)
            ' The callback delegate is created once and reused by every later asynchronous
            ' SelectSQL call on this instance.
            If (Me.SelectSQLOperationCompleted Is Nothing) Then
                Me.SelectSQLOperationCompleted = AddressOf Me.OnSelectSQLOperationCompleted
            End If
            ' A non-Nothing userState is what CancelAsync uses to find this call, so pending calls
            ' should not share one. The overload without userState passes Nothing, and CancelAsync
            ' cannot single that call out.
            Me.InvokeAsync("SelectSQL", New Object() {SQL, ConnectionString}, Me.SelectSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnSelectSQLOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the completed result is dropped. The event runs on the
            ' synchronization context that was current when the Async method was called, such as
            ' the UI thread.
            If (Not (Me.SelectSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectSQLCompleted(Me, New SelectSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as SelectSQL and same SQLResult return type. Only the SOAP action and
        ''' operation name differ, so the service decides what this call does with the SQL text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/ExecSQL", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecSQL(ByVal SQL As String, ByVal ConnectionString As String) As SQLResult
            ' The array order must follow this method's parameter list, because Invoke serializes
            ' the values against the metadata of the method named ExecSQL.
            Dim results() As Object = Me.Invoke("ExecSQL", New Object() {SQL, ConnectionString})
            Return CType(results(0),SQLResult)
        End Function
        
        Public Overloads Sub ExecSQLAsync(ByVal SQL As String, ByVal ConnectionString As String)
            Me.ExecSQLAsync(SQL, ConnectionString, Nothing)
        End Sub
        
        Public Overloads Sub ExecSQLAsync(ByVal SQL As String, ByVal ConnectionString As String, ByVal userState As Object)
            If (Me.ExecSQLOperationCompleted Is Nothing) Then
                Me.ExecSQLOperationCompleted = AddressOf Me.OnExecSQLOperationCompleted
            End If
            ' The userState rule described for SelectSQLAsync applies here too, since all
            ' operations share the base class's table of pending calls.
            Me.InvokeAsync("ExecSQL", New Object() {SQL, ConnectionString}, Me.ExecSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecSQLOperationCompleted(ByVal arg As Object)
            ' As with SelectSQL, a result that arrives with no subscriber attached is discarded.
            If (Not (Me.ExecSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecSQLCompleted(Me, New ExecSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as ExecSQL, with its own action URI. The returned SQLResult carries a LastID
        ''' field alongside the table and error fields.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/ExecSQL_ID", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecSQL_ID(ByVal SQL As String, ByVal ConnectionString As String) As SQLResult
            ' Invoke blocks the calling thread until the response arrives or the request times
            ' out.
            Dim results() As Object = Me.Invoke("ExecSQL_ID", New Object() {SQL, ConnectionString})
            Return CType(results(0),SQLResult)
        End Function
        
        Public Overloads Sub ExecSQL_IDAsync(ByVal SQL As String, ByVal ConnectionString As String)
            Me.ExecSQL_IDAsync(SQL, ConnectionString, Nothing)
        End Sub
        
        Public Overloads Sub ExecSQL_IDAsync(ByVal SQL As String, ByVal ConnectionString As String, ByVal userState As Object)
            If (Me.ExecSQL_IDOperationCompleted Is Nothing) Then
                Me.ExecSQL_IDOperationCompleted = AddressOf Me.OnExecSQL_IDOperationCompleted
            End If
            Me.InvokeAsync("ExecSQL_ID", New Object() {SQL, ConnectionString}, Me.ExecSQL_IDOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecSQL_IDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecSQL_IDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecSQL_IDCompleted(Me, New ExecSQL_IDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other three operations, this one sends six string parameters and returns a
        ''' plain String rather than a SQLResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://pos-service.example/ExecRemoteProcess", RequestNamespace:="https://pos-service.example/", ResponseNamespace:="https://pos-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecRemoteProcess(ByVal scriptName As String, ByVal ConnectionString As String, ByVal parameters As String, ByVal Uid As String, ByVal Estacion As String, ByVal AppPath As String) As String
            ' The six values must stay in this exact order. Invoke matches them by position to
            ' this method's parameters when building the request body.
            Dim results() As Object = Me.Invoke("ExecRemoteProcess", New Object() {scriptName, ConnectionString, parameters, Uid, Estacion, AppPath})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ExecRemoteProcessAsync(ByVal scriptName As String, ByVal ConnectionString As String, ByVal parameters As String, ByVal Uid As String, ByVal Estacion As String, ByVal AppPath As String)
            Me.ExecRemoteProcessAsync(scriptName, ConnectionString, parameters, Uid, Estacion, AppPath, Nothing)
        End Sub
        
        Public Overloads Sub ExecRemoteProcessAsync(ByVal scriptName As String, ByVal ConnectionString As String, ByVal parameters As String, ByVal Uid As String, ByVal Estacion As String, ByVal AppPath As String, ByVal userState As Object)
            If (Me.ExecRemoteProcessOperationCompleted Is Nothing) Then
                Me.ExecRemoteProcessOperationCompleted = AddressOf Me.OnExecRemoteProcessOperationCompleted
            End If
            ' The array repeats the synchronous method's order because InvokeAsync serializes it
            ' against the metadata of the method named ExecRemoteProcess.
            Me.InvokeAsync("ExecRemoteProcess", New Object() {scriptName, ConnectionString, parameters, Uid, Estacion, AppPath}, Me.ExecRemoteProcessOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecRemoteProcessOperationCompleted(ByVal arg As Object)
            ' A call with no subscriber completes silently, and any error it carried is never
            ' surfaced.
            If (Not (Me.ExecRemoteProcessCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are copied from the base arguments. The typed
                ' args then expose the String result through their Result property.
                RaiseEvent ExecRemoteProcessCompleted(Me, New ExecRemoteProcessCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancelling only stops the client side from waiting. The completion event still fires,
        ''' with Cancelled set to True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' A userState that matches no pending call leaves every pending call running.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for an absolute URI whose host equals localhost ignoring case and
        ''' whose port is 1024 or higher. Both the constructor and the Url setter use this test to
        ''' decide credential handling.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A non-empty string that is not an absolute URI makes this constructor throw
            ' UriFormatException.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Data carrier that XmlSerializer fills from each SQL operation's response, with every
    ''' property backed by a single private field. Its public read-write properties and implicit
    ''' parameterless constructor are what XmlSerializer needs to rebuild it. Serializable also lets
    ''' instances pass through binary or remoting formatters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://pos-service.example/")>  _
    Public Class SQLResult
        
        ''' <summary>
        ''' If the response omits an element, XmlSerializer leaves the matching field at its
        ''' default: Nothing for Table and LastError, False for IsOk, and 0 for LastID.
        ''' </summary>
        Private tableField As System.Data.DataTable
        
        Private isOkField As Boolean
        
        Private lastErrorField As String
        
        Private lastIDField As Long
        
        ''' <summary>
        ''' No setter here validates or copies its value. A caller holding the object can change the
        ''' returned DataTable in place.
        ''' </summary>
        Public Property Table() As System.Data.DataTable
            Get
                Return Me.tableField
            End Get
            Set
                Me.tableField = value
            End Set
        End Property
        
        Public Property IsOk() As Boolean
            Get
                Return Me.isOkField
            End Get
            Set
                Me.isOkField = value
            End Set
        End Property
        
        Public Property LastError() As String
            Get
                Return Me.lastErrorField
            End Get
            Set
                Me.lastErrorField = value
            End Set
        End Property
        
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
    ''' Wraps the raw results array of an asynchronous SelectSQL call. The base class carries Error,
    ''' Cancelled and UserState. The constructor is Friend, so only code in this assembly, such as
    ''' the proxy's completion callback, creates instances.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SelectSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as received, and its cast is deferred until Result is read.
            ' Reading only Error or Cancelled never touches it.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As SQLResult
            Get
                ' If the call failed or was cancelled, this throws instead of returning. Handlers
                ' should check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is the operation's return value, the same element the blocking
                ' SelectSQL method reads.
                Return CType(Me.results(0),SQLResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as SelectSQLCompletedEventArgs, used for ExecSQL completions.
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
        
        Public ReadOnly Property Result() As SQLResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only after RaiseExceptionIfNecessary finds no error and no cancellation.
                Return CType(Me.results(0),SQLResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, used for ExecSQL_ID completions. Result is again the SQLResult found at
    ''' element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecSQL_IDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As SQLResult
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws before the cast if the call failed or was cancelled, so handlers should
                ' check Error and Cancelled first.
                Return CType(Me.results(0),SQLResult)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, but Result is typed as String to match ExecRemoteProcess's return type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExecRemoteProcessCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 holds the string the service returned, cast the same way the blocking
                ' ExecRemoteProcess method casts it.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
