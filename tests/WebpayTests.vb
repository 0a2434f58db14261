Imports System.Xml.Linq
Imports Xunit

''' <summary>
''' 006's payment link (webpayplus.webpay) against the gateway stand-in that .ci/run starts on
''' http://localhost:8093/ (stubs/WebpayGateway, which shares the key below with the business).
''' </summary>
Public Class WebpayTests

    Private Const Pasarela As String = "http://localhost:8093/"
    Private Const Llave As String = "5DCC67393750523CD165F17E1EFADD21"

    <Fact>
    Public Sub ElEnlaceDePagoSePideCifradoYQuedaPendiente()
        Dim w As New SolbeTra.webpayplus.webpay
        w.Business("SNBX", "01SNBXBRNCH", "SNBXUSR01", "SECRETO")
        w.url("F-15", 116.5D, "MXN", "W", "0", "C", "1", New Date(2024, 3, 31), "cliente@correo.mx", "A")
        w.datosAdicionales("<data id=""1"" display=""true""><label>Caja</label><value>1</value></data>")
        Dim xml = w.createWebPay()
        Assert.Contains("<amount>116.5</amount>", xml)
        Assert.Contains("<st_cr>A</st_cr>", xml)
        Assert.Equal("Ok.", w.validaXML(xml))
        Assert.Contains("amount", w.validaXML(xml.Replace("116.5", "ciento")))
        Dim cifrado = w.encrypt(xml, Llave)
        Assert.Equal(xml, w.decrypt(Llave, cifrado))
        Dim respuesta = XElement.Parse(w.decrypt(Llave, w.getUrl(Pasarela, cifrado)))
        Assert.Equal("success", respuesta.Element("cd_response").Value)
        Assert.Contains("SNBX F-15 116.5 MXN: pago pendiente", New Net.WebClient().DownloadString(respuesta.Element("nb_url").Value))
        ' A request not made with the business's key is refused.
        Dim otra = w.encrypt(xml, "00112233445566778899AABBCCDDEEFF")
        Assert.Equal("error", XElement.Parse(w.decrypt(Llave, w.getUrl(Pasarela, otra))).Element("cd_response").Value)
    End Sub

End Class
