''' <summary>
''' Holds a single CFDI33.CFDI33 instance in f33, which either CFDI33 overload replaces on each
''' call: one passes every certificate, key, directory, method, command, service, test and precision
''' argument through to the full constructor, and the other uses the parameterless constructor.
''' </summary>
Public Class PublicObjects
    Public f33 As CFDI33.CFDI33
    Public Sub CFDI33(sCertificado As String, sLlavePrivada As String, sClavePrivada As String, sDirectorioDeTrabajo As String, MyDirectory As String, Optional sMetodo As String = "SHA256", Optional Comando As String = "", Optional UrlService As String = "", Optional Test As Boolean = True, Optional nPresicion As Integer = 0)
        f33 = New CFDI33.CFDI33(sCertificado, sLlavePrivada, sClavePrivada, sDirectorioDeTrabajo, MyDirectory, sMetodo, Comando, UrlService, Test, nPresicion)
    End Sub
    Public Sub CFDI33()
        f33 = New CFDI33.CFDI33
    End Sub

End Class
