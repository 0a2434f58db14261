''' <summary>
''' Collects a carrier, amount and phone number and submits an airtime top-up through a
''' Tae.TiempoAire service object, then reports the outcome in ParentObject.Respuesta and closes.
''' The constructor either locks the form to one carrier that is passed in or loads the carrier list
''' from the service, and each carrier change reloads the amount list from the service. On load, the
''' point-of-sale ID and PIN are read from the file named by ArchivoDLL. If either is empty, the
''' user is offered frmRecuperaIDPOS or frmAltaPDV, both handed this form, and the value "Salir" in
''' IDPOS afterwards aborts. The accept, cancel and Escape paths and the load-time aborts all set
''' Respuesta before closing.
''' </summary>
Public Class frmRecargaTAE
    ''' <summary>
    ''' Receives the result text through its Respuesta property, which is the only way this form
    ''' reports back.
    ''' </summary>
    Public ParentObject As Servicios
    ''' <summary>
    ''' Filled by BuscaIDPOSyPIN and sent with every top-up; it is public and is checked after the
    ''' registration dialogs close, where "Salir" makes the form close.
    ''' </summary>
    Public IDPOS As String = ""
    Public PIN As String = ""
    ''' <summary>
    ''' Path of the file whose first two lines hold the ID and PIN read by BuscaIDPOSyPIN.
    ''' </summary>
    Dim ArchivoDLL As String = ""
    ''' <summary>
    ''' Passed unchanged as the sale number in the top-up request, together with UsuarioMBP.
    ''' </summary>
    Private nVenta As Integer
    Private UsuarioMBP As String
    Sub New()
        InitializeComponent()
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' A zero-height or zero-width rectangle cannot build the gradient brush, so painting stops
        ' before the brush is created.
        Dim winRect As New Rectangle(New Point(0, 0), ClientSize)

        ' HACK: Exit while the form is minimized.
        If winRect.Height = 0 Or winRect.Width = 0 Then Exit Sub

        Using bckBrush As New System.Drawing.Drawing2D.LinearGradientBrush(winRect, Color.DodgerBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Vertical), rgn As New Region(winRect)
            e.Graphics.FillRegion(bckBrush, rgn)
        End Using
    End Sub

    ''' <summary>
    ''' A non-empty ProveedorTiempoAire becomes the only carrier and the combo is disabled; an empty
    ''' one loads every carrier from the service instead.
    ''' </summary>
    Public Sub New(ByVal PO As Servicios, ByVal sArchivoDLL As String, ByVal ProveedorTiempoAire As String, ByVal Venta As Integer, ByVal Usuario As String)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        ParentObject = PO
        ArchivoDLL = sArchivoDLL
        nVenta = Venta
        UsuarioMBP = Usuario
        If ProveedorTiempoAire <> "" Then
            cbCarrier.Items.Add(ProveedorTiempoAire)
            cbCarrier.SelectedIndex = 0
            LlenaMontos(ProveedorTiempoAire)
            cbCarrier.Enabled = False
        Else
            ' No carrier is selected here, so amounts only appear once the user picks one and
            ' cbCarrier_TextChanged fires.
            LlenaOperadores()
        End If


    End Sub
    Private Sub frmRecargaTAE_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The message page is optional: a 5-second timeout and a swallowed exception keep a slow
        ' or failing service from blocking the form.
        Try
            Dim Servicio As New Tae.TiempoAire
            Servicio.Timeout = 5000
            wbMensajes.ScriptErrorsSuppressed = True
            wbMensajes.Navigate(Servicio.URLdeServicio())
        Catch ex As Exception

        End Try

        BuscaIDPOSyPIN()
        If IDPOS = "" Or PIN = "" Then
            ' Answering yes means the user has the emailed data and goes to recovery; answering no
            ' leads to the offer to register a new point of sale, and declining that cancels the
            ' whole operation.
            If Funciones.Question("Su punto de venta aún no esta registrado." & vbCrLf & _
                                  "Cuenta con datos que se le enviaron por correo electrónico para poder configurar los puntos de venta adicionales", MsgBoxStyle.Question, "") Then
                Dim frmId As New frmRecuperaIDPOS(Me, "")
                frmId.StartPosition = FormStartPosition.CenterScreen
                frmId.ShowDialog()
                If IDPOS = "Salir" Then
                    ParentObject.Respuesta = "No fue posible realizar la operación"
                    Me.Close()
                End If

            Else

                If Funciones.Question("Desea realizar el proceso de alta del punto de venta", MsgBoxStyle.Question, "") Then
                    Dim frmAlta As New frmAltaPDV(Me)
                    frmAlta.StartPosition = FormStartPosition.CenterScreen
                    frmAlta.ShowDialog()
                    If IDPOS = "Salir" Then
                        ParentObject.Respuesta = "No fue posible realizar la operación"
                        Me.Close()
                    End If
                Else

                    ParentObject.Respuesta = "Operación cancelada por el usuario"
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The button is disabled at once so a second click cannot send a duplicate top-up. It is
    ''' re-enabled only when validation fails, because every other path closes the form.
    ''' </summary>
    Private Sub cmdAceptar_Click(sender As System.Object, e As System.EventArgs) Handles cmdAceptar.Click
        Dim Servicio As New Tae.TiempoAire
        cmdAceptar.Enabled = False
        If ValidaDatos() = False Then
            cmdAceptar.Enabled = True
            Exit Sub
        End If

        Dim oS As String
        Try

            Me.Cursor = Cursors.WaitCursor

            ' The top-up call gets 85 seconds, far longer than the 5 seconds used for the message
            ' page on load.
            Servicio.Timeout = 85000
            ' The amount text is converted with CDbl. The date and the HH:mm:ss time are sent as
            ' separate arguments, and the service's reply string becomes the result for the
            ' caller.
            oS = Servicio.RecargaTiempoAire(IDPOS, PIN, cbCarrier.Text, CDbl(cbMontos.Text), txtNumero.Text, UsuarioMBP, Date.Now, Date.Now.ToString("HH:mm:ss"), nVenta, "")
            Me.Cursor = Cursors.Default
            ParentObject.Respuesta = oS
            Me.Close()

        Catch ex As Exception
            'Errores que se generan en tu aplicación.
            Funciones.MyMessage("La recarga de tiempo aire no pudo ser procesada correctamente, inténtelo de nuevo" & vbNewLine & vbNewLine & _
                       "Motivo:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
            ' An exception does not prove the top-up failed, so the caller is told to check the
            ' recharge report instead of being told it failed.
            ParentObject.Respuesta = "Favor de consultar en su reporte de recargas o en el portal portal.example si la recarga fue exitosa o no."
            Me.Close()
        End Try

    End Sub

    Private Sub cmdCancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancelar.Click
        ParentObject.Respuesta = "Operación cancelada por el usuario"
        Funciones.MyMessage("Operación cancelada por el usuario", MsgBoxStyle.Information, "Aviso")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape behaves exactly like the Cancel button.
    ''' </summary>
    Private Sub frmRecargaTAE_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            ParentObject.Respuesta = "Operación cancelada por el usuario"
            Funciones.MyMessage("Operación cancelada por el usuario", MsgBoxStyle.Information, "Aviso")
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs each check in order and stops at the first failure, showing a message and focusing the
    ''' offending box. For example, "5512345678" typed against a confirmation of "5512345679" passes
    ''' the length and digit checks but fails the final comparison.
    ''' </summary>
    Private Function ValidaDatos() As Boolean
        ValidaDatos = False
        If String.IsNullOrEmpty(cbCarrier.Text) Then

            Funciones.MyMessage("Debe de seleccionar al operador de telefonia a la cual se realizara la recarga.", MsgBoxStyle.Information, "")
            Exit Function
        End If

        If String.IsNullOrEmpty(cbMontos.Text) Then
            Funciones.MyMessage("Debe seleccionar el monto de la recarga", MsgBoxStyle.Information, "")
            cbMontos.Focus()
            Exit Function
        End If

        If String.IsNullOrEmpty(txtNumero.Text) Then
            Funciones.MyMessage("Debe teclear el número de celular al que se le aplicará la recarga", MsgBoxStyle.Information, "")
            txtNumero.Focus()
            Exit Function
        End If

        If String.IsNullOrEmpty(txtRepNumero.Text) Then
            Funciones.MyMessage("Debe teclear la confirmación del número de celular al que se le aplicará la recarga", MsgBoxStyle.Information, "")
            txtRepNumero.Focus()
            Exit Function
        End If

        ' The length is counted after trimming, and the regex accepts digits only, so embedded
        ' spaces or symbols also fail here.
        If txtNumero.Text.Trim.Length < 10 OrElse Not System.Text.RegularExpressions.Regex.IsMatch(txtNumero.Text, "^[0-9]+$") Then
            Funciones.MyMessage("El número debe ser de 10 digitos", MsgBoxStyle.Critical, "Error")
            txtNumero.Focus()
            Exit Function
        End If

        If txtNumero.Text <> txtRepNumero.Text Then
            Funciones.MyMessage("La confirmación del número es diferente al número ingresado", MsgBoxStyle.Critical, "Error")
            txtRepNumero.Focus()
            Exit Function
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fires on every text change, including while a carrier is set programmatically, so the
    ''' amounts always follow the current carrier text.
    ''' </summary>
    Private Sub cbCarrier_TextChanged(sender As Object, e As System.EventArgs) Handles cbCarrier.TextChanged
        LlenaMontos(cbCarrier.Text)
    End Sub

    ''' <summary>
    ''' Takes the first table of the service's DataSet and lists its "operador" column.
    ''' </summary>
    Private Sub LlenaOperadores()
        Dim Servicio As New Tae.TiempoAire
        Dim diData As DataTable
        cbCarrier.Items.Clear()
        diData = Servicio.Operadores().Tables(0)

        For Each Dr As Object In diData.Rows
            cbCarrier.Items.Add(Dr("operador"))
        Next
    End Sub

    ''' <summary>
    ''' The service returns XML that is deserialized into montorecargas. The list is cleared before
    ''' deserializing, so a parse error leaves it empty rather than showing the previous carrier's
    ''' amounts.
    ''' </summary>
    Private Sub LlenaMontos(ByVal operador As String)
        Dim Servicio As New Tae.TiempoAire
        Dim DescTmp As String = Servicio.MontosRecargas(operador)
        Dim reader As System.IO.StringReader
        Dim x As System.Xml.Serialization.XmlSerializer
        Dim Montos As montorecargas
        Dim M As montorecargasMontos

        x = New System.Xml.Serialization.XmlSerializer(GetType(montorecargas))
        reader = New System.IO.StringReader(DescTmp)
        cbMontos.Items.Clear()
        Montos = CType(x.Deserialize(reader), montorecargas)
        ' A carrier the service does not know, such as a name still being typed, has no amounts.
        If Montos.montos Is Nothing Then Exit Sub

        For Each M In Montos.montos
            cbMontos.Items.Add(M.monto)
        Next

    End Sub

    Private Sub BuscaIDPOSyPIN()

        Try

            Dim objReader As New System.IO.StreamReader(ArchivoDLL)
            Dim sLine As String = ""
            Dim i As Integer = 0
            Do
                i = i + 1
                sLine = objReader.ReadLine()
                Select Case i

                    Case 1
                        IDPOS = Funciones.Desencripta(sLine, 777)
                    Case 2
                        PIN = Funciones.Desencripta(sLine, 777)
                        sLine = Nothing
                End Select

            Loop Until sLine Is Nothing
            objReader.Close()

        Catch ex As Exception
        End Try

    End Sub

#Region "Lìmitando control de insercciòn de caracteres"
    ''' <summary>
    ''' Control characters pass so Backspace and similar keys still work; every other non-digit key
    ''' is dropped.
    ''' </summary>
    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False 'Indicamos que no se ignore el carácter y por lo tanto se muestre

        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False 'Indicamos que no se ignore el carácter y por lo tanto se muestre
        Else

            e.Handled = True 'Indicamos que se ignore el carácter y no se muestre
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as txtNumero so the confirmation box accepts the same keys.
    ''' </summary>
    Private Sub txtRepNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRepNumero.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False 'Indicamos que no se ignore el carácter y por lo tanto se muestre

        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False 'Indicamos que no se ignore el carácter y por lo tanto se muestre
        Else

            e.Handled = True 'Indicamos que se ignore el carácter y no se muestre
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Button colours: white when idle, light blue while hovered or just released, sky blue while
    ''' pressed.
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

    ''' <summary>
    ''' Cancel uses the same colour scheme as Accept.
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


End Class
