Imports System.IO
Imports Xunit

''' <summary>
''' 007's test seal: signs its fixed chain with the key file it names and the password it holds.
''' </summary>
Public Class PruebaTests

    <Fact>
    Public Sub ElSelloDePruebaSeVerificaConLaLlavePublica()
        ' The key path is a Windows path; on Linux the whole text is one file name in the
        ' current folder, which is where the program reads it from.
        Dim ruta = "C:\Users\usuario\Downloads\CSD\CSD_XAXX010101ABC_20200208100010\CSD_Matriz_XAXX010101ABC_20200208_095928.key"
        Dim par = CreaCsd(Nothing, Path.Combine(Environment.CurrentDirectory, ruta), "CONTRASENA_AQUI")
        Dim sello = New Prueba1.Prueba().CrearSelloDigitalEmisor("", "")
        Assert.True(Verifica(par, "SHA256WithRSA", "||3.3|CSD|1|2020-06-08T14:25:15|01|00001000000503079119|Contado|172.5|MXN|172.50|I|PUE|55247|AAA010101AAA|JUAN PEREZ LOPEZ|601|PELJ800101AB1|JUAN PEREZ LOPEZ|D10|51142002|7501318673205|1|H87|CAJA|ASPIRINA PROTECT 100MG 84 TABLETAS|172.5|172.500000|172.500000|002|Tasa|0.000000|0.000000|1.0|MARIA|PELJ800101HDFRPN01|Secundaria|123456789|PELJ800101AB1|002|Tasa|0.000000|0|0.00||", sello))
    End Sub

End Class
