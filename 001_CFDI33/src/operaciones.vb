Imports System.Xml.Serialization

''' <summary>
''' The sale numbers that BuscaVentas returns, serialized as XML.
''' </summary>
<System.SerializableAttribute(),
 System.Xml.Serialization.XmlRootAttribute(IsNullable:=False)>
Public Class operaciones

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ventas")>
    Public Property ventas() As operacionesVentas()
End Class

'''<remarks/>
<System.SerializableAttribute()>
Public Class operacionesVentas

    '''<remarks/>
    Public Property ventanumero() As String
End Class
