Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D

''' <summary>
''' Form that shows a point of sale's service balance and lists its operations between two chosen
''' dates, both fetched from the PagosServicios web service. On load it reads the point-of-sale ID
''' and Pin from the file passed to the constructor. If no ID is obtained, it writes a message to
''' the parent's Respuesta and closes before any service call. Otherwise it shows the balance, and
''' the accept button fills the grid. Cancel or Escape also writes a message to Respuesta and
''' closes.
''' </summary>
Public Class frmConsultaMovimientosServicios
    Dim ParentObject As Servicios
    Dim PagosWS As New PagoServicios.PagosServicios
    ''' <summary>
    ''' Filled by BuscaIDPOS from the file's first two lines; Load treats an empty IDPOS as an
    ''' unregistered point of sale.
    ''' </summary>
    Dim IDPOS As String = ""
    Dim Pin As String = ""
    Dim ArchivoDLL As String = ""
    Public Sub New()

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' PO receives the outcome text in Respuesta, and sArchivoDLL names the file that BuscaIDPOS
    ''' reads on load.
    ''' </summary>
    Public Sub New(ByVal PO As Servicios, ByVal sArchivoDLL As String)

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        ParentObject = PO
        ArchivoDLL = sArchivoDLL
    End Sub

    Private Sub ConsultaMovimientos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before any web-service call, because both calls pass IDPOS and the balance call
        ' also passes Pin.
        BuscaIDPOS()
        If IDPOS = "" Then
            ParentObject.Respuesta = "No puede hacer uso de esta funcionalidad, su punto de venta debe estar registrado"
            Me.Close()
            Exit Sub
        End If

        Try
            ' Timeout is in milliseconds, so 5000 is 5 seconds; it stays set on this proxy, so
            ' later ConsultaOperaciones calls use it too.
            PagosWS.Timeout = 5000
            txtSaldo.Text = FormatCurrency(PagosWS.SaldosServicios(IDPOS, Pin))
        Catch ex As Exception
            Funciones.MyMessage("No es posible acceder al servicio, intente mas tarde o vefique su conexion a internet.", Funciones.TipoMensaje.Error, "Error en conexión")
        End Try

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(e)
        Dim recWindow As New Rectangle(New Point(0, 0), Me.ClientSize)
        ' Stops when the form is minimized or has zero size, since a LinearGradientBrush cannot be
        ' built from an empty rectangle.
        If (recWindow.Height = 0 Or recWindow.Width = 0) Then Return

        ' Paints a vertical gradient over the whole client area, DodgerBlue at the top fading to
        ' LightBlue at the bottom.
        Dim b As New LinearGradientBrush(recWindow, Color.DodgerBlue, Color.LightBlue, LinearGradientMode.Vertical)
        e.Graphics.FillRegion(b, New Region(recWindow))
    End Sub 'OnPaint

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Try
            ' .Date drops the time part, so a picker value with a time of 14:30 is sent as
            ' midnight of that day.
            dgvRecargas.DataSource = PagosWS.ConsultaOperaciones(IDPOS, dtpFInicial.Value.Date, dtpFFinal.Value.Date)
            ' Chooses the table named Recargas inside the returned data source.
            dgvRecargas.DataMember = "Recargas"
            dgvRecargas.AutoResizeColumns()
        Catch ex As Exception
            Funciones.MyMessage("No es posible acceder al servicio, intente mas tarde o vefique su conexion a internet.", Funciones.TipoMensaje.Error, "Error en conexión")
        End Try
    End Sub

    ''' <summary>
    ''' Press feedback: White at rest, LightBlue on hover, SkyBlue while pressed, and back to
    ''' LightBlue on release.
    ''' </summary>
    Private Sub cmdAceptar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAceptar.MouseDown
        cmdAceptar.BackColor = Color.SkyBlue
    End Sub

    Private Sub cmdAceptar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.MouseEnter
        cmdAceptar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdAceptar_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.MouseLeave
        cmdAceptar.BackColor = Color.White
    End Sub

    Private Sub cmdAceptar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAceptar.MouseUp
        cmdAceptar.BackColor = Color.LightBlue
    End Sub

    ''' <summary>
    ''' Same colour scheme as the accept button.
    ''' </summary>
    Private Sub cmdCancelar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancelar.MouseDown
        cmdCancelar.BackColor = Color.SkyBlue
    End Sub

    Private Sub cmdCancelar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.MouseEnter
        cmdCancelar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdCancelar_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.MouseLeave
        cmdCancelar.BackColor = Color.White
    End Sub

    Private Sub cmdCancelar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancelar.MouseUp
        cmdCancelar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.ParentObject.Respuesta = "Operación cancelada por el usuario"
        Me.Close()
    End Sub

    Private Sub frmConsultaMovimientosServicios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape gives the same result as the cancel button, with the same Respuesta text.
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.ParentObject.Respuesta = "Operación cancelada por el usuario"
            Me.Close()
        End If
    End Sub

    Private Sub BuscaIDPOS()
        Try
            Dim Trabajo As StreamReader = New StreamReader(ArchivoDLL)
            Dim Linea As String = ""
            Dim i As Integer = 0
            Do
                i = i + 1
                Linea = Trabajo.ReadLine()
                Select Case i
                    Case 1
                        IDPOS = Funciones.Desencripta(Linea, 777)
                    Case 2
                        Pin = Funciones.Desencripta(Linea, 777)
                        Exit Do
                End Select
            Loop While Not Linea Is Nothing
            Trabajo.Close()
        Catch ex As Exception
            IDPOS = ""
        End Try
    End Sub
End Class
