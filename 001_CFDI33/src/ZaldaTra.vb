' The program's post-stamping script: CFDI33.CompilaCodigo compiles it from the program folder and runs Main with the invoice as MainCfdi.
Public Class ZaldaTra
    Public MainCfdi As Object

    Public Sub Main()
        Dim r As String = MainCfdi.xml2pdf()
        If r <> "Ok." Then Throw New Exception(r)
    End Sub
End Class
