Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.solberix.poscloud1

    ''' <summary>
    ''' SOAP client that tells which SQLiteWeb address serves an RFC.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="serverServiceSoap", [Namespace]:="https://retailsync.example/")>
    Partial Public Class serverService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The endpoint address comes from application settings, so the server queried can be
        ''' changed in configuration without touching this class.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.CFDI33.My.MySettings.Default.CFDI33_net_solberix_poscloud1_serverService
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://retailsync.example/servidor", RequestNamespace:="https://retailsync.example/", ResponseNamespace:="https://retailsync.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function servidor(ByVal rfc As String) As String
            ' Invoke builds a wrapped literal SOAP request whose single parameter is rfc, posts it
            ' to Url and blocks until the reply arrives; SOAP faults and transport errors surface
            ' as exceptions.
            Dim results() As Object = Me.Invoke("servidor", New Object() {rfc})
            ' The reply's return value is element zero.
            Return CType(results(0), String)
        End Function
    End Class

End Namespace
