''' <summary>
''' The amounts list MontosRecargas returns: &lt;montorecargas&gt;&lt;montos&gt;&lt;monto&gt;20&lt;/monto&gt;&lt;/montos&gt;...
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)>
Partial Public Class montorecargas
    ''' <summary>
    ''' Each &lt;montos&gt; element under the root becomes one array item, and its amount stays
    ''' text.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("montos")>
    Public Property montos() As montorecargasMontos()
End Class

Partial Public Class montorecargasMontos
    Public Property monto() As String
End Class
