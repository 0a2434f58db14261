''' <summary>
''' Registers this point of sale with the airtime service and writes its credentials file. Opened
''' by Servicios (ALTAPDV) or by the top-up and bill-payment forms when the terminal is not
''' registered yet; GuardaDatosPDV / CancelaDatosPDV hand the outcome back to whichever it was.
''' </summary>
Public Class frmAltaPDV
    ''' <summary>
    ''' Typed Object because one constructor stores a Servicios and the other any Form; it is passed
    ''' unchanged to GuardaDatosPDV and CancelaDatosPDV.
    ''' </summary>
    Private Padre As Object
    Private ArchivoDLL As String
    ''' <summary>
    ''' Becomes True only after GuardaDatosPDV returns, so FormClosed calls CancelaDatosPDV on every
    ''' other exit: Cancelar, the window's close button, a refused registration or an exception.
    ''' </summary>
    Private bGuardado As Boolean = False

    Public Sub New(ByVal PO As Servicios, ByVal sArchivoDLL As String)
        InitializeComponent()
        Padre = PO
        ArchivoDLL = sArchivoDLL
    End Sub

    Public Sub New(ByVal Forma As Form)
        ' Chains so that InitializeComponent runs; Padre is then replaced by the form, and
        ' ArchivoDLL stays the empty string for this caller.
        Me.New(Nothing, "")
        Padre = Forma
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As New Rectangle(New Point(0, 0), ClientSize)
        ' A minimized form has an empty client area, and LinearGradientBrush throws on a
        ' zero-sized rectangle, so painting stops here.
        If r.Height = 0 Or r.Width = 0 Then Exit Sub
        e.Graphics.FillRegion(New Drawing2D.LinearGradientBrush(r, Color.DodgerBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Vertical), New Region(r))
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        If txtNombre.Text.Trim = "" Or txtCorreo.Text.Trim = "" Then
            MyMessage("Debe teclear el nombre y el correo electrónico del punto de venta", TipoMensaje.Exclamacion, "")
            Exit Sub
        End If
        Try
            Dim Servicio As New Tae.TiempoAire
            ' The service hands out the next ID before registration, so the ID exists even if
            ' AltaPDV later refuses the point of sale.
            Dim sIDPOS As String = Servicio.TraeSiguiente("IDPOS").ToString()
            ' The upper bound of Random.Next is exclusive, so the PIN runs from 1000 to 9999 and
            ' always has four digits.
            Dim nPIN As Integer = New Random().Next(1000, 10000)
            ' Check boxes go as 1 or 0; Val reads the leading number and gives 0 for empty text,
            ' e.g. "150abc" sends 150 and "" sends 0.
            Dim sResp As String = Servicio.AltaPDV(sIDPOS, nPIN, QuitaAcentos(txtNombre.Text.Trim), txtDireccion.Text.Trim, txtCiudad.Text.Trim, txtEstado.Text.Trim, txtTelefono.Text.Trim, txtCorreo.Text.Trim, txtCadena.Text.Trim, txtGiro.Text.Trim, txtNegocio.Text.Trim, If(chkPublicidad.Checked, 1, 0), txtCelular.Text.Trim, If(chkNotificacion.Checked, 1, 0), Val(txtMontoNotificacion.Text))
            ' Only the exact reply "Ok." counts as success; any other text is shown as the reason
            ' and nothing is saved.
            If sResp <> "Ok." Then
                MyMessage("No fue posible registrar el punto de venta" & vbNewLine & vbNewLine & "Motivo:" & vbNewLine & sResp, TipoMensaje.Error, "Error")
                Exit Sub
            End If
            ' The name is stored without accents, exactly as it was sent to the service.
            GuardaDatosPDV(Padre, ArchivoDLL, sIDPOS, nPIN.ToString(), QuitaAcentos(txtNombre.Text.Trim), txtCorreo.Text.Trim)
            ' Set after the save, so if GuardaDatosPDV throws, the Catch reports it and closing
            ' still cancels.
            bGuardado = True
            MyMessage("Su punto de venta quedó registrado con el ID " & sIDPOS & " y el PIN " & nPIN & "." & vbNewLine & "Guárdelos para configurar otras estaciones.", TipoMensaje.Informacion, "Alta del punto de venta")
            Me.Close()
        Catch ex As Exception
            MyMessage("No fue posible registrar el punto de venta" & vbNewLine & vbNewLine & "Motivo:" & vbNewLine & ex.Message, TipoMensaje.Error, "Error")
        End Try
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    Private Sub frmAltaPDV_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not bGuardado Then CancelaDatosPDV(Padre)
    End Sub

End Class
