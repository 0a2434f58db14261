''' <summary>
''' Holds one ComprobanteConcepto together with the PrecioPublico decimal kept alongside it.
''' </summary>
Public Class producto
    Public Concepto As Global.CFDI33.ComprobanteConcepto
    Public PrecioPublico As Decimal
    Public Sub New()

    End Sub
End Class
