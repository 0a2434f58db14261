' Shows an air-time point of sale's balance and its recharge history. On load it reads the
' registered point-of-sale ID and PIN from the file given to the constructor. It then queries the
' balance through the shared Tae.TiempoAire instance. The Accept button queries recharges for the
' chosen date range with that same instance and ID. Cancelling, pressing Escape or lacking a
' registration writes a message into ParentObject.Respuesta before the form closes.
Imports System.IO

Public Class frmConsultaMovimientos
    ''' <summary>
    ''' Receives the outcome text through Respuesta; only the two-argument constructor sets it.
    ''' </summary>
    Private ParentObject As Servicios
    Private t As New Tae.TiempoAire
    Private IDPOS As String = ""
    Private Pin As String = ""
    ''' <summary>
    ''' Path of the file holding the encrypted ID on its first line and the PIN on its second, read
    ''' by BuscaIDPOS.
    ''' </summary>
    Private ArchivoDLL As String = ""

    Sub New()
        InitializeComponent()
    End Sub

    Sub New(ByVal PO As Servicios, ByVal sArchivoDLL As String)
        InitializeComponent()
        ParentObject = PO
        ArchivoDLL = sArchivoDLL
    End Sub

    Private Sub ConsultaMovimientos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Buscamos primero si existe algun numero de serie guardado en el pc
        BuscaIDPOS()

        ' An empty ID means BuscaIDPOS failed or found nothing, so the form closes before any
        ' service call.
        If IDPOS = "" Then
            ParentObject.Respuesta = "No puede hacer uso de esta funcionalidad, su punto de venta debe estar registrado"
            Me.Close()
            Exit Sub
        End If

        Try
            ' Set once here; cmdAceptar_Click reuses this same instance and sets no timeout of its
            ' own.
            t.Timeout = 5000
            txtSaldo.Text = FormatCurrency(t.ConsultaSaldo(IDPOS, Pin))

        Catch ex As Exception
            ' A failed balance query only shows a message; the form stays open, so recharges can
            ' still be queried.
            MyMessage("No es posible acceder al servicio, intente mas tarde o vefique su conexion a internet.", TipoMensaje.Error, "Error en conexión")
        End Try

    End Sub

#Region "Accion boton ACEPTAR"
    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' Dates are sent as dates (day/month/year text was read back by the culture's date order),
        ' and the time of day is dropped. The result must contain a table named "Recargas" for DataMember.
        Try
            dgvRecargas.DataSource = t.ConsultaRecargas(IDPOS, dtpFInicial.Value.Date, dtpFFinal.Value.Date)
            dgvRecargas.DataMember = "Recargas"
            dgvRecargas.AutoResizeColumns()
        Catch ex As Exception
            MyMessage("No es posible acceder al servicio, intente mas tarde o vefique su conexion a internet.", TipoMensaje.Error, "Error en conexión")
        End Try
    End Sub
#End Region

#Region "Acciones boton cmdCancelar"
    ''' <summary>
    ''' Outside the button it is white, on hover light blue and while pressed sky blue; release goes
    ''' back to light blue because the pointer is still over the button.
    ''' </summary>
    Private Sub cmdCancelar_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdCancelar.MouseDown
        cmdCancelar.BackColor = Color.SkyBlue
    End Sub

    Private Sub cmdCancelar_MouseEnter(sender As Object, e As EventArgs) Handles cmdCancelar.MouseEnter
        cmdCancelar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdCancelar_MouseLeave(sender As Object, e As EventArgs) Handles cmdCancelar.MouseLeave
        cmdCancelar.BackColor = Color.White
    End Sub

    Private Sub cmdCancelar_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdCancelar.MouseUp
        cmdCancelar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        ParentObject.Respuesta = "Operación cancelada por el usuario"
        Me.Close()
    End Sub
#End Region

#Region "Acciones boton cmdAceptar"
    ''' <summary>
    ''' Same colour scheme as cmdCancelar.
    ''' </summary>
    Private Sub cmdAceptar_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdAceptar.MouseDown
        cmdAceptar.BackColor = Color.SkyBlue
    End Sub

    Private Sub cmdAceptar_MouseEnter(sender As Object, e As EventArgs) Handles cmdAceptar.MouseEnter
        cmdAceptar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdAceptar_MouseLeave(sender As Object, e As EventArgs) Handles cmdAceptar.MouseLeave
        cmdAceptar.BackColor = Color.White
    End Sub

    Private Sub cmdAceptar_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdAceptar.MouseUp
        cmdAceptar.BackColor = Color.LightBlue
    End Sub
#End Region

    Protected Overloads Overrides Sub onpaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle = New Rectangle(New Point(0, 0), ClientSize)
        ' A minimized form has a zero-size client area, and a gradient brush cannot be built on an
        ' empty rectangle, so painting stops here.
        If r.Height = 0 Or r.Width = 0 Then
            Return
        End If
        Dim Tintado As New System.Drawing.Drawing2D.LinearGradientBrush(r, Color.DodgerBlue, Color.LightBlue, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRegion(Tintado, New Region(r))
    End Sub

    Private Sub frmConsultaMovimientos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Escape reaches the form only because KeyPreview is True.
        If e.KeyChar = ChrW(Keys.Escape) Then
            ParentObject.Respuesta = "Operación cancelada por el usuario"
            Me.Close()
        End If
    End Sub

#Region "Recupera via parse el DID y el Pin de la DLL encriptada"
    Private Sub BuscaIDPOS()
        Try
            Dim file As New StreamReader(ArchivoDLL)
            Dim aryReader As String = ""
            Dim aryCount As Integer = 0
            Do
                aryCount += 1
                aryReader = file.ReadLine
                Select Case aryCount
                    Case 1
                        IDPOS = Desencripta(aryReader, 777)
                    Case 2
                        Pin = Desencripta(aryReader, 777)
                        aryReader = Nothing
                End Select
            Loop Until aryReader Is Nothing
            file.Close()
        Catch ex As Exception
            ' Any read or decrypt error leaves the ID empty, which the Load handler treats as an
            ' unregistered point of sale.
            IDPOS = ""
        End Try
    End Sub
#End Region

End Class
