Public Class frmMensaje
    ' Clase para mostrar mensajes con varios objetivos; básicamente reemplaza el Messagebox de windows pero es modificable


    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal Mensaje As String, ByVal Imagen As Integer, ByVal Titulo As String)
        InitializeComponent()
        txtMensaje.Text = Mensaje
        ' In Visual Basic, Nothing <> "" is False, so a Nothing title also gets "Mensaje".
        If Titulo <> "" Then
            Me.Text = Titulo
        Else
            Me.Text = "Mensaje"
        End If
        EstableceImagen(Imagen)
        btnAceptar.Focus()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub

    Private Sub frmMensaje_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' This fires only because KeyPreview is set on the form.
        If e.KeyChar = ChrW(Keys.Escape) Then Me.Close() ' si se presiona ESC es como presionar el botón Aceptar
    End Sub

    Private Sub EstableceImagen(ByVal Imagen As Integer)
        ' Imagen is 1-based: 1 info, 2 question, 3 exclamation, 4 error. Any other value,
        ' including 0, falls back to info.
        Select Case Imagen - 1
            Case 0
                ' Resource names carry the TiempoAire prefix; if a name does not match, the stream
                ' is Nothing and the Bitmap constructor throws.
                ptbImagen.Image = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("TiempoAire.Info.png"))
            Case 1
                ptbImagen.Image = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("TiempoAire.Question.png"))
            Case 2
                ptbImagen.Image = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("TiempoAire.Exclamation.png"))
            Case 3
                ptbImagen.Image = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("TiempoAire.Error.png"))
            Case Else
                ptbImagen.Image = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("TiempoAire.Info.png"))
        End Select
    End Sub

#Region "Efecto de Botones"
    ' Cosas que los programadores tenemos que hacer para darle aspecto más estético a una aplicación de desktop :)
    ' Para efectos de botones tipo web
    Private Sub btnAceptar_MouseDown(sender As Object, e As MouseEventArgs) Handles btnAceptar.MouseDown
        btnAceptar.BackColor = Color.SkyBlue
    End Sub

    Private Sub btnAceptar_MouseEnter(sender As Object, e As EventArgs) Handles btnAceptar.MouseEnter
        btnAceptar.BackColor = Color.LightBlue
    End Sub

    Private Sub btnAceptar_MouseLeave(sender As Object, e As EventArgs) Handles btnAceptar.MouseLeave
        btnAceptar.BackColor = Color.White
    End Sub

    Private Sub btnAceptar_MouseUp(sender As Object, e As MouseEventArgs) Handles btnAceptar.MouseUp
        ' The cursor is still over the button, so it returns to the hover colour.
        btnAceptar.BackColor = Color.LightBlue
    End Sub
#End Region
End Class
