''' <summary>
''' Shows the base form's date-range deposit grid, but overrides Depositos to fetch the rows from
''' the bill-payment service.
''' </summary>
Public Class frmConsultaDepositosServicios
    Inherits frmConsultaDepositos

    Public Sub New(ByVal PO As Servicios, ByVal sArchivoDLL As String)
        MyBase.New(PO, sArchivoDLL)
        Me.Text = "Depósitos reportados de pago de servicios"
    End Sub

    Protected Overrides Function Depositos(ByVal fInicial As Date, ByVal fFinal As Date) As DataSet
        Return New PagoServicios.PagosServicios().ConsultaDespositos(IDPOS, fInicial, fFinal)
    End Function

End Class
