''' <summary>
''' Shows the running assembly's version number in a label when the form loads, and closes when
''' Aceptar is clicked.
''' </summary>
Public Class frmAcerca

    Private Sub frmAcerca_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblVersion.Text = "Versión " & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        Me.Close()
    End Sub

End Class
