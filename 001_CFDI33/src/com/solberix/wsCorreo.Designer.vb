Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.solberix
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="wsCorreoSoap", [Namespace]:="http://wsCorreo.solberix.com/")>  _
    Public Class wsCorreo
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviaCorreoTOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviaCorreoHOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EnviaCorreoCuentaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.GalviRen_com_solberix_wsCorreo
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
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        '''<remarks/>
        Public Event EnviaCorreoTCompleted As EnviaCorreoTCompletedEventHandler
        
        '''<remarks/>
        Public Event EnviaCorreoHCompleted As EnviaCorreoHCompletedEventHandler
        
        '''<remarks/>
        Public Event EnviaCorreoCuentaCompleted As EnviaCorreoCuentaCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://wsCorreo.solberix.com/HelloWorld", RequestNamespace:="http://wsCorreo.solberix.com/", ResponseNamespace:="http://wsCorreo.solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://wsCorreo.solberix.com/EnviaCorreoT", RequestNamespace:="http://wsCorreo.solberix.com/", ResponseNamespace:="http://wsCorreo.solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviaCorreoT( _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal Body As String,  _
                    ByVal Trick As String) As String
            Dim results() As Object = Me.Invoke("EnviaCorreoT", New Object() {fromAddressName, toAddress, toAddressName, Subjet, Body, Trick})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EnviaCorreoTAsync( _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal Body As String,  _
                    ByVal Trick As String)
            Me.EnviaCorreoTAsync(fromAddressName, toAddress, toAddressName, Subjet, Body, Trick, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EnviaCorreoTAsync( _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal Body As String,  _
                    ByVal Trick As String,  _
                    ByVal userState As Object)
            If (Me.EnviaCorreoTOperationCompleted Is Nothing) Then
                Me.EnviaCorreoTOperationCompleted = AddressOf Me.OnEnviaCorreoTOperationCompleted
            End If
            Me.InvokeAsync("EnviaCorreoT", New Object() {fromAddressName, toAddress, toAddressName, Subjet, Body, Trick}, Me.EnviaCorreoTOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviaCorreoTOperationCompleted(ByVal arg As Object)
            If (Not (Me.EnviaCorreoTCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EnviaCorreoTCompleted(Me, New EnviaCorreoTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://wsCorreo.solberix.com/EnviaCorreoH", RequestNamespace:="http://wsCorreo.solberix.com/", ResponseNamespace:="http://wsCorreo.solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviaCorreoH( _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal alternate As String,  _
                    ByVal Trick As String) As String
            Dim results() As Object = Me.Invoke("EnviaCorreoH", New Object() {fromAddressName, toAddress, toAddressName, Subjet, alternate, Trick})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EnviaCorreoHAsync( _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal alternate As String,  _
                    ByVal Trick As String)
            Me.EnviaCorreoHAsync(fromAddressName, toAddress, toAddressName, Subjet, alternate, Trick, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EnviaCorreoHAsync( _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal alternate As String,  _
                    ByVal Trick As String,  _
                    ByVal userState As Object)
            If (Me.EnviaCorreoHOperationCompleted Is Nothing) Then
                Me.EnviaCorreoHOperationCompleted = AddressOf Me.OnEnviaCorreoHOperationCompleted
            End If
            Me.InvokeAsync("EnviaCorreoH", New Object() {fromAddressName, toAddress, toAddressName, Subjet, alternate, Trick}, Me.EnviaCorreoHOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviaCorreoHOperationCompleted(ByVal arg As Object)
            If (Not (Me.EnviaCorreoHCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EnviaCorreoHCompleted(Me, New EnviaCorreoHCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://wsCorreo.solberix.com/EnviaCorreoCuenta", RequestNamespace:="http://wsCorreo.solberix.com/", ResponseNamespace:="http://wsCorreo.solberix.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnviaCorreoCuenta( _
                    ByVal cuenta As String,  _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal body As String,  _
                    ByVal Trick As String,  _
                    ByVal IsHtml As Boolean,  _
                    ByVal Attach1Name As String,  _
                    ByVal Attach1 As String,  _
                    ByVal Attach2Name As String,  _
                    ByVal Attach2 As String) As String
            Dim results() As Object = Me.Invoke("EnviaCorreoCuenta", New Object() {cuenta, fromAddressName, toAddress, toAddressName, Subjet, body, Trick, IsHtml, Attach1Name, Attach1, Attach2Name, Attach2})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EnviaCorreoCuentaAsync( _
                    ByVal cuenta As String,  _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal body As String,  _
                    ByVal Trick As String,  _
                    ByVal IsHtml As Boolean,  _
                    ByVal Attach1Name As String,  _
                    ByVal Attach1 As String,  _
                    ByVal Attach2Name As String,  _
                    ByVal Attach2 As String)
            Me.EnviaCorreoCuentaAsync(cuenta, fromAddressName, toAddress, toAddressName, Subjet, body, Trick, IsHtml, Attach1Name, Attach1, Attach2Name, Attach2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EnviaCorreoCuentaAsync( _
                    ByVal cuenta As String,  _
                    ByVal fromAddressName As String,  _
                    ByVal toAddress As String,  _
                    ByVal toAddressName As String,  _
                    ByVal Subjet As String,  _
                    ByVal body As String,  _
                    ByVal Trick As String,  _
                    ByVal IsHtml As Boolean,  _
                    ByVal Attach1Name As String,  _
                    ByVal Attach1 As String,  _
                    ByVal Attach2Name As String,  _
                    ByVal Attach2 As String,  _
                    ByVal userState As Object)
            If (Me.EnviaCorreoCuentaOperationCompleted Is Nothing) Then
                Me.EnviaCorreoCuentaOperationCompleted = AddressOf Me.OnEnviaCorreoCuentaOperationCompleted
            End If
            Me.InvokeAsync("EnviaCorreoCuenta", New Object() {cuenta, fromAddressName, toAddress, toAddressName, Subjet, body, Trick, IsHtml, Attach1Name, Attach1, Attach2Name, Attach2}, Me.EnviaCorreoCuentaOperationCompleted, userState)
        End Sub
        
        Private Sub OnEnviaCorreoCuentaOperationCompleted(ByVal arg As Object)
            If (Not (Me.EnviaCorreoCuentaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EnviaCorreoCuentaCompleted(Me, New EnviaCorreoCuentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EnviaCorreoTCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EnviaCorreoHCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class EnviaCorreoCuentaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
