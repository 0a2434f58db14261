''' <summary>
''' Shows a yes/no question dialog. The constructor sets the message, the title and the icon, and
''' chooses which button has focus first. Clicking either button stores the choice in bRespuesta and
''' closes the form, so callers read bRespuesta once the form has closed. The mouse handlers only
''' recolor the buttons while they are hovered or pressed.
''' </summary>
Public Class frmPregunta
    ''' <summary>
    ''' Stays False when the form is closed without clicking a button, because Boolean fields start
    ''' as False.
    ''' </summary>
    Public bRespuesta As Boolean  'respuesta de boton pregunta true = si, false = no
    Public Sub New()

        InitializeComponent()

    End Sub
    Public Sub New(ByVal Mensaje As String, ByVal Boton As Integer, ByVal Titulo As String)
        InitializeComponent()
        ' The resource name must match the embedded file's manifest name, including the root
        ' namespace prefix.
        ptbImagen.Image = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("TiempoAire.Question.png"))

        lblMensaje.Text = Mensaje
        If Titulo = "" Then
            Me.Text = "Pregunta"
        Else
            Me.Text = Titulo
        End If
        ' A Boton of 2 focuses No, while 1 or any other value focuses Si.
        Select Case Boton
            Case 1
                Me.ActiveControl = btnSi
            Case 2
                Me.ActiveControl = btnNo
            Case Else
                Me.ActiveControl = btnSi
        End Select
    End Sub

    Private Sub btnSi_Click(sender As Object, e As System.EventArgs) Handles btnSi.Click
        bRespuesta = True
        Me.Close()
    End Sub

    Private Sub btnNo_Click(sender As Object, e As System.EventArgs) Handles btnNo.Click
        bRespuesta = False
        Me.Close()
    End Sub

    Private Sub btnSi_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnSi.MouseDown
        btnSi.BackColor = Color.SkyBlue
    End Sub

    Private Sub btnSi_MouseEnter(sender As Object, e As System.EventArgs) Handles btnSi.MouseEnter
        btnSi.BackColor = Color.LightBlue
    End Sub
    Private Sub btnSi_MouseLeave(sender As Object, e As System.EventArgs) Handles btnSi.MouseLeave
        btnSi.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Returns to the hover color because the pointer is still over the button, and MouseLeave
    ''' restores white.
    ''' </summary>
    Private Sub btnSi_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnSi.MouseUp
        btnSi.BackColor = Color.LightBlue
    End Sub

    Private Sub btnNo_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnNo.MouseDown
        btnNo.BackColor = Color.SkyBlue
    End Sub

    Private Sub btnNo_MouseEnter(sender As Object, e As System.EventArgs) Handles btnNo.MouseEnter
        btnNo.BackColor = Color.LightBlue
    End Sub
    Private Sub btnNo_MouseLeave(sender As Object, e As System.EventArgs) Handles btnNo.MouseLeave
        btnNo.BackColor = Color.White
    End Sub
    Private Sub btnNo_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnNo.MouseUp
        btnNo.BackColor = Color.LightBlue
    End Sub

End Class
