Imports MyCODIInterop.MyCODI
Imports Newtonsoft.Json
Imports System.Text
Imports System.Drawing

''' <summary>
''' Exposes payment-message requests to COM clients. Each of the three message methods fills a
''' payload object from its string arguments and serializes it to JSON with Newtonsoft.Json. It
''' keeps that text in sjSon, then sends it, along with some of the same values as separate
''' arguments, through a newly created MyCODI proxy and returns the service's reply. createQR is
''' independent: it draws a string as a QR code image and writes it to a file. All four methods
''' catch every exception and return text beginning with "Error: " instead, so COM callers must
''' inspect the returned string.
''' </summary>
<Microsoft.VisualBasic.ComClass("bbc08546-4cae-41a6-a3e7-687ac7fd1cad", "0080cba3-86c0-4fbe-b347-71a666dddc0b", "0b43e2c4-ce8b-42ae-8c97-dbeddd59a420")>
Public Class MyCODIInterop

    ' Definir el InterfaceID (GUID) que no cambiará.
    Public Const InterfaceId As String = "0080cba3-86c0-4fbe-b347-71a666dddc0b"

    ' Definir el EventsID (GUID) que se podrá usar para el manejo de sucesos.
    Public Const EventsId As String = "0b43e2c4-ce8b-42ae-8c97-dbeddd59a420"

    ' These methods and properties will be exposed to COM.
    Public Const ClassId As String = "bbc08546-4cae-41a6-a3e7-687ac7fd1cad"

    ''' <summary>
    ''' Holds the JSON built by the most recent message-method call. It is assigned before the
    ''' service call, so after a failed call it still shows the payload that was built. createQR
    ''' leaves it unchanged.
    ''' </summary>
    Public sjSon As String = ""

    ''' <summary>
    ''' monto stays a string inside the payload but is converted with CDec for the service's decimal
    ''' argument. CDec parses with the current culture, and text that doesn't parse throws, which
    ''' comes back as an error string.
    ''' </summary>
    Public Function mensajeDeCobro(numeroCelular As String, concepto As String, fechaSolicitud As String, monto As String, tipoDeservicio As String, numeroDeReferenciaUno As String, numeroDeReferenciaDos As String, numeroDeReferenciaTres As String, tipoDecuentaBeneficiariaDos As String, cuentaBeneficiarioDos As String, nombreBeneficiarioDos As String, u_id As String) As String
        Try

            Dim seccoCobro As New mensajeDeCobro()

            ' Same tipoDePago value as mensajeDeCobroQR22; mensajeDeCobroQR uses 20.
            seccoCobro.tipoDePago = 22

            seccoCobro.datosDeoperacion = New DatosDeOperacion()

            seccoCobro.datosDeoperacion.numeroCelular = numeroCelular
            seccoCobro.datosDeoperacion.concepto = concepto
            seccoCobro.datosDeoperacion.fechaSolicitud = fechaSolicitud
            seccoCobro.datosDeoperacion.monto = monto
            seccoCobro.datosDeoperacion.tipoDeservicio = tipoDeservicio
            seccoCobro.datosDeoperacion.numeroDeReferenciaUno = numeroDeReferenciaUno
            seccoCobro.datosDeoperacion.numeroDeReferenciaDos = numeroDeReferenciaDos
            seccoCobro.datosDeoperacion.numeroDeReferenciaTres = numeroDeReferenciaTres
            seccoCobro.datosDeoperacion.tipoDecuentaBeneficiariaDos = tipoDecuentaBeneficiariaDos
            seccoCobro.datosDeoperacion.cuentaBeneficiarioDos = cuentaBeneficiarioDos
            seccoCobro.datosDeoperacion.nombreBeneficiarioDos = nombreBeneficiarioDos
            seccoCobro.datosDeoperacion.u_id = u_id

            Dim myJson As String = JsonConvert.SerializeObject(seccoCobro)

            sjSon = myJson

            Dim pWS As New MyCODI.MyCODI

            ' The beneficiary account, u_id and first reference travel both inside the JSON and as
            ' the service's separate cuentaBeneficiario, sGuid and numeroDeReferencia arguments.
            Return pWS.createMessage(cuentaBeneficiarioDos, u_id, numeroDeReferenciaUno, CDec(monto), myJson, "YOUR_SERVICE_KEY")

        Catch ex As Exception

            ' ex.ToString includes the exception type, message and stack trace, so the returned
            ' text can be long and span several lines.
            Return "Error: " & ex.ToString

        End Try



    End Function


    ''' <summary>
    ''' Here the identifier arrives as sGuid and goes only to the service argument, not into the
    ''' payload.
    ''' </summary>
    Public Function mensajeDeCobroQR(sGuid As String, numeroCelular As String, concepto As String, fechaSolicitud As String, monto As String, tipoDeservicio As String, numeroDeReferenciaUno As String, numeroDeReferenciaDos As String, numeroDeReferenciaTres As String) As String

        Try

            Dim seccoCobroQR As New mensajeDeCobroQR()

            seccoCobroQR.tipoDePago = 20

            seccoCobroQR.datosDeoperacion = New DatosDeOperacionQR()

            seccoCobroQR.datosDeoperacion.numeroCelular = numeroCelular
            seccoCobroQR.datosDeoperacion.concepto = concepto
            seccoCobroQR.datosDeoperacion.fechaSolicitud = fechaSolicitud
            seccoCobroQR.datosDeoperacion.monto = monto
            seccoCobroQR.datosDeoperacion.tipoDeservicio = tipoDeservicio
            seccoCobroQR.datosDeoperacion.numeroDeReferenciaUno = numeroDeReferenciaUno
            seccoCobroQR.datosDeoperacion.numeroDeReferenciaDos = numeroDeReferenciaDos
            seccoCobroQR.datosDeoperacion.numeroDeReferenciaTres = numeroDeReferenciaTres

            Dim myJson As String = JsonConvert.SerializeObject(seccoCobroQR)

            sjSon = myJson

            Dim pWS As New MyCODI.MyCODI

            ' The three references are joined without a separator. For example, "AB", "12" and
            ' Nothing give "AB12", because & treats Nothing as an empty string.
            Return pWS.createQRMessage(numeroCelular, sGuid, numeroDeReferenciaUno & numeroDeReferenciaDos & numeroDeReferenciaTres, myJson, "YOUR_SERVICE_KEY")

        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' No amount goes to the service as its own argument here; monto travels only inside the JSON.
    ''' </summary>
    Public Function mensajeDeCobroQR22(cuentaBeneficiarioDos As String, monto As String, nombreBeneficiarioDos As String, numeroDeReferencia As String, tipoDecuentaBeneficiariaDos As String, u_id As String, concepto As String) As String


        Try

            Dim seccoCobroQR22 As New mensajeDeCobroQR22()

            seccoCobroQR22.tipoDePago = 22

            seccoCobroQR22.datosDeoperacion = New DatosDeOperacionQR22()

            seccoCobroQR22.datosDeoperacion.cuentaBeneficiarioDos = cuentaBeneficiarioDos
            seccoCobroQR22.datosDeoperacion.monto = monto
            seccoCobroQR22.datosDeoperacion.nombreBeneficiarioDos = nombreBeneficiarioDos
            seccoCobroQR22.datosDeoperacion.numeroDeReferencia = numeroDeReferencia
            seccoCobroQR22.datosDeoperacion.tipoDecuentaBeneficiariaDos = tipoDecuentaBeneficiariaDos
            seccoCobroQR22.datosDeoperacion.u_id = u_id
            seccoCobroQR22.datosDeoperacion.concepto = concepto

            Dim myJson As String = JsonConvert.SerializeObject(seccoCobroQR22)

            Dim pWS As New MyCODI.MyCODI

            sjSon = myJson

            ' u_id fills the service's sGuid argument, matching mensajeDeCobro.
            Return pWS.createQRMessage22(cuentaBeneficiarioDos, u_id, numeroDeReferencia, myJson, "YOUR_SERVICE_KEY")

        Catch ex As Exception

            Return "Error: " & ex.ToString

        End Try

    End Function

    ''' <summary>
    ''' Returns "Ok." once the image file has been written.
    ''' </summary>
    Public Function createQR(fileName As String, sData As String) As String

        Try
            Dim qRCodeEncoder As New ThoughtWorks.QRCode.Codec.QRCodeEncoder()

            ' Byte mode with Encoding.UTF8 keeps non-ASCII text, such as accented letters, intact
            ' in the code.
            qRCodeEncoder.QRCodeEncodeMode = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE
            ' Each QR module is drawn 4 pixels wide, so the image grows with the amount of data.
            qRCodeEncoder.QRCodeScale = 4


            ' Using disposes the bitmap after saving, even if Save throws.
            Using image As Bitmap = qRCodeEncoder.Encode(sData, Encoding.UTF8)

                ' Always saved as JPEG, whatever extension fileName has. An existing file is
                ' overwritten, and a missing folder or a locked file ends in the catch block.
                image.Save(fileName, System.Drawing.Imaging.ImageFormat.Jpeg)

            End Using

            Return "Ok."

        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try

    End Function

End Class
