''' <summary>
''' Sets up this station for a point of sale registered before: the service gives back the name
''' of the point of sale when ID, PIN and e-mail belong to it, and the credentials file is written.
''' </summary>
Public Class frmRecuperaIDPOS
    Private Padre As Object
    Private ArchivoDLL As String
    ''' <summary>
    ''' Becomes True only after the credentials are saved; otherwise FormClosed tells Padre the
    ''' setup was cancelled.
    ''' </summary>
    Private bGuardado As Boolean = False

    Public Sub New(ByVal PO As Object, ByVal sArchivoDLL As String)
        InitializeComponent()
        Padre = PO
        ArchivoDLL = sArchivoDLL
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As New Rectangle(New Point(0, 0), ClientSize)
        If r.Height = 0 Or r.Width = 0 Then Exit Sub
        e.Graphics.FillRegion(New Drawing2D.LinearGradientBrush(r, Color.DodgerBlue, Color.LightBlue, Drawing2D.LinearGradientMode.Vertical), New Region(r))
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        ' The PIN is later converted with CInt, so it must be numeric; IsNumeric also accepts text
        ' like " 0042", which becomes 42.
        If txtIDPOS.Text.Trim = "" Or Not IsNumeric(txtPIN.Text) Or txtCorreo.Text.Trim = "" Then
            MyMessage("Debe teclear el ID, el PIN (numérico) y el correo electrónico que se le enviaron", TipoMensaje.Exclamacion, "")
            Exit Sub
        End If
        Try
            ' The service answers with the point of sale's name; Nothing or an empty string means
            ' ID, PIN and e-mail do not match.
            Dim sNombre As String = New Tae.TiempoAire().RecuperaDatosDeIDPOS(txtIDPOS.Text.Trim, CInt(txtPIN.Text), txtCorreo.Text.Trim)
            If String.IsNullOrEmpty(sNombre) Then
                MyMessage("Los datos no corresponden a un punto de venta registrado", TipoMensaje.Error, "Error")
                Exit Sub
            End If
            ' The PIN is saved in its normalized form, so " 0042" is stored as "42", not as typed.
            GuardaDatosPDV(Padre, ArchivoDLL, txtIDPOS.Text.Trim, CInt(txtPIN.Text).ToString(), sNombre, txtCorreo.Text.Trim)
            bGuardado = True
            Me.Close()
        Catch ex As Exception
            MyMessage("No fue posible recuperar los datos del punto de venta" & vbNewLine & vbNewLine & "Motivo:" & vbNewLine & ex.Message, TipoMensaje.Error, "Error")
        End Try
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    Private Sub frmRecuperaIDPOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, so Cancelar, the window button and a failed lookup all reach
        ' CancelaDatosPDV.
        If Not bGuardado Then CancelaDatosPDV(Padre)
    End Sub

End Class
