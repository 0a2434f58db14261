Imports System.Drawing
Imports System.IO
Imports Xunit

''' <summary>
''' 005's COM class MyCODIInterop: the CoDi payment messages it sends as JSON and the QR image it draws.
''' </summary>
Public Class MyCODIInteropTests

    <Fact>
    Public Sub ElQRSeLeeComoElTextoDado()
        Dim archivo = Carpeta() & "cobro.jpg"
        Dim texto = "CoDi cobro ref 1234567 $150.00"
        ' createQR writes the image to the file, which is then decoded back with ZXing.
        Assert.Equal("Ok.", New MyCODIInterop.MyCODIInterop().createQR(archivo, texto))
        Using imagen As New Bitmap(archivo)
            Assert.Equal(texto, New ZXing.BarcodeReader().Decode(imagen).Text)
        End Using
        ' A message of a cobro's length fits in a picture too.
        Dim mensaje = String.Join(" | ", Enumerable.Repeat(texto, 10))
        ' Overwrites the same file, so the second decode reads the new image.
        Assert.Equal("Ok.", New MyCODIInterop.MyCODIInterop().createQR(archivo, mensaje))
        Using imagen As New Bitmap(archivo)
            Assert.Equal(mensaje, New ZXing.BarcodeReader().Decode(imagen).Text)
        End Using
    End Sub

    <Fact>
    Public Sub LosMensajesDeCobroLlevanSusClavesJSON()
        ' sjSon is kept before the SOAP call, whether or not the service answers.
        Dim c As New MyCODIInterop.MyCODIInterop
        ' The arguments fill numeroCelular, concepto, fechaSolicitud, monto, tipoDeservicio, the
        ' three references, the account type, the account, the name and u_id, in that order, under
        ' tipoDePago 22.
        c.mensajeDeCobro("5512345678", "Venta 15", "2024-03-05", "150.00", "1", "15", "R2", "R3", "40", "012345678901234567", "TIENDA", "u1")
        Assert.Equal("{""tipoDePago"":22,""datosDeoperacion"":{""numeroCelular"":""5512345678"",""concepto"":""Venta 15"",""fechaSolicitud"":""2024-03-05"",""monto"":""150.00"",""tipoDeservicio"":""1"",""numeroDeReferenciaUno"":""15"",""numeroDeReferenciaDos"":""R2"",""numeroDeReferenciaTres"":""R3"",""tipoDecuentaBeneficiariaDos"":""40"",""cuentaBeneficiarioDos"":""012345678901234567"",""nombreBeneficiarioDos"":""TIENDA"",""u_id"":""u1""}}", c.sjSon)
        ' The first argument, "g1", does not appear in the JSON. This message has tipoDePago 20
        ' and no beneficiary keys.
        c.mensajeDeCobroQR("g1", "5512345678", "Venta 15", "2024-03-05", "150.00", "1", "15", "R2", "R3")
        Assert.Equal("{""tipoDePago"":20,""datosDeoperacion"":{""numeroCelular"":""5512345678"",""concepto"":""Venta 15"",""fechaSolicitud"":""2024-03-05"",""monto"":""150.00"",""tipoDeservicio"":""1"",""numeroDeReferenciaUno"":""15"",""numeroDeReferenciaDos"":""R2"",""numeroDeReferenciaTres"":""R3""}}", c.sjSon)
        ' This message uses a single numeroDeReferencia key, and its keys come in a different
        ' order from mensajeDeCobro's.
        c.mensajeDeCobroQR22("012345678901234567", "150.00", "TIENDA", "15", "40", "u1", "Venta 15")
        Assert.Equal("{""tipoDePago"":22,""datosDeoperacion"":{""cuentaBeneficiarioDos"":""012345678901234567"",""monto"":""150.00"",""nombreBeneficiarioDos"":""TIENDA"",""numeroDeReferencia"":""15"",""tipoDecuentaBeneficiariaDos"":""40"",""u_id"":""u1"",""concepto"":""Venta 15""}}", c.sjSon)
    End Sub

    <Fact>
    Public Sub LosCobrosSeRegistranEnElServicio()
        ' A fresh u_id, so the service holds no earlier cobro with it.
        Dim id = Guid.NewGuid().ToString("N")
        Dim c As New MyCODIInterop.MyCODIInterop
        Assert.Matches("^Ok\.\d+$", c.mensajeDeCobro("5512345678", "Venta 15", "2024-03-05", "150.00", "1", "15", "R2", "R3", "40", "012345678901234567", "TIENDA", id))
        ' The same u_id a second time is refused.
        Assert.StartsWith("Error: el cobro", c.mensajeDeCobro("5512345678", "Venta 15", "2024-03-05", "150.00", "1", "15", "R2", "R3", "40", "012345678901234567", "TIENDA", id))
        ' The suffix "0" makes the id new, so the refusal comes from the zero amount and not from
        ' a repeated id.
        Assert.StartsWith("Error: el monto", c.mensajeDeCobro("5512345678", "Venta 15", "2024-03-05", "0", "1", "15", "R2", "R3", "40", "012345678901234567", "TIENDA", id & "0"))
        ' Suffixes "1" and "2" keep these ids apart from the ones above.
        Assert.Matches("^Ok\.\d+$", c.mensajeDeCobroQR(id & "1", "5512345678", "Venta 15", "2024-03-05", "150.00", "1", "15", "R2", "R3"))
        Assert.Matches("^Ok\.\d+$", c.mensajeDeCobroQR22("012345678901234567", "150.00", "TIENDA", "15", "40", id & "2", "Venta 15"))
    End Sub

End Class
