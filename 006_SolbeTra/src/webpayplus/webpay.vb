' Builds an XML payment request from merchant credentials, payment details and extra XML
' fragments, checks XML against the local schema file webpayxml.xsd, encrypts and decrypts text
' with AES in CBC mode under a hex key, and posts form-encoded XML to a service URL. Business, url
' and datosAdicionales only store values in public fields and in addData, and createWebPay later
' concatenates them into the document it returns and keeps in xmlGenerated. The output of encrypt
' is Base64 of a 16-byte IV followed by the ciphertext, and decrypt expects exactly that layout.
' getUrl returns the raw response body.
Imports System
Imports System.Security.Cryptography
Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Web
Imports System.Text
Imports RestSharp

Namespace webpayplus
    Public Class webpay

        ''' <summary>
        ''' These fields are concatenated into the XML text exactly as they are, so any markup
        ''' characters in them become part of the document structure.
        ''' </summary>
        Public id_company As String = ""
        Public id_branch As String = ""
        Public user As String = ""
        Public reference As String = ""
        Public amount As Decimal = 0
        Public moneda As String = ""
        Public canal As String = ""
        Public omitir_notif_default As String = ""
        Public promociones As String = ""
        Public st_correo As String = ""
        ''' <summary>
        ''' Defaults to the time of construction unless url overwrites it.
        ''' </summary>
        Public fh_vigencia As Date = Now
        Public mail_cliente As String = ""
        Public st_cr As String = ""
        Public comerceString As String = ""
        ''' <summary>
        ''' Raw XML fragments, written inside datos_adicionales in insertion order. The list is
        ''' never cleared, so each later createWebPay call repeats every fragment added so far.
        ''' </summary>
        Public addData As New List(Of String)()

        Public xmlGenerated As String = ""
        ''' <summary>
        ''' Set only through Business, and written in plain text into the business element.
        ''' </summary>
        Private pwd As String = ""

        Public Sub givedcomerceString(gString As String)
            comerceString = gString
        End Sub

        Public Sub Business(id_company As String, id_branch As String, user As String, pwd As String)
            Me.id_company = id_company
            Me.id_branch = id_branch
            Me.user = user
            Me.pwd = pwd
        End Sub

        Public Sub url(reference As String, amount As Decimal, ByVal moneda As String, ByVal canal As String, ByVal omitir_notif_default As String, ByVal promociones As String, ByVal st_correo As String, ByVal fh_vigencia As Date, ByVal mail_cliente As String, ByVal st_cr As String)
            Me.reference = reference
            Me.amount = amount
            Me.moneda = moneda
            Me.canal = canal
            Me.omitir_notif_default = omitir_notif_default
            Me.promociones = promociones
            Me.st_correo = st_correo
            Me.fh_vigencia = fh_vigencia
            Me.mail_cliente = mail_cliente
            Me.st_cr = st_cr
        End Sub

        ''' <summary>
        ''' The fragment is inserted verbatim, so it must already be well-formed XML for the final
        ''' document to parse.
        ''' </summary>
        Public Sub datosAdicionales(ByVal xmlData As String)
            Me.addData.Add(xmlData)
        End Sub

        Public Function createWebPay() As String
            Dim sQuery As New StringBuilder()
            Dim gl As New GlobalFunctions

            sQuery.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
            sQuery.AppendLine("<P>")
            sQuery.AppendLine("<business>")
            sQuery.AppendLine("<id_company>" + Me.id_company + "</id_company>")
            sQuery.AppendLine("<id_branch>" + Me.id_branch + "</id_branch>")
            sQuery.AppendLine("<user>" + Me.user + "</user>")
            sQuery.AppendLine("<pwd>" + Me.pwd + "</pwd>")
            sQuery.AppendLine("</business>")

            sQuery.AppendLine("<url>")

            sQuery.AppendLine("<reference>" + Me.reference + "</reference>")
            ' The text of amount comes from GlobalFunctions.FormatoDecimal, not from
            ' Decimal.ToString.
            sQuery.AppendLine("<amount>" + gl.FormatoDecimal(Me.amount) + "</amount>")
            sQuery.AppendLine("<moneda>" + Me.moneda + "</moneda>")
            sQuery.AppendLine("<canal>" + Me.canal + "</canal>")
            sQuery.AppendLine("<omitir_notif_default>" + Me.omitir_notif_default + "</omitir_notif_default>")
            sQuery.AppendLine("<promociones>" + Me.promociones + "</promociones>")
            sQuery.AppendLine("<st_correo>" + Me.st_correo + "</st_correo>")
            ' In a custom format, "/" is replaced by the current culture's date separator, so the
            ' output can differ between machines.
            sQuery.AppendLine("<fh_vigencia>" + Me.fh_vigencia.ToString("dd/MM/yyyy") + "</fh_vigencia>")
            sQuery.AppendLine("<mail_cliente>" + Me.mail_cliente + "</mail_cliente>")
            sQuery.AppendLine("<st_cr>" + Me.st_cr + "</st_cr>")


            sQuery.AppendLine("<datos_adicionales>")
            ' With no fragments added, the element is written empty, as an opening tag followed by
            ' its closing tag.
            For Each data As String In addData
                sQuery.AppendLine(data)
            Next
            sQuery.AppendLine("</datos_adicionales>")

            sQuery.AppendLine("</url>")
            sQuery.AppendLine("</P>")

            Me.xmlGenerated = sQuery.ToString()
            Return Me.xmlGenerated
        End Function

        ''' <summary>
        ''' LoadXml runs outside the Try, so malformed input throws to the caller instead of
        ''' returning a message. Well-formed input is then reserialized and read through a
        ''' validating reader, and the method returns "Ok." or the message of the first failure.
        ''' </summary>
        Public Function validaXML(ByVal xmlData As String) As String
            Dim xmlDatos As New XmlDocument
            ' With no resolver, no external resource is fetched while loading.
            xmlDatos.XmlResolver = Nothing
            xmlDatos.LoadXml(xmlData)

            Try
                Dim schemaSet As XmlSchemaSet = New XmlSchemaSet()
                ' The relative path is resolved against the current working directory; if the file
                ' is missing, Add throws and the general Catch returns its message.
                schemaSet.Add("", "webpayxml.xsd")

                ' Configure validation.
                Dim settings As XmlReaderSettings = New XmlReaderSettings()
                settings.Schemas = schemaSet
                settings.ValidationType = ValidationType.Schema
                ' Inline DTDs are parsed, but because XmlResolver is Nothing, external DTDs are
                ' not fetched.
                settings.DtdProcessing = DtdProcessing.Parse
                settings.XmlResolver = Nothing

                ' Create reader and pass the schemas that are held by the schema set.
                Dim reader As XmlReader = XmlReader.Create(New StringReader(xmlDatos.OuterXml), settings)

                ' Validate the XML file.
                While reader.Read()
                End While

                ' Reached only if every node was read without error. With no
                ' ValidationEventHandler set, the first schema error throws
                ' XmlSchemaValidationException, which the first Catch handles.
                Return "Ok."

            Catch ex As XmlSchemaException
                Return ex.Message()
            Catch ex As Exception
                Return ex.Message()
            End Try
        End Function
        '####################################################
        '####################################################
        Public Function encrypt(ByVal strToEncrypt As String, ByVal strKey As String) As String
            ' strKey is hex, so 32 hex digits give a 16-byte key. Aes.Create makes a fresh random
            ' IV, which is prepended to the ciphertext. For example, 20 ASCII characters pad to 32
            ' bytes of ciphertext; adding the 16-byte IV gives 48 bytes, which is 64 Base64
            ' characters. Invalid hex, an unsupported key length or empty plaintext is logged to
            ' the console, and the method returns "".
            Try
                Dim plainText As String = strToEncrypt

                Using myAes As Aes = Aes.Create
                    myAes.Mode = CipherMode.CBC
                    myAes.KeySize = 128
                    myAes.Padding = PaddingMode.PKCS7
                    myAes.BlockSize = 128
                    myAes.FeedbackSize = 128
                    Dim sP As Byte() = New Byte() {}
                    Dim sEncrypt As String = ""
                    Dim sCodigo As String = strKey

                    sP = StringToByteArray(sCodigo)

                    ' Assigning Key also resets KeySize to the key's real length, so 48 or 64 hex
                    ' digits give AES-192 or AES-256 despite the line above.
                    myAes.Key = sP

                    ' Encrypt the string to an array of bytes. 

                    Dim encrypted As Byte() = EncryptStringToBytes_Aes128(plainText, myAes.Key, myAes.IV)

                    ' you need to stick the IV in front of the encrypted data
                    ' when you call Encrypt, it automatically generates a random IV
                    Dim xJoined As Byte() = New Byte(encrypted.Length + myAes.IV.Length - 1) {}
                    ' The IV fills the first 16 bytes, where decrypt reads it back.
                    Array.Copy(myAes.IV, 0, xJoined, 0, myAes.IV.Length)
                    Array.Copy(encrypted, 0, xJoined, myAes.IV.Length, encrypted.Length)

                    sEncrypt = Convert.ToBase64String(xJoined)
                    Return sEncrypt
                End Using
            Catch ex As Exception
                Console.WriteLine("Error: {0}", ex.Message)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Takes its arguments in the opposite order to encrypt. The Base64 input is decoded, bytes
        ''' 0–15 become the IV and the rest is the ciphertext; for example, 64 characters give 48
        ''' bytes, split into a 16-byte IV and 32 bytes of ciphertext. Fewer than 16 bytes make
        ''' Array.Copy throw; exactly 16 leave an empty ciphertext that the helper rejects. Every
        ''' failure returns "".
        ''' </summary>
        Public Function decrypt(ByVal strKey As String, ByVal strToDecrypt As String) As String
            Try
                Dim cipherText As String = strToDecrypt

                Using myAes As Aes = Aes.Create
                    myAes.Mode = CipherMode.CBC
                    myAes.KeySize = 128
                    myAes.Padding = PaddingMode.PKCS7
                    myAes.BlockSize = 128
                    myAes.FeedbackSize = 128
                    Dim sPass As Byte() = New Byte() {}
                    Dim cipherBytes As Byte() = New Byte() {}
                    Dim sDecrip As String = ""
                    Dim sKey As String = strKey
                    sPass = StringToByteArray(sKey)
                    Dim payload As Byte() = Convert.FromBase64String(strToDecrypt)
                    Dim IV_tmp As Byte() = New Byte(15) {} 'los primeros 16 bytes son el IV
                    Array.Copy(payload, 0, IV_tmp, 0, 16)
                    myAes.IV = IV_tmp

                    payload = Convert.FromBase64String(strToDecrypt)
                    ' An upper bound of Length minus 17 gives an array of Length minus 16
                    ' elements, which is the payload without the IV.
                    cipherBytes = New Byte(payload.Length - 16 - 1) {}
                    Array.Copy(payload, 16, cipherBytes, 0, payload.Length - 16)


                    myAes.Key = sPass
                    sDecrip = DecryptStringFromBytes_Aes128(cipherBytes, myAes.Key, myAes.IV)

                    Return sDecrip
                End Using
            Catch ex As Exception
                Console.WriteLine("Error: {0}", ex.Message)
                Return ""
            End Try
        End Function
        '#######################################################
        '#######################################################
        Private Function EncryptStringToBytes_Aes128(ByVal plainText As String, ByVal Key As Byte(), ByVal IV As Byte()) As Byte()
            ' Check arguments.
            If plainText Is Nothing OrElse plainText.Length <= 0 Then
                ' An empty plaintext is rejected here as well, so encrypt returns "" for an empty
                ' string.
                Throw New ArgumentNullException("plainText")
            End If
            If Key Is Nothing OrElse Key.Length <= 0 Then
                Throw New ArgumentNullException("Key")
            End If
            If IV Is Nothing OrElse IV.Length <= 0 Then
                Throw New ArgumentNullException("Key")
            End If
            Dim encrypted() As Byte
            ' Declare the Aes object
            ' used to encrypt the data.
            Using aesAlg As Aes = Aes.Create
                aesAlg.Mode = CipherMode.CBC
                aesAlg.KeySize = 128
                aesAlg.Padding = PaddingMode.PKCS7
                aesAlg.BlockSize = 128
                aesAlg.FeedbackSize = 128

                ' Set after KeySize and BlockSize, because setting those properties clears the
                ' stored key and IV.
                aesAlg.Key = Key
                aesAlg.IV = IV

                ' Create an encryptor to perform the stream transform.
                Dim encryptor As ICryptoTransform = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV)

                ' Create the streams used for encryption.
                Using msEncrypt As New MemoryStream()
                    Using csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                        Using swEncrypt As New StreamWriter(csEncrypt)

                            'Write all data to the stream.
                            swEncrypt.Write(plainText)
                        End Using
                        ' Read only after the writer's Using ends. Disposing the writer closes the
                        ' CryptoStream, which writes the final padded block, and ToArray still
                        ' works on the closed MemoryStream.
                        encrypted = msEncrypt.ToArray()
                    End Using
                End Using
            End Using
            ' Return the encrypted bytes from the memory stream.
            Return encrypted
        End Function 'EncryptStringToBytes_Aes128
        '########################################################
        Private Function DecryptStringFromBytes_Aes128(ByVal cipherText As Byte(), ByVal Key As Byte(), ByVal IV As Byte()) As String
            ' Check arguments.
            If cipherText Is Nothing OrElse cipherText.Length <= 0 Then
                Throw New ArgumentNullException("cipherText")
            End If
            If Key Is Nothing OrElse Key.Length <= 0 Then
                Throw New ArgumentNullException("Key")
            End If
            If IV Is Nothing OrElse IV.Length <= 0 Then
                Throw New ArgumentNullException("Key")
            End If
            ' Declare the string used to hold
            ' the decrypted text.
            Dim plaintext As String = Nothing

            ' Create an Aes object
            ' with the specified key and IV.
            Using aesAlg As Aes = Aes.Create
                aesAlg.Key = Key
                aesAlg.IV = IV
                aesAlg.Mode = CipherMode.CBC
                aesAlg.KeySize = 128
                aesAlg.Padding = PaddingMode.PKCS7
                aesAlg.BlockSize = 128
                aesAlg.FeedbackSize = 128

                ' Needed again because setting KeySize and BlockSize just above clears the key and
                ' IV assigned first; without it, the decryptor would use freshly generated values.
                aesAlg.Key = Key
                aesAlg.IV = IV

                ' Create a decrytor to perform the stream transform.
                Dim decryptor As ICryptoTransform = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV)

                ' Create the streams used for decryption.
                Using msDecrypt As New MemoryStream(cipherText)

                    ' A wrong key or corrupted data usually shows up as a CryptographicException
                    ' about padding when the last block is read, and decrypt turns that into "".
                    Using csDecrypt As New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)

                        Using srDecrypt As New StreamReader(csDecrypt)

                            ' Read the decrypted bytes from the decrypting stream
                            ' and place them in a string.
                            plaintext = srDecrypt.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using

            Return plaintext

        End Function
        '###########################################################
        Private Function StringToByteArray(ByVal hex As String) As Byte()
            ' Parses two hex digits at every even index. For example, "0aFF" gives the bytes 0x0A
            ' and 0xFF. An odd length makes the last Substring throw, and non-hex characters throw
            ' FormatException.
            Return Enumerable.Range(0, hex.Length).Where(Function(x) x Mod 2 = 0).[Select](Function(x) Convert.ToByte(hex.Substring(x, 2), 16)).ToArray()
        End Function

        Private Function ByteArrayToString(ByVal ba As Byte()) As String
            ' Writes each byte as two lowercase hex digits. For example, the bytes 0x0A and 0xFF
            ' give "0aff", the reverse of StringToByteArray.
            Dim hex As New StringBuilder(ba.Length * 2)
            For Each b As Byte In ba
                hex.AppendFormat("{0:x2}", b)
            Next
            Return hex.ToString()
        End Function

        Public Function getUrl(ByVal urlService As String, ByVal sData As String) As String
            ' For example, "<P>" becomes "%3cP%3e", and spaces become "+".
            Dim sDataEncoded As String = HttpUtility.UrlEncode(sData)
            Dim sParams As String = "xml=" + sDataEncoded

            Dim client = New RestClient(urlService)


            Dim request = New RestRequest(Method.POST)

            request.AddHeader("cache-control", "no-cache")
            request.AddHeader("content-type", "application/x-www-form-urlencoded")
            ' A RequestBody parameter uses its name as the content type and sends sParams as the
            ' raw body, so the encoding above is the only encoding applied.
            request.AddParameter("application/x-www-form-urlencoded", sParams, ParameterType.RequestBody)

            Dim response As IRestResponse = client.Execute(request)

            ' The HTTP status is not checked; the body is returned whatever the outcome.
            Dim result As String = response.Content

            Return result
        End Function


    End Class

End Namespace
