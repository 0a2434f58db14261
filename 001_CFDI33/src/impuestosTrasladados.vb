''' <summary>
''' Plain data holder with a decimal amount, a tax string and a decimal rate.
''' </summary>
Public Class impuestosTrasladados
    Public importe As Decimal
    Public impuesto As String
    Public tasa As Decimal
End Class
