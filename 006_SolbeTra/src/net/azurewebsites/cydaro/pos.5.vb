Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace net.azurewebsites.cydaro

    Partial Public Class pos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

    End Class

End Namespace
