' Provides helpers for a comprobante document class: enveloped XML signing of an XmlDocument with
' an RSA key, turning an amount into Spanish words, MD5/SHA-1 and Base64 helpers, file and process
' utilities, and builders that add parts, customs entries and complement elements to the class's
' Comprobante object graph. All three signing methods sign the whole document with an enveloped
' reference and append the Signature element to the root, and differ only in the KeyInfo they
' publish. The array builders share one pattern: ReDim Preserve grows the array by one and the new
' item goes at the last index, so a Nothing array becomes a one-element array. Several builders
' report their outcome as a returned string starting with "Ok." instead of throwing.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Security.Cryptography.Xml

Partial Public Class CFDI33

    ''' <summary>
    ''' Signs Doc without any KeyInfo, so a verifier must obtain the public key some other way.
    ''' </summary>
    Public Sub SignXmlCancelacionCFDI(ByVal Doc As System.Xml.XmlDocument, ByVal Key As System.Security.Cryptography.RSA)
        ' Both guards throw ArgumentException, not ArgumentNullException, with the parameter name
        ' as the message.
        If Doc Is Nothing Then Throw New ArgumentException("Doc")
        If Key Is Nothing Then Throw New ArgumentException("Key")

        Dim signedDoc As New SignedXml(Doc)
        signedDoc.SigningKey = Key


        Dim docReference As New Reference
        ' An empty URI makes the reference cover the whole document that holds the signature.
        docReference.Uri = ""

        ' The enveloped transform removes the Signature element before digesting, so appending it
        ' to Doc after ComputeSignature does not change the digest a verifier computes.
        Dim env As New XmlDsigEnvelopedSignatureTransform
        docReference.AddTransform(env)

        signedDoc.AddReference(docReference)

        ' Must come after AddReference; digest and signature algorithms are the SignedXml defaults
        ' for an RSA key.
        signedDoc.ComputeSignature()

        Dim xmlDigitalSignature As XmlElement = signedDoc.GetXml()

        ' GetXml returns an element owned by another XmlDocument, so it has to be imported into
        ' Doc before AppendChild will accept it.
        Doc.DocumentElement.AppendChild(Doc.ImportNode(xmlDigitalSignature, True))
    End Sub
    ''' <summary>
    ''' Works like SignXml, but KeyInfo lists every certificate of the built chain, each with its
    ''' issuer name and serial number.
    ''' </summary>
    Public Sub SignXml2(ByVal Doc As System.Xml.XmlDocument, ByVal Key As System.Security.Cryptography.RSA, archivoCertificado As String)
        If Doc Is Nothing Then Throw New ArgumentException("Doc")
        If Key Is Nothing Then Throw New ArgumentException("Key")

        Dim signedDoc As New SignedXml(Doc)
        signedDoc.SigningKey = Key


        Dim docReference As New Reference
        docReference.Uri = ""

        Dim env As New XmlDsigEnvelopedSignatureTransform
        docReference.AddTransform(env)

        signedDoc.AddReference(docReference)
        Dim certKeyInfo As New KeyInfo()


        Dim objCert As New Global.CFDI33.Certificado
        objCert.leerCertificado(archivoCertificado)


        Dim certChain As System.Security.Cryptography.X509Certificates.X509Chain = New System.Security.Cryptography.X509Certificates.X509Chain()
        ' ChainElements is read whatever Build returns, and its first element is the end
        ' certificate itself.
        certChain.Build(objCert.x509)

        Dim issuerSerial As X509IssuerSerial

        Dim elementEnumerator As System.Security.Cryptography.X509Certificates.X509ChainElementEnumerator = certChain.ChainElements.GetEnumerator()
        Do While (elementEnumerator.MoveNext())
            Dim chainElement As System.Security.Cryptography.X509Certificates.X509ChainElement = elementEnumerator.Current
            Dim clauseData As KeyInfoX509Data = New KeyInfoX509Data(chainElement.Certificate)
            Dim Name As String = chainElement.Certificate.Issuer
            ' GetSerialNumberString yields the serial as a hexadecimal string, and Issuer is the
            ' issuer distinguished name.
            clauseData.AddIssuerSerial(Name, chainElement.Certificate.GetSerialNumberString)
            certKeyInfo.AddClause(clauseData)
        Loop
        ' KeyInfo is set after signing; SignedInfo does not reference it, so it changes the
        ' emitted Signature element but not the signature value.
        signedDoc.ComputeSignature()

        issuerSerial.IssuerName = objCert.x509.IssuerName.Name
        issuerSerial.SerialNumber = objCert.serialNumberAsAscii
        signedDoc.KeyInfo = certKeyInfo
        Dim xmlDigitalSignature As XmlElement = signedDoc.GetXml()

        Doc.DocumentElement.AppendChild(Doc.ImportNode(xmlDigitalSignature, True))
    End Sub
    ''' <summary>
    ''' Signs Doc and then publishes a KeyInfo holding the certificate, its issuer and serial, and
    ''' the RSA public key value of Key.
    ''' </summary>
    Public Sub SignXml(ByVal Doc As System.Xml.XmlDocument, ByVal Key As System.Security.Cryptography.RSA, archivoCertificado As String)
        If Doc Is Nothing Then Throw New ArgumentException("Doc")
        If Key Is Nothing Then Throw New ArgumentException("Key")

        Dim signedDoc As New SignedXml(Doc)
        signedDoc.SigningKey = Key


        Dim docReference As New Reference
        docReference.Uri = ""

        Dim env As New XmlDsigEnvelopedSignatureTransform
        docReference.AddTransform(env)

        signedDoc.AddReference(docReference)

        signedDoc.ComputeSignature()

        ' The certificate is read only after signing, because it feeds KeyInfo alone, which lies
        ' outside the signed content.
        Dim objCert As New Global.CFDI33.Certificado
        objCert.leerCertificado(archivoCertificado)

        Dim kdata As New KeyInfoX509Data(objCert.x509)
        Dim dataIssuer As X509IssuerSerial
        dataIssuer.IssuerName = objCert.x509.IssuerName.Name
        dataIssuer.SerialNumber = objCert.serialNumberAsAscii
        kdata.AddIssuerSerial(dataIssuer.IssuerName, dataIssuer.SerialNumber)
        Dim kInfo As New KeyInfo
        signedDoc.KeyInfo = kInfo
        signedDoc.KeyInfo.AddClause(kdata)
        ' RSAKeyValue writes the public modulus and exponent of the signing key.
        Dim RSA As New System.Security.Cryptography.Xml.RSAKeyValue(Key)
        signedDoc.KeyInfo.AddClause(RSA)
        Dim Sig As Xml.XmlElement = signedDoc.GetXml()
        Doc.DocumentElement.AppendChild(Doc.ImportNode(Sig, True))
        ' Rewrites the first X509SerialNumber element in the document with serialNumberAsAscii, so
        ' the output holds that value whatever form GetXml wrote; the enveloped transform keeps
        ' this edit out of the digest.
        Doc.GetElementsByTagName("X509SerialNumber").Item(0).InnerXml = objCert.serialNumberAsAscii

    End Sub

    ''' <summary>
    ''' Spells an amount in Spanish capitals by splitting it into units, tens, hundreds, thousands
    ''' and millions. Thousands and millions recurse on their 0–999 group. Example: 1234.56 with
    ''' strMoneda "PESOS", Leyenda "M.N." and bolDecimales True gives "UN MIL DOSCIENTOS TREINTA Y
    ''' CUATRO PESOS 56 /100 M.N.".
    ''' </summary>
    Public Function PonLetra(ByVal Numero As Double, ByVal Leyenda As String, ByVal bolDecimales As Boolean, Optional ByVal strMoneda As String = "") As String
        Dim lnUnidades As Long
        Dim lnDecenas As Long
        Dim lnCentenas As Long
        Dim nmiles As Double
        Dim nmillones As Double
        Dim strUnidades As String = ""
        Dim strDecenas As String = ""
        Dim strCentenas As String = ""
        Dim strMiles As String = ""
        Dim strMillones As String = ""
        Dim decimales As Double
        ' Rounding through Decimal with AwayFromZero avoids binary midpoint errors; 2.675 becomes
        ' 2.68.
        Numero = CDbl(Round(CDec(Numero), 2))


        Dim dblTemp As Double = Numero
        ' decimales keeps the cents fraction, such as 0.56, and Numero keeps only the integer
        ' part.
        decimales = Numero - Int(Numero)
        Numero = Int(Numero)
        If Numero = 0.0 Then
            strUnidades = "CERO "
        End If

        If Numero >= 1.0 Then
            ' Assigning the Double to a Long rounds to the nearest whole number, which absorbs
            ' float error: for 1234, 123.4 - 123 is 0.40000000000000568, times 10 stores 4.
            lnUnidades = (((Numero / 10.0) - (Int(Numero / 10.0))) * 10)  'Equivalente a Numero MOD 10
            Numero = Int(Numero / 10.0)
        End If
        If Numero >= 1.0 Then
            lnDecenas = (((Numero / 10.0) - (Int(Numero / 10.0))) * 10)  'Equivalente a Numero MOD 10
            Numero = Int(Numero / 10.0)
        End If
        If Numero >= 1.0 Then
            lnCentenas = (((Numero / 10.0) - (Int(Numero / 10.0))) * 10)  'Equivalente a Numero MOD 10
            Numero = Int(Numero / 10.0)
        End If
        ' nmiles and nmillones stay Double but are rounded to whole numbers. The recursive calls
        ' round them to two decimals first.
        If Numero >= 1.0 Then
            ' After three digits are removed, Numero holds the thousands; for 1234 it is 1, so
            ' nmiles is 1 and Numero becomes 0.
            nmiles = Math.Round((((Numero / 1000.0) - (Int(Numero / 1000.0))) * 1000))  'Equivalente a Numero MOD 1000
            Numero = Int(Numero / 1000.0)
        End If
        If Numero >= 1.0 Then
            ' Same step one group higher; for 2500000 nmiles is 500 and nmillones is 2.
            nmillones = Math.Round((((Numero / 1000.0) - (Int(Numero / 1000.0))) * 1000))
            Numero = Int(Numero / 1000.0)
        End If

        'escribe las unidades
        If lnDecenas = 1 Then
            '1X-
            Select Case lnUnidades
                Case 0 : strUnidades = ""
                    strDecenas = "DIEZ"
                Case 1 : strUnidades = "ONCE"
                Case 2 : strUnidades = "DOCE"
                Case 3 : strUnidades = "TRECE"
                Case 4 : strUnidades = "CATORCE"
                Case 5 : strUnidades = "QUINCE"
                Case 6 : strUnidades = "DIECISEIS"
                Case 7 : strUnidades = "DIECISIETE"
                Case 8 : strUnidades = "DIECIOCHO"
                Case 9 : strUnidades = "DIECINUEVE"
            End Select
        End If

        If lnDecenas = 2 Then
            '2x-
            Select Case lnUnidades
                ' Twenty alone is VEINTE; 21 to 29 are single fused words.
                Case 0 : strUnidades = ""
                    strDecenas = "VEINTE"
                Case 1 : strUnidades = "VEINTIUNO"
                Case 2 : strUnidades = "VEINTIDOS"
                Case 3 : strUnidades = "VEINTITRES"
                Case 4 : strUnidades = "VEINTICUATRO"
                Case 5 : strUnidades = "VEINTICINCO"
                Case 6 : strUnidades = "VEINTISEIS"
                Case 7 : strUnidades = "VEINTISIETE"
                Case 8 : strUnidades = "VEINTIOCHO"
                Case 9 : strUnidades = "VEINTINUEVE"
            End Select
        End If

        'a partir de 30
        If lnDecenas >= 3 Or lnDecenas = 0 Then
            'XX
            Select Case lnUnidades
                Case 1 : strUnidades = "UN"
                    If lnDecenas = 0 Then strUnidades = "UNO"
                Case 2 : strUnidades = "DOS"
                Case 3 : strUnidades = "TRES"
                Case 4 : strUnidades = "CUATRO"
                Case 5 : strUnidades = "CINCO"
                Case 6 : strUnidades = "SEIS"
                Case 7 : strUnidades = "SIETE"
                Case 8 : strUnidades = "OCHO"
                Case 9 : strUnidades = "NUEVE"
            End Select

            ' "Y" joins tens and units only when units are non-zero, giving "TREINTA" for 30 and
            ' "TREINTA Y DOS" for 32.
            Select Case lnDecenas
                Case 3 : strDecenas = "TREINTA"
                    If lnUnidades >= 1 Then strDecenas = "TREINTA Y"
                Case 4 : strDecenas = "CUARENTA"
                    If lnUnidades >= 1 Then strDecenas = "CUARENTA Y"
                Case 5 : strDecenas = "CINCUENTA"
                    If lnUnidades >= 1 Then strDecenas = "CINCUENTA Y"
                Case 6 : strDecenas = "SESENTA"
                    If lnUnidades >= 1 Then strDecenas = "SESENTA Y"
                Case 7 : strDecenas = "SETENTA"
                    If lnUnidades >= 1 Then strDecenas = "SETENTA Y"
                Case 8 : strDecenas = "OCHENTA"
                    If lnUnidades >= 1 Then strDecenas = "OCHENTA Y"
                Case 9 : strDecenas = "NOVENTA"
                    If lnUnidades >= 1 Then strDecenas = "NOVENTA Y"
            End Select
        End If

        'escribe cientos
        Select Case lnCentenas
            Case 1
                ' Exactly one hundred is CIEN; 101 to 199 use CIENTO.
                If lnUnidades = 0 And lnDecenas = 0 Then
                    strCentenas = "CIEN"
                Else
                    strCentenas = "CIENTO"
                End If

            Case 2 : strCentenas = "DOSCIENTOS"
            Case 3 : strCentenas = "TRESCIENTOS"
            Case 4 : strCentenas = "CUATROCIENTOS"
            Case 5 : strCentenas = "QUINIENTOS"
            Case 6 : strCentenas = "SEISCIENTOS"
            Case 7 : strCentenas = "SETECIENTOS"
            Case 8 : strCentenas = "OCHOCIENTOS"
            Case 9 : strCentenas = "NOVECIENTOS"
        End Select

        ' A group of 1 reads "UN MIL"; larger groups are spelled recursively with no decimals, so
        ' 21000 gives "VEINTIUNO MIL" and 100000 gives "CIEN MIL".
        If nmiles > 0 Then
            If nmiles = 1 Then strMiles = "UN MIL"
            If nmiles > 1 Then strMiles = PonLetra(nmiles, "", False) + " MIL"
        End If

        If nmillones > 0 Then
            If nmillones = 1 Then strMillones = "UN MILLON"
            If nmillones > 1 Then strMillones = PonLetra(nmillones, "", False) + " MILLONES"
        End If
        ' Joins the parts with single spaces, so empty parts leave extra spaces; the string is
        ' trimmed only in the bolDecimales branch, which is why callers of the recursion trim its
        ' result.
        PonLetra = Trim(strMillones) _
                   + " " _
                   + Trim(strMiles) _
                   + " " + Trim(strCentenas) + " " + Trim(strDecenas) + " " + Trim(strUnidades)

        Leyenda = Trim(Leyenda)
        If bolDecimales Then
            If Not clEmpty(strMoneda) Then
                ' Cents come from the fraction times 100, rounded away from zero; a zero value
                ' writes "00/100", and any other value is padded to two digits, such as 0.05
                ' becoming "05 /100".
                If Round(CDec(decimales * 100), 0) = 0 Then
                    PonLetra = Trim(PonLetra) + " " + Trim(strMoneda) + " 00/100 " + Trim(Leyenda)
                Else
                    PonLetra = Trim(PonLetra) + " " + Trim(strMoneda) + " " & strCero(CLng(Round(CDec(decimales * 100), 0)), 2) & " /100 " & Trim(Leyenda)
                End If
            Else
                If Round(CDec(decimales * 100), 0) = 0 Then
                    PonLetra = Trim(PonLetra) + " 00/100 " + Trim(Leyenda)
                Else
                    PonLetra = Trim(PonLetra) + " " & strCero(CLng(Round(CDec(decimales * 100), 0)), 2) & " /100 " & Trim(Leyenda)
                End If
            End If
        End If
        Return PonLetra
    End Function

    ''' <summary>
    ''' Pads values under 10 with one leading zero, so 5 becomes "05" and 56 stays "56".
    ''' </summary>
    Function strCero(ByVal nNumero As Long, ByVal nCeros As Integer) As Object
        If nNumero < 10 Then
            strCero = String.Format("0{0}", nNumero)
        Else
            strCero = nNumero.ToString()
        End If
    End Function

    ''' <summary>
    ''' Shadows the VB Trim within this class, so a Nothing argument throws instead of returning an
    ''' empty string.
    ''' </summary>
    Private Function Trim(ByVal sData As String) As String
        Trim = sData.Trim
    End Function
    ''' <summary>
    ''' Midpoints round away from zero, so 0.125 at two digits gives 0.13, not banker's 0.12.
    ''' </summary>
    Private Function Round(ByVal nDato As Decimal, ByVal nDigits As Integer) As Decimal
        Round = Math.Round(nDato, nDigits, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' Runs an executable hidden and without a shell, returning "Ok." plus everything it wrote to
    ''' standard output, or "Error." plus the exception message if it cannot be started or read.
    ''' </summary>
    Public Function Ejecutar(ByVal strExe As String, ByVal strArgumentos As String) As String

        Dim startInfo As New System.Diagnostics.ProcessStartInfo(strExe, strArgumentos)
        startInfo.UseShellExecute = False
        startInfo.ErrorDialog = False
        startInfo.CreateNoWindow = True
        startInfo.RedirectStandardOutput = True
        Try
            Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(startInfo)
                Dim standardOut As System.IO.StreamReader = proc.StandardOutput

                ' ReadToEnd returns only when the child closes its output; standard error is not
                ' redirected and is not captured.
                Dim output As String = standardOut.ReadToEnd()
                standardOut.Close()
                Ejecutar = "Ok." + output
            End Using
        Catch ex As Exception
            Ejecutar = "Error." + ex.Message
        End Try
    End Function
    ''' <summary>
    ''' FileMode.Create truncates an existing file; GetBytes emits no byte order mark, so the file
    ''' holds only the encoded text.
    ''' </summary>
    Public Sub SaveAsUTF8(ByVal sFile As String, ByVal sData As String)
        Using fs As New System.IO.FileStream(sFile, IO.FileMode.Create)

            Dim utf8N = New System.Text.UTF8Encoding
            Dim Buffer() As Byte = utf8N.GetBytes(sData)
            fs.Write(Buffer, 0, Buffer.Length)
            fs.Close()
        End Using
    End Sub
    ''' <summary>
    ''' The text is decoded as UTF-8, and a byte order mark at the start, if present, selects the
    ''' encoding.
    ''' </summary>
    Public Function readFileAsString(ByVal FileName As String) As String
        ' It opens the file specified at @FileName as StreamReader object
        Dim stream_reader As System.IO.StreamReader = IO.File.OpenText(FileName)
        readFileAsString = stream_reader.ReadToEnd()

        stream_reader.Close()
    End Function
    ''' <summary>
    ''' Whitespace-only strings count as empty; a Nothing argument throws.
    ''' </summary>
    Private Function clEmpty(ByVal sData As String) As Boolean
        If sData.Trim.Length = 0 Then
            clEmpty = True
        Else
            clEmpty = False
        End If
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes of sData; the 16-byte MD5 digest becomes a 24-character Base64
    ''' string.
    ''' </summary>
    Public Function MD5ToBase64(ByVal sData As String) As String
        Dim utf8N = New System.Text.UTF8Encoding
        Dim data() As Byte = utf8N.GetBytes(sData)
        MD5ToBase64 = ToBase64(MD5hash(data))
    End Function

    ''' <summary>
    ''' Hashes the class's cadenaOriginal, giving 32 lower-case hex characters.
    ''' </summary>
    Public Function MD5Digest() As String
        MD5Digest = MD5ToHex(cadenaOriginal)
    End Function
    ''' <summary>
    ''' With no declared return type, this returns an Object holding the 40-character SHA-1 hex
    ''' string of cadenaOriginal.
    ''' </summary>
    Public Function SH1Digest()
        SH1Digest = SH1ToHex(cadenaOriginal)
    End Function

    Public Function MD5ToHex(ByVal sData As String) As String
        Dim utf8N = New System.Text.UTF8Encoding
        Dim data() As Byte = utf8N.GetBytes(sData)
        Dim ResultBytes() As Byte
        Dim Result As New System.Text.StringBuilder()

        ResultBytes = MD5hash(data)

        For Each byteElement As Byte In ResultBytes
            ' "x2" writes each byte as two lower-case hex digits, so 10 becomes "0a".
            Result.Append(byteElement.ToString("x2"))
        Next
        MD5ToHex = Result.ToString()
    End Function

    Public Function SH1ToHex(ByVal sData As String) As String
        Dim utf8N = New System.Text.UTF8Encoding
        Dim data() As Byte = utf8N.GetBytes(sData)
        Dim ResultBytes() As Byte
        Dim Result As New System.Text.StringBuilder()

        ResultBytes = SH1hash(data)

        For Each byteElement As Byte In ResultBytes
            Result.Append(byteElement.ToString("x2"))
        Next
        SH1ToHex = Result.ToString()
    End Function

    Public Function MD5hash(ByVal data() As Byte) As Byte()
        ' A new provider is created on every call, so no hash state is shared between calls.
        Dim alg As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim result() As Byte = alg.ComputeHash(data)
        MD5hash = result
    End Function
    Public Function SH1hash(ByVal data() As Byte) As Byte()
        Dim alg As New System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim result() As Byte = alg.ComputeHash(data)
        SH1hash = result
    End Function

    Public Function ToBase64(ByVal data() As Byte) As String
        If data Is Nothing Then Throw New ArgumentNullException("data")
        ToBase64 = System.Convert.ToBase64String(data)
    End Function

    Public Function FromBase64(ByVal base64 As String) As Byte()
        If base64 Is Nothing Then Throw New ArgumentNullException("base64")
        FromBase64 = System.Convert.FromBase64String(base64)
    End Function
    ''' <summary>
    ''' Builds one Parte from the arguments and appends it to Concepto.Parte; the Spec flags set the
    ''' XmlSerializer Specified properties that decide whether ValorUnitario and Importe are
    ''' written.
    ''' </summary>
    Public Sub ConceptoParte(ByVal Concepto As ComprobanteConcepto, ByVal ClaveProdServ As String, ByVal NoIdentificacion As String, ByVal Cantidad As Decimal,
         ByVal Unidad As String, ByVal Descripcion As String, ValorUnitarioSpec As Boolean, ByVal ValorUnitario As Decimal,
         ImporteSpec As Boolean, ByVal Importe As Decimal, ByVal InformacionAduanera As String)
        Dim nPartes As Integer = 0
        Dim xmlDom As New Xml.XmlDocument

        ' A Nothing array counts as zero parts, so the new part goes at index 0.
        If Concepto.Parte Is Nothing Then
            nPartes = 0
        Else
            nPartes = Concepto.Parte.Count
        End If
        Dim Parte As New ComprobanteConceptoParte
        Parte.ClaveProdServ = ClaveProdServ
        Parte.NoIdentificacion = NoIdentificacion
        Parte.Cantidad = Cantidad
        Parte.Unidad = Unidad
        Parte.Descripcion = Descripcion
        Parte.ValorUnitarioSpecified = ValorUnitarioSpec
        Parte.ValorUnitario = ValorUnitario
        Parte.ImporteSpecified = ImporteSpec
        Parte.Importe = Importe

        Dim ayInformacionAduanera() As ComprobanteConceptoParteInformacionAduanera
        ' A customs entry is added only for a non-empty string, and never more than one per call.
        If Not String.IsNullOrEmpty(InformacionAduanera) Then
            ReDim Preserve ayInformacionAduanera(0)
            ayInformacionAduanera(0) = New ComprobanteConceptoParteInformacionAduanera
            ayInformacionAduanera(0).NumeroPedimento = InformacionAduanera
            Parte.InformacionAduanera = ayInformacionAduanera
        End If

        ' Grows the array to nPartes + 1 elements, keeping the existing parts.
        ReDim Preserve Concepto.Parte(nPartes)
        Concepto.Parte(nPartes) = Parte
    End Sub
    ''' <summary>
    ''' Appends one customs number to Concepto.InformacionAduanera with the same grow-by-one
    ''' pattern; duplicates are not checked.
    ''' </summary>
    Public Sub nuevaInformacionAduanera(ByVal Concepto As ComprobanteConcepto, ByVal Pedimento As String)
        Dim nPedimentos As Integer
        If Concepto.InformacionAduanera Is Nothing Then
            nPedimentos = 0
        Else
            nPedimentos = Concepto.InformacionAduanera.Length
        End If
        ReDim Preserve Concepto.InformacionAduanera(nPedimentos)
        Concepto.InformacionAduanera(nPedimentos) = New ComprobanteConceptoInformacionAduanera
        Concepto.InformacionAduanera(nPedimentos).NumeroPedimento = Pedimento
    End Sub
    ''' <summary>
    ''' Replaces any existing CuentaPredial with a new one holding the given number.
    ''' </summary>
    Public Sub Predial(ByVal Concepto As ComprobanteConcepto, ByVal CuentaPredial As String)
        Concepto.CuentaPredial = New ComprobanteConceptoCuentaPredial
        Concepto.CuentaPredial.Numero = CuentaPredial

    End Sub

    ''' <summary>
    ''' Serializes an instEducativas complement and appends its root element to
    ''' Concepto.ComplementoConcepto.Any, returning "Ok." or "Error: " plus the full exception text.
    ''' </summary>
    Public Function IEDU(ByRef Concepto As ComprobanteConcepto, ByVal nombreAlumno As String, ByVal CURB As String, ByVal nivelEducativo As String, ByVal autRVOE As String, ByVal rfcPago As String) As String
        Dim nCount As Integer = 0
        Dim sXmlComplemento As String = ""
        Dim xmlDom As New Xml.XmlDocument, sw As New System.IO.StringWriter
        Dim ns As XmlSerializerNamespaces = New XmlSerializerNamespaces
        ' A new or empty complement container starts at index 0; otherwise the element goes after
        ' the existing ones.
        If Concepto.ComplementoConcepto Is Nothing Then
            Concepto.ComplementoConcepto = New ComprobanteConceptoComplementoConcepto
        ElseIf Concepto.ComplementoConcepto.Any IsNot Nothing Then
            nCount = Concepto.ComplementoConcepto.Any.Count
        End If
        Try
            Dim complementoIedu As New instEducativas
            With complementoIedu
                ' A level string with no matching case leaves nivelEducativo at its default enum
                ' value.
                Select Case nivelEducativo
                    Case "Bachilleratoosuequivalente" : .nivelEducativo = instEducativasNivelEducativo.Bachilleratoosuequivalente
                    Case "Preescolar" : .nivelEducativo = instEducativasNivelEducativo.Preescolar
                    Case "Primaria" : .nivelEducativo = instEducativasNivelEducativo.Primaria
                    Case "Profesionaltécnico" : .nivelEducativo = instEducativasNivelEducativo.Profesionaltécnico
                    Case "Secundaria" : .nivelEducativo = instEducativasNivelEducativo.Secundaria
                End Select
                .nombreAlumno = nombreAlumno

                .rfcPago = rfcPago
                .autRVOE = autRVOE
                .CURP = CURB
            End With
            Dim serializer As XmlSerializer = New XmlSerializer(complementoIedu.GetType())

            ns.Add("iedu", "http://www.sat.gob.mx/iedu")
            serializer.Serialize(sw, complementoIedu, ns)
            ' Removing the declaration leaves names prefixed with "iedu:" but unbound to any
            ' namespace.
            sXmlComplemento = sw.ToString.Replace("xmlns:iedu=""http://www.sat.gob.mx/iedu""", "")
            Dim sr As New System.IO.StringReader(sXmlComplemento)
            Dim reader2 As New Xml.XmlTextReader(sr)
            ' Namespaces is False so the now undeclared iedu prefix loads as a plain part of the
            ' name instead of failing to parse.
            reader2.Namespaces = False
            xmlDom.Load(reader2)

            ReDim Preserve Concepto.ComplementoConcepto.Any(nCount)
            Concepto.ComplementoConcepto.Any(nCount) = xmlDom.DocumentElement

            IEDU = "Ok."
        Catch ex As Exception
            IEDU = "Error: " & ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Serializes value with defaultNameSpace applied to types that set no namespace of their own;
    ''' a Nothing value throws at GetType.
    ''' </summary>
    Public Function ToXMLString(ByVal value As Object, ByVal defaultNameSpace As String) As String
        Dim stringWriter As New System.IO.StringWriter()
        Dim ysn As XmlSerializerNamespaces

        ysn = New XmlSerializerNamespaces
        Dim serializer As XmlSerializer
        serializer = New XmlSerializer(value.GetType, defaultNameSpace)
        serializer.Serialize(stringWriter, value)
        Return stringWriter.ToString()
    End Function

    ''' <summary>
    ''' Loads an RSA key from a key file through CryptoCFD.opensslkey, passing the password as a
    ''' SecureString.
    ''' </summary>
    Public Function open_RsaDerPemFile(ByVal sFileName As String, ByVal sPassword As Security.SecureString) As System.Security.Cryptography.RSACryptoServiceProvider
        Dim opensslkey As CryptoCFD.opensslkey
        opensslkey = New CryptoCFD.opensslkey
        open_RsaDerPemFile = opensslkey.GetRSAFromFile(sFileName, sPassword)
    End Function

    Public Function open_RsaDerPemFile(ByVal sFileName As String, ByVal sPassword As String) As System.Security.Cryptography.RSACryptoServiceProvider
        Dim opensslkey As CryptoCFD.opensslkey
        opensslkey = New CryptoCFD.opensslkey
        ' Copies the password one character at a time into a SecureString, which Using disposes
        ' after GetRSAFromFile returns; a Nothing password throws at Length.
        Using securePass As New Security.SecureString
            For n As Integer = 0 To sPassword.Length - 1
                securePass.AppendChar(CChar(sPassword.Substring(n, 1)))
            Next
            Return opensslkey.GetRSAFromFile(sFileName, securePass)
        End Using
    End Function
    ''' <summary>
    ''' Only stores the addenda text in m_Addenda and always returns "Ok.".
    ''' </summary>
    Public Function Addenda(ByVal sAddenda As String) As String
        m_Addenda = sAddenda
        Addenda = "Ok."
    End Function

    ''' <summary>
    ''' Parses sComplemento and appends its root element to the first Complemento's Any array,
    ''' returning "Ok." or the exception message.
    ''' </summary>
    Public Function InsertaComplemento(ByVal sComplemento As String) As String
        Dim xmlDom As New Xml.XmlDocument
        ' A Nothing resolver keeps the parser from fetching external DTDs or entities.
        xmlDom.XmlResolver = Nothing
        Try
            xmlDom.LoadXml(sComplemento)
            ' Guarantees a Complemento array of exactly one element: a Nothing array gets one
            ' slot, and a longer one keeps only its first element.
            ReDim Preserve Comprobante.Complemento(0)
            If Comprobante.Complemento(0) Is Nothing Then
                Comprobante.Complemento(0) = New ComprobanteComplemento
                ReDim Preserve Comprobante.Complemento(0).Any(0)
            Else
                ' Grows Any by one, so the next line's Length - 1 index is the new empty slot.
                ReDim Preserve Comprobante.Complemento(0).Any(Comprobante.Complemento(0).Any.Length)
            End If
            Comprobante.Complemento(0).Any(Comprobante.Complemento(0).Any.Length - 1) = xmlDom.DocumentElement
            InsertaComplemento = "Ok."
        Catch er As Exception
            InsertaComplemento = er.Message
        End Try
    End Function
    ''' <summary>
    ''' Like InsertaComplemento, but it first strips the listed namespace declarations and parses
    ''' without namespace processing, so prefixed names such as "pago10:" stay literal.
    ''' </summary>
    Public Function InsertaComplementosinNS(ByVal sComplemento As String) As String
        Dim xmlDom As New Xml.XmlDocument, sComple As String = ""
        ' Only these exact attribute strings are removed; declarations written with other spacing,
        ' quotes or prefixes remain.
        sComple = sComplemento.Replace("xmlns:pago10=""http://www.sat.gob.mx/Pagos""", "")
        sComple = sComple.Replace("xmlns:nomina12=""http://www.sat.gob.mx/nomina12""", "")
        sComple = sComple.Replace("xmlns:ine=""http://www.sat.gob.mx/ine""", "")
        sComple = sComple.Replace("xmlns:implocal=""http://www.sat.gob.mx/implocal""", "")
        sComple = sComple.Replace("xmlns:detallista=""http://www.sat.gob.mx/detallista""", "")
        sComple = sComple.Replace("xmlns:cce11=""http://www.sat.gob.mx/ComercioExterior11""", "")
        Try
            Dim sr As New System.IO.StringReader(sComple)
            Dim reader2 As New Xml.XmlTextReader(sr)
            ' Without namespace processing, prefixes whose declarations were removed do not raise
            ' a parse error.
            reader2.Namespaces = False
            reader2.XmlResolver = Nothing
            xmlDom.Load(reader2)
            ReDim Preserve Comprobante.Complemento(0)
            If Comprobante.Complemento(0) Is Nothing Then
                Comprobante.Complemento(0) = New ComprobanteComplemento
                ReDim Preserve Comprobante.Complemento(0).Any(0)
            Else
                ReDim Preserve Comprobante.Complemento(0).Any(Comprobante.Complemento(0).Any.Length)
            End If
            Comprobante.Complemento(0).Any(Comprobante.Complemento(0).Any.Length - 1) = xmlDom.DocumentElement
            InsertaComplementosinNS = "Ok."
        Catch er As Exception
            InsertaComplementosinNS = er.Message
        End Try
    End Function


End Class
