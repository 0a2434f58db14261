Public Class producto
    Public Concepto As CFDI33.ComprobanteConcepto
    Public PrecioPublico As Decimal
    Public Sub New()

    End Sub
End Class
