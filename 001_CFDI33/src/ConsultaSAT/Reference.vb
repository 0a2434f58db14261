Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ConsultaSAT

    ''' <summary>
    ''' SOAP client for the SAT's CFDI status query.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="BasicHttpBinding_IConsultaCFDIService", [Namespace]:="http://tempuri.org/")>
    Partial Public Class ConsultaCFDIService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The endpoint comes from the application settings at construction. Assigning Url
        ''' afterwards points the same instance at another address.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.CFDI33.My.MySettings.Default.CFDI33_ConsultaSAT_ConsultaCFDIService
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IConsultaCFDIService/Consulta", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Consulta(ByVal expresionImpresa As String) As <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> Acuse
            ' Invoke sends a SOAP request named Consulta with expresionImpresa as its only
            ' argument and returns the deserialized response parts; element 0 holds the return
            ' value.
            Dim results() As Object = Me.Invoke("Consulta", New Object() {expresionImpresa})
            ' The response element is nillable, so the result can be Nothing, and callers must
            ' check for that before reading CodigoEstatus or Estado.
            Return CType(results(0), Acuse)
        End Function
    End Class

    '''<remarks/>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/Sat.Cfdi.Negocio.ConsultaCfdi.Servicio")>
    Partial Public Class Acuse

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Public Property CodigoEstatus() As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Public Property Estado() As String
    End Class

End Namespace
