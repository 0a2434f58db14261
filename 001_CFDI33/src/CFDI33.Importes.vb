Partial Public Class CFDI33

    ''' <summary>
    ''' Computes the invoice discount and the transferred and withheld tax totals from the concepts.
    ''' </summary>
    Public Sub calculaImportes()
        calculaDescuento()
        calculaImpuestosTraslados()
        calculaImpuestosRetenidos()
    End Sub

End Class
