' Collects a bank deposit report from the user and sends it through a Tae.TiempoAire instance. The
' ArchivoDLL constructor reads stored POS credentials and contact details from a file and prefills
' the form. Load then fills the bank list, and choosing a bank fills its account list. Accept
' validates the input and calls RepDeposito. Cancel or Escape writes a cancellation message into
' ParentObject.Respuesta before closing.
Imports System.IO

Public Class frmDepositos
    ''' <summary>
    ''' Single service object used for the bank list, the per-bank account list and the deposit
    ''' report itself.
    ''' </summary>
    Dim tae As New Tae.TiempoAire
    ''' <summary>
    ''' Filled by BuscaIDPOS from the first line of the file; together with sPIN it identifies the
    ''' sender in RepDeposito.
    ''' </summary>
    Public sIdPOS As String = ""
    Public sPIN As String = ""
    Dim Nombre As String = ""
    Dim Correo As String = ""
    ''' <summary>
    ''' Caller that receives the cancellation text in Respuesta; only the ArchivoDLL constructor
    ''' sets it.
    ''' </summary>
    Public ParentObject As Servicios
    Public sArchivoDLL As String

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(ByVal PO As Servicios, ByVal ArchivoDLL As String)
        InitializeComponent()

        'Asigna a la interface que ejecuto esta forma
        Me.ParentObject = PO
        ' Must be assigned before BuscaIDPOS runs, because that method opens this path.
        sArchivoDLL = ArchivoDLL

        BuscaIDPOS()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As New Rectangle(New Point(0, 0), Me.ClientSize)
        ' A zero-height or zero-width client area would make the gradient brush constructor throw,
        ' for example while the form is minimized.
        If r.Height = 0 Or r.Width = 0 Then
            Exit Sub
        End If
        Using b As New Drawing2D.LinearGradientBrush(r, Color.DodgerBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Vertical), rg As New Region(r)
            e.Graphics.FillRegion(b, rg)
        End Using
    End Sub


    Private Sub Depositos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Consulta y llena los bancos que se tienen dados de alta
        Dim dtBancos As DataTable
        ' Only the first table of the returned DataSet is read, and its "banco" column supplies
        ' the combo items.
        dtBancos = tae.ConsultaBanco().Tables(0)
        For Each row In dtBancos.Rows
            cbBancos.Items.Add(row("banco"))
        Next
        'Carga el ID POS
        txtIdPOS.Text = sIdPOS
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim dImporte As Double = 0
        Dim Resp As String = ""

        ' Disabled at once so a second click cannot send a duplicate report. It is re-enabled only
        ' when validation fails, because every other path closes the form.
        cmdAceptar.Enabled = False

        If Not ValidaCaptura() Then
            cmdAceptar.Enabled = True
            Exit Sub
        End If

        'Mensajes
        dImporte = txtMonto.Text
        Resp = tae.RepDeposito(sIdPOS, sPIN, dImporte, cbBancos.Text.Trim, cbCuentas.Text.Trim, txtReferencia.Text.Trim, txtMensaje.Text.Trim, dtFecha.Value)

        ' Success is recognised only by the exact string "Ok."; any other reply is shown to the
        ' user after the error prefix.
        If Resp = "Ok." Then
            MyMessage("Reporte exitoso, debe esperar a que se active su saldo", TipoMensaje.Informacion, "Mensaje")
            Me.Close()
        Else
            MyMessage("Error al enviar reporte " + Resp, TipoMensaje.Error, "Error")
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which gets focus and a message. The
    ''' numeric check must come before the "&lt;= 0" comparison, because that comparison converts
    ''' the text to a number. For example, "abc" is stopped at IsNumeric, while "0" passes IsNumeric
    ''' and is then rejected.
    ''' </summary>
    Private Function ValidaCaptura() As Boolean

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

        If String.IsNullOrEmpty(txtMonto.Text) Then
            MyMessage("Debe teclear el importe del deposito", TipoMensaje.Informacion, "")
            txtMonto.Focus()
            Return False
        End If

        If Not IsNumeric(txtMonto.Text) Then
            txtMonto.Focus()
            MyMessage("El importe debe ser numerico", TipoMensaje.Informacion, "")
            Return False
        End If

        If txtMonto.Text <= 0 Then
            txtMonto.Focus()
            MyMessage("El monto no puede ser menor o igual a 0", TipoMensaje.Informacion, "")
            Return False
        End If

        Return True
    End Function

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Tells the caller the form closed without sending anything.
        ParentObject.Respuesta = "Operación cancelada por el usuario"
        Me.Close()
    End Sub

    Private Sub frmDepositos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            ParentObject.Respuesta = "Operación cancelada por el usuario"
            Me.Close()
        End If
    End Sub

    Private Sub BuscaIDPOS()
        Dim str As StreamReader = Nothing
        Dim i As Integer
        Dim query As String
        Try
            str = New StreamReader(sArchivoDLL)
            query = ""
            i = 0
            Do
                i = i + 1
                query = str.ReadLine()
                Select Case i
                    Case 1
                        sIdPOS = Desencripta(query, 777)
                    Case 2
                        sPIN = Desencripta(query, 777)
                    Case 3
                        Nombre = Desencripta(query, 777)
                    Case 4
                        Correo = Desencripta(query, 777)
                End Select
            Loop Until query Is Nothing
        Catch ex As Exception

        Finally
            If str IsNot Nothing Then str.Close()
        End Try

        txtIdPOS.Text = sIdPOS
        txtNombre.Text = Nombre
        txtCorreo.Text = Correo

        ' Prefilled fields are locked, and focus goes to the first field still editable. For
        ' example, if Correo is present but Nombre is empty, the e-mail box is locked and focus
        ' moves to the name box.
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

    ''' <summary>
    ''' The Accept and Cancel buttons share one colour scheme: white when idle, light blue when
    ''' hovered or released, sky blue while pressed.
    ''' </summary>
    Private Sub cmdAceptar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAceptar.MouseDown
        cmdAceptar.BackColor = Color.SkyBlue
    End Sub

    Private Sub cmdAceptar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.MouseEnter
        cmdAceptar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdAceptar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.MouseLeave
        cmdAceptar.BackColor = Color.White
    End Sub

    Private Sub cmdAceptar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAceptar.MouseUp
        cmdAceptar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdCancelar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancelar.MouseDown
        cmdCancelar.BackColor = Color.SkyBlue
    End Sub

    Private Sub cmdCancelar_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.MouseEnter
        cmdCancelar.BackColor = Color.LightBlue
    End Sub

    Private Sub cmdCancelar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.MouseLeave
        cmdCancelar.BackColor = Color.White
    End Sub

    Private Sub cmdCancelar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancelar.MouseUp
        cmdCancelar.BackColor = Color.LightBlue
    End Sub

    Private Sub txtNombre_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.Leave
        ' Each free-text field is trimmed and passed through QuitaAcentos whenever it loses focus,
        ' so the text sent matches what is displayed.
        txtNombre.Text = QuitaAcentos(txtNombre.Text.Trim)
    End Sub

    Private Sub txtCorreo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorreo.Leave
        txtCorreo.Text = QuitaAcentos(txtCorreo.Text.Trim)
    End Sub

    Private Sub txtReferencia_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReferencia.Leave
        txtReferencia.Text = QuitaAcentos(txtReferencia.Text.Trim)
    End Sub

    Private Sub txtMensaje_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMensaje.Leave
        txtMensaje.Text = QuitaAcentos(txtMensaje.Text.Trim)
    End Sub

    Private Sub cbBancos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBancos.SelectedIndexChanged
        Dim dtCuentas As DataTable
        ' Cleared first so that accounts from a previously selected bank do not remain in the
        ' list.
        cbCuentas.Items.Clear()
        dtCuentas = tae.ConsultaCuentas(cbBancos.Text).Tables(0)
        For Each row In dtCuentas.Rows
            cbCuentas.Items.Add(row("cuenta"))
        Next

    End Sub
End Class
