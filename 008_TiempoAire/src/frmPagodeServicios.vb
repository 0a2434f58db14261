' A Windows Forms dialog that takes a service payment (provider, reference typed twice, amount,
' SKU) and sends it through PagoServicios.PagosServicios, putting the result text into
' ParentObject.Respuesta for the caller to read. Construction fills the provider list, and
' choosing a provider looks up its SKU. On load the form reads IDPOS and PIN from the file given
' as sArchivoDLL. If either is empty, it opens a recovery or registration dialog and checks IDPOS
' afterwards. Accept validates the fields and submits them, while Cancel and Escape record a
' cancellation.
Imports TiempoAire.PagoServicios
Public Class frmPagodeServicios

    ''' <summary>
    ''' Only the four-argument constructor sets this, and every closing path writes Respuesta
    ''' through it.
    ''' </summary>
    Public ParentObject As Servicios
    ''' <summary>
    ''' IDPOS and PIN are public so the dialogs opened in Load can write them back. Empty means not
    ''' configured, and IDPOS = "Salir" means the dialog was abandoned.
    ''' </summary>
    Public IDPOS As String = ""
    Public PIN As String = ""
    ''' <summary>
    ''' Path of the file whose first line holds IDPOS and second line holds PIN, read by
    ''' BuscaIDPOSyPIN.
    ''' </summary>
    Private ArchivoDLL As String = ""
    Private nVenta As Integer
    Private UsuarioMBP As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a vertical gradient, DodgerBlue at the top fading to
    ''' LightBlue at the bottom.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As _
      System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim rect As New Rectangle(New Point(0, 0), Me.ClientSize)
        ' LinearGradientBrush rejects an empty rectangle, which happens when the form is
        ' minimized.
        If rect.Height = 0 Or rect.Width = 0 Then Exit Sub
        Dim br As New System.Drawing.Drawing2D. _
          LinearGradientBrush(rect, Color.DodgerBlue, _
          Color.LightBlue, Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRegion(br, New Region(rect))
    End Sub

    Sub New(ByVal PO As Servicios, ByVal sArchivoDLL As String, ByVal Venta As Integer, ByVal Usuario As String)
        InitializeComponent()
        ParentObject = PO
        ArchivoDLL = sArchivoDLL
        nVenta = Venta
        UsuarioMBP = Usuario
        ' The SKU is never typed; it comes only from the provider lookup in LlenaMontos.
        txtSKU.Enabled = False
        LlenaServicios()
    End Sub

    Private Sub frmPagodeServicios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This Try covers only the informational web page. A failure there is swallowed so the
        ' credential check below still runs.
        Try
            Dim S_Pagos As New PagoServicios.PagosServicios
            S_Pagos.Timeout = 120000
            wbMensajes.ScriptErrorsSuppressed = True
            wbMensajes.Navigate(S_Pagos.URLdeServicio)
        Catch ex As Exception

        End Try

        ' This must run before the check below, because it is what fills IDPOS and PIN.
        BuscaIDPOSyPIN()

        'valida IDPOS y PIN
        If IDPOS = "" Or PIN = "" Then

            ' A yes to having the emailed data opens recovery; a no falls through to offering
            ' registration.
            If Question("Su punto de venta aún no esta registrado." & vbCrLf & "Cuenta con datos que se le enviaron por correo electrónico para poder configurar los puntos de venta adicionales", 1, "") Then
                Dim REC_IDPOS As frmRecuperaIDPOS = New frmRecuperaIDPOS(Me, "")
                REC_IDPOS.StartPosition = FormStartPosition.CenterScreen
                REC_IDPOS.ShowDialog()
                ' ShowDialog blocks, so IDPOS here already holds whatever the dialog wrote into
                ' this form.
                If IDPOS = "Salir" Then
                    ParentObject.Respuesta = "No fue posible realizar la operación"
                    Me.Close()
                End If
            Else
                If Question("Desea realizar el proceso de alta del punto de venta", 1, "") Then
                    Dim ALTA_PDV As frmAltaPDV = New frmAltaPDV(Me)
                    ALTA_PDV.StartPosition = FormStartPosition.CenterScreen
                    ALTA_PDV.ShowDialog()

                    If IDPOS = "Salir" Then
                        ParentObject.Respuesta = "No fue posible realizar la operación"
                        Me.Close()
                    End If
                Else
                    ' Declining both recovery and registration closes the form as a user
                    ' cancellation.
                    ParentObject.Respuesta = "Operación cancelada por el usuario"
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim PagosServicios As New PagoServicios.PagosServicios
        ' The button is disabled during the call to block double submission. It is re-enabled on
        ' validation failure or error, but not on success, since the form then closes.
        cmdAceptar.Enabled = False

        If Not ValidaDatos() Then
            cmdAceptar.Enabled = True
            Exit Sub
        End If


        Try
            Cursor = Cursors.WaitCursor

            PagosServicios.Timeout = 120000
            ' ValidaDatos only checks that the amount is non-empty, so a non-numeric amount makes
            ' CDbl throw into the Catch.
            ' Respuesta is what the caller reads; every exit of this form sets it.
            ParentObject.Respuesta = PagosServicios.PagoServicios(IDPOS, PIN, txtSKU.Text, cbProveed.Text, CDbl(txtMonto.Text.Trim), txtReferencia.Text.Trim, UsuarioMBP, Date.Now(), Date.Now.ToString("HH:mm:ss"), nVenta, "")
            Me.Cursor = Cursors.Default
            Me.Close()
        Catch ex As Exception
            ' On failure Respuesta is left unchanged and the form stays open, so the user can
            ' press Aceptar again.
            MyMessage("La recarga de tiempo aire no pudo ser procesada correctamente, inténtelo nuevamente dando clic en el botón Aceptar" & vbCrLf & vbCrLf & "Motivo:" & vbCrLf & ex.Message, TipoMensaje.Error, "Error")
            cmdAceptar.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order, stop at the first failure and focus that control; Exit Function returns
    ''' the default False. For example, reference "123" with confirmation "124" passes every
    ''' emptiness check and fails only at the last one. That comparison is exact and untrimmed,
    ''' although the reference is trimmed when it is sent.
    ''' </summary>
    Private Function ValidaDatos() As Boolean

        If String.IsNullOrEmpty(cbProveed.Text) Then
            MyMessage("Debe de seleccionar al proveedor del servicio.", TipoMensaje.Informacion, "")
            cbProveed.Focus()
            Exit Function
        End If

        If String.IsNullOrEmpty(txtReferencia.Text) Then
            MyMessage("Debe ingresar la referencia", TipoMensaje.Informacion, "")
            txtReferencia.Focus()
            Exit Function
        End If

        If String.IsNullOrEmpty(txtConfirmacion.Text) Then
            MyMessage("Debe ingresar la confirmación de la referencia", TipoMensaje.Informacion, "")
            txtConfirmacion.Focus()
            Exit Function
        End If

        If String.IsNullOrEmpty(txtMonto.Text) Then
            MyMessage("Debe ingresar el monto a pagar.", TipoMensaje.Informacion, "")
            txtMonto.Focus()
            Exit Function
        End If

        If String.IsNullOrEmpty(txtSKU.Text) Then
            MyMessage("Debe ingresar el SKU del servicio", TipoMensaje.Informacion, "")
            txtSKU.Focus()
            Exit Function
        End If

        If txtReferencia.Text <> txtConfirmacion.Text Then
            MyMessage("La confirmación es diferente a la referencia ingresada", TipoMensaje.Error, "Error")
            txtConfirmacion.Focus()
            Exit Function
        End If

        Return True

    End Function

    ''' <summary>
    ''' This fires on every text change, including typed characters, and each time overwrites txtSKU
    ''' with the result of SKUServicios.
    ''' </summary>
    Private Sub cbProveed_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProveed.TextChanged
        LlenaMontos(cbProveed.Text)
    End Sub

    Private Sub LlenaServicios()
        Dim PServicios As New PagoServicios.PagosServicios
        Dim DT As DataTable = PServicios.Servicios.Tables(0)
        cbProveed.Items.Clear()

        ' Each row's "servicio" column becomes one item, in table order.
        For Each pRow In DT.Rows
            cbProveed.Items.Add(pRow("servicio"))
        Next
    End Sub

    Private Sub LlenaMontos(ByVal servicio As String)
        Dim PServicios As New PagoServicios.PagosServicios
        txtSKU.Text = PServicios.SKUServicios(servicio)
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ParentObject.Respuesta = "Operación cancelada por el usuario"
        MyMessage("Operación cancelada por el usuario", TipoMensaje.Informacion, "Aviso")
        Me.Close()
    End Sub

    Private Sub frmPagodeServicios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' KeyPreview lets the form see Escape before the focused control.
        If e.KeyChar = ChrW(Keys.Escape) Then
            ParentObject.Respuesta = "Operación cancelada por el usuario"
            MyMessage("Operación cancelada por el usuario", TipoMensaje.Informacion, "Aviso")
            Me.Close()
        End If
    End Sub


    Private Sub BuscaIDPOSyPIN()
        Try

            Dim sr As New System.IO.StreamReader(ArchivoDLL)
            Dim i As Integer
            Dim sLinea As String = ""

            i = 0

            Do
                i = i + 1

                sLinea = sr.ReadLine

                Select Case i
                    Case 1
                        IDPOS = Desencripta(sLinea, 777)
                    Case 2
                        PIN = Desencripta(sLinea, 777)
                        sLinea = Nothing
                End Select

            Loop While sLinea IsNot Nothing
            sr.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Accept button colors: White at rest, LightBlue while hovered or after release, SkyBlue while
    ''' pressed.
    ''' </summary>
    Private Sub cmdAceptar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAceptar.MouseDown
        cmdAceptar.BackColor = Color.SkyBlue
    End Sub
    Private Sub cmdAceptar_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.MouseEnter
        cmdAceptar.BackColor = Color.LightBlue
    End Sub
    Private Sub cmdAceptar_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.MouseLeave
        cmdAceptar.BackColor = Color.White
    End Sub
    Private Sub cmdAceptar_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAceptar.MouseUp
        cmdAceptar.BackColor = Color.LightBlue
    End Sub


    ''' <summary>
    ''' The Cancel button uses the same color scheme as Accept.
    ''' </summary>
    Private Sub cmdCancelar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancelar.MouseDown
        cmdCancelar.BackColor = Color.SkyBlue
    End Sub
    Private Sub cmdCancelar_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.MouseEnter
        cmdCancelar.BackColor = Color.LightBlue
    End Sub
    Private Sub cmdCancelar_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.MouseLeave
        cmdCancelar.BackColor = Color.White
    End Sub
    Private Sub cmdCancelar_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancelar.MouseUp
        cmdCancelar.BackColor = Color.LightBlue
    End Sub


End Class
