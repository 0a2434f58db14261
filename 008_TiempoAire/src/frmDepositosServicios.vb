''' <summary>
''' Lets a point-of-sale user report a bank deposit or transfer to a payment web service. The second
''' constructor reads the point-of-sale ID, PIN, name and email from the given file and prefills the
''' form. Loading fills the bank list from the service, and picking a bank fetches that bank's
''' accounts. Accept validates the bank, reference and amount, then sends them with the ID, PIN,
''' message and date, shows the result and closes the form. Cancel and Escape write a cancellation
''' text to ParentObject.Respuesta before closing.
''' </summary>
Public Class frmDepositosServicios

    ''' <summary>
    ''' Service proxy shared by the bank list on load, the account lookup on bank change and the
    ''' deposit report on accept.
    ''' </summary>
    Dim PagosWS As New PagoServicios.PagosServicios
    ''' <summary>
    ''' Comes from the first line of the file and goes with every deposit report. Load copies it
    ''' into txtIdPOS again, so a caller's change after construction still shows.
    ''' </summary>
    Public sIdPOS As String = ""
    Public sPIN As String = ""
    ''' <summary>
    ''' Nombre and Correo come from lines three and four of the file. They are only shown on the
    ''' form and are not part of the deposit call.
    ''' </summary>
    Dim Nombre As String = ""
    Dim Correo As String = ""


    Public ParentObject As Servicios
    Public sArchivoDLL As String

    ''' <summary>
    ''' Designer constructor: it sets neither ParentObject nor the file path and reads no file.
    ''' </summary>
    Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before BuscaIDPOS, because BuscaIDPOS writes into the text
    ''' boxes and moves focus.
    ''' </summary>
    Sub New(ByVal PO As Servicios, ByVal ArchivoDLL As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        ParentObject = PO
        sArchivoDLL = ArchivoDLL
        BuscaIDPOS()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim rect As New Rectangle(New Point(0, 0), ClientSize)
        ' Painting is skipped at zero width or height, since LinearGradientBrush throws on an
        ' empty rectangle, for example when the form is minimized.
        If rect.Height = 0 Or rect.Width = 0 Then
        Else
            Using brush As New System.Drawing.Drawing2D.LinearGradientBrush(rect, Color.DodgerBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Vertical), rgn As New Region(rect)
                e.Graphics.FillRegion(brush, rgn)
            End Using
        End If
    End Sub

    Private Sub Depositos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim DT As DataTable = PagosWS.ConsultaBanco.Tables(0)
        For Each reg In DT.Rows
            cbBancos.Items.Add(reg("banco"))
        Next
        txtIdPOS.Text = sIdPOS
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Dim importe As Double = 0
        Dim sRespuesta As String = ""

        ' Disabling the button stops a second click from sending a duplicate report. It is
        ' re-enabled only when validation fails, because both service outcomes close the form.
        cmdAceptar.Enabled = False
        If Not ValidaCaptura() Then
            cmdAceptar.Enabled = True
            Exit Sub
        End If
        importe = CDbl(txtMonto.Text)

        sRespuesta = PagosWS.DepositosServicios(sIdPOS, sPIN, importe, cbBancos.Text.Trim, txtReferencia.Text.Trim, txtMensaje.Text.Trim, dtFecha.Value)
        ' Only the exact text "Ok." counts as success. Any other reply is shown after the error
        ' prefix.
        If sRespuesta = "Ok." Then
            MyMessage("Reporte exitoso, debe esperar a que se active su saldo", TipoMensaje.Informacion, "Mensaje")
            Me.Close()
        Else
            MyMessage("Error al enviar reporte " & sRespuesta, TipoMensaje.Error, "Error")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Checks run in on-screen order, and the first failure focuses its control and stops.
    ''' IsNumeric runs before CDbl, so CDbl never sees text like "abc". "0" and "-5" pass IsNumeric
    ''' but fail the next check, while "12.50" passes both.
    ''' </summary>
    Private Function ValidaCaptura() As Boolean
        'Validamos que exista captura en los campos
        If String.IsNullOrEmpty(cbBancos.Text) Then
            cbBancos.Focus()
            MyMessage("Debe teclear el banco donde se realizo el deposito o transferencia", TipoMensaje.Informacion, "")
            Return False
        End If
        If String.IsNullOrEmpty(txtReferencia.Text) Then
            txtReferencia.Focus()
            MyMessage("Debe teclear la referencia del deposito o transferencia", TipoMensaje.Informacion, "")
            Return False
        End If
        If String.IsNullOrEmpty(txtMonto.Text) OrElse Not IsNumeric(txtMonto.Text) Then
            MyMessage("Debe teclear el importe del deposito", TipoMensaje.Informacion, "")
            txtMonto.Focus()
            Return False
        End If
        If CDbl(txtMonto.Text) <= 0 Then
            txtMonto.Focus()
            MyMessage("El monto no puede ser menor o igual a 0", TipoMensaje.Informacion, "")
            Return False
        End If
        Return True
    End Function


    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        ' Only the cancel paths set ParentObject.Respuesta in this class.
        ParentObject.Respuesta = "Operación cancelada por el usuario"
        Me.Close()
    End Sub

    Private Sub frmDepositosServicios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPreview lets the form see Escape whichever control has focus.
        If e.KeyChar = ChrW(Keys.Escape) Then
            ParentObject.Respuesta = "Operación cancelada por el usuario"
            Me.Close()
        End If
    End Sub

    Private Sub BuscaIDPOS()

        Try
            Dim Archivo As New IO.StreamReader(sArchivoDLL)
            Dim Registro As String = ""
            Dim iRegistro As Integer = 0

            Do
                iRegistro = iRegistro + 1
                Registro = Archivo.ReadLine

                Select Case iRegistro
                    Case 1
                        sIdPOS = Desencripta(Registro, 777)
                    Case 2
                        sPIN = Desencripta(Registro, 777)
                    Case 3
                        Nombre = Desencripta(Registro, 777)
                    Case 4
                        Correo = Desencripta(Registro, 777)
                End Select
            Loop Until Registro Is Nothing

            Archivo.Close()

        Catch ex As Exception
        End Try

        ' This runs after the Try as well, so whatever was read before an exception still reaches
        ' the form.
        txtIdPOS.Text = sIdPOS
        txtNombre.Text = Nombre
        txtCorreo.Text = Correo

        ' Prefilled values are locked, and focus goes to the first field still empty. With email
        ' and name both present, focus goes to the date. With only the name present, focus goes to
        ' the email.
        If txtCorreo.Text.Trim <> "" Then
            txtCorreo.Enabled = False
            If txtNombre.Text.Trim <> "" Then
                txtNombre.Enabled = False
                dtFecha.Focus()
            Else
                txtNombre.Focus()
            End If
        Else
            If txtNombre.Text.Trim <> "" Then
                txtNombre.Enabled = False
                txtCorreo.Focus()
            End If
        End If
    End Sub

    Private Sub cmdAceptar_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdAceptar.MouseDown
        ' Pressed shows SkyBlue, hover LightBlue, and outside White. Release returns to the hover
        ' color.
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

    Private Sub txtNombre_Leave(sender As Object, e As EventArgs) Handles txtNombre.Leave
        ' Each free-text field is trimmed and passed through QuitaAcentos when it loses focus, so
        ' the service gets the cleaned text.
        txtNombre.Text = QuitaAcentos(txtNombre.Text.Trim)
    End Sub

    Private Sub txtCorreo_Leave(sender As Object, e As EventArgs) Handles txtCorreo.Leave
        txtCorreo.Text = QuitaAcentos(txtCorreo.Text.Trim)
    End Sub

    Private Sub txtReferencia_Leave(sender As Object, e As EventArgs) Handles txtReferencia.Leave
        txtReferencia.Text = QuitaAcentos(txtReferencia.Text.Trim)
    End Sub

    Private Sub txtMensaje_Leave(sender As Object, e As EventArgs) Handles txtMensaje.Leave
        txtMensaje.Text = QuitaAcentos(txtMensaje.Text.Trim)
    End Sub

    Private Sub cbBancos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbBancos.SelectedIndexChanged
        Dim DT As DataTable = PagosWS.ConsultaCuentas(cbBancos.Text).Tables(0)
        ' The list is cleared first so accounts of the previously chosen bank do not pile up.
        cbCuentas.Items.Clear()
        For Each reg In DT.Rows
            cbCuentas.Items.Add(reg("cuenta"))
        Next
    End Sub

End Class
