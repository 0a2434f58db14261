''' <summary>
''' The deposits this point of sale reported to the airtime service, between two dates.
''' frmConsultaDepositosServicios asks the bill-payment service instead.
''' </summary>
Public Class frmConsultaDepositos
    Private ParentObject As Servicios
    ''' <summary>
    ''' Protected so the derived form queries with the same ID; stays "" when the credentials file
    ''' cannot be read.
    ''' </summary>
    Protected IDPOS As String = ""

    Public Sub New(ByVal PO As Servicios, ByVal sArchivoDLL As String)
        InitializeComponent()
        ParentObject = PO
        Try
            ' Only the first line of the file holds the ID, decrypted with key 777; any exception
            ' is swallowed and leaves IDPOS empty.
            IDPOS = Desencripta(IO.File.ReadLines(sArchivoDLL).FirstOrDefault(), 777)
        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As New Rectangle(New Point(0, 0), ClientSize)
        If r.Height = 0 Or r.Width = 0 Then Exit Sub
        e.Graphics.FillRegion(New Drawing2D.LinearGradientBrush(r, Color.DodgerBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Vertical), New Region(r))
    End Sub

    Private Sub frmConsultaDepositos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An unregistered point of sale gets the reason in ParentObject.Respuesta and the form
        ' closes before it is used.
        If IDPOS = "" Then
            ParentObject.Respuesta = "No puede hacer uso de esta funcionalidad, su punto de venta debe estar registrado"
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The only step that differs between the two deposit views; cmdAceptar_Click calls it and
    ''' shows whatever DataSet it returns.
    ''' </summary>
    Protected Overridable Function Depositos(ByVal fInicial As Date, ByVal fFinal As Date) As DataSet
        Return New Tae.TiempoAire().ConsultaDespositos(IDPOS, fInicial, fFinal)
    End Function

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Try
            ' .Date drops the time of day from both pickers; only the first table is shown, and
            ' any failure, including a DataSet with no tables, ends in the connection message.
            dgvDepositos.DataSource = Depositos(dtpFInicial.Value.Date, dtpFFinal.Value.Date).Tables(0)
            dgvDepositos.AutoResizeColumns()
        Catch ex As Exception
            MyMessage("No es posible acceder al servicio, intente mas tarde o vefique su conexion a internet.", TipoMensaje.Error, "Error en conexión")
        End Try
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        ParentObject.Respuesta = "Operación cancelada por el usuario"
        Me.Close()
    End Sub

    Private Sub frmConsultaDepositos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Escape goes through the Cancelar button so that the same Respuesta is set as on a click.
        If e.KeyChar = ChrW(Keys.Escape) Then cmdCancelar.PerformClick()
    End Sub

End Class
