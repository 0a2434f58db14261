' Holds the storage, mail and lookup helpers for the point-of-sale code: a blob helper bound to
' one container, plus functions that record a CFDI by writing its XML to a container named from
' the rfc and then writing rows through Facturas, ComprasCloud and UUIDS. The invoice functions
' always write the blob first and the table rows after it. They report failure as a returned
' string rather than an exception, so writes made before a failing step stay in place. Other
' functions send SMTP mail, read neighborhoods and coordinates from a postal-code SQL table, find
' a UUID by series and folio through seriesfolios, and parse numbers and dates leniently.
Imports System.Math
Imports System.Security.Cryptography
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.IO
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports System.Text
Imports System.Xml
Imports System.Web.Mail.SmtpMail
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports Cassandra
Imports Cassandra.Mapping
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Cassandra.Data.Linq
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates

Partial Public Class SolbeTra
    Partial Private Class pedidoazure
        Inherits TableEntity
        Private storageAccount As CloudStorageAccount
        Public Mensaje As String
        Private Table As CloudTable
        Private tableClient As CloudTableClient

    End Class
    Private Class storageTool

        ''' <summary>
        ''' The account comes from the ventas1 setting, and the container reference is fixed by the
        ''' constructor; every method except ListOfBlobs works on that container.
        ''' </summary>
        Dim storageAccount As CloudStorageAccount
        Dim Blob As CloudBlobContainer

        ''' <summary>
        ''' The name is lowercased because blob container names accept only lowercase letters,
        ''' digits and hyphens. Each construction makes service calls to create the container if
        ''' needed and to set its access level, so creating a storageTool inside a loop repeats
        ''' those calls.
        ''' </summary>
        Sub New(ContainerName As String)
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas1)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Blob = blobClient.GetContainerReference(ContainerName.ToLower)
            Blob.CreateIfNotExists()
            Dim permissions As BlobContainerPermissions = New BlobContainerPermissions()
            ' Blob-level public access lets anonymous readers fetch an individual blob by its URL,
            ' but not list the container.
            permissions.PublicAccess = BlobContainerPublicAccessType.Blob
            Blob.SetPermissions(permissions)

        End Sub
        ''' <summary>
        ''' The text is stored as UTF-8 bytes, and an existing blob with the same name is
        ''' overwritten. A Nothing Data makes GetBytes throw, unlike uploadSpecifyType, which stores
        ''' an empty blob instead.
        ''' </summary>
        Public Sub upload(fileName As String, Data As String)
            Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
            Dim memoryStream As New MemoryStream(System.Text.Encoding.UTF8.GetBytes(Data))
            blockBlob.UploadFromStream(memoryStream)
        End Sub

        ''' <summary>
        ''' The content type is set on the reference before the upload and then pushed again with
        ''' SetProperties, so the stored blob ends up carrying the given type.
        ''' </summary>
        Public Sub uploadSpecifyType(fileName As String, Data As String, ContentType As String)
            Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
            blockBlob.Properties.ContentType = ContentType
            Dim memoryStream As New MemoryStream(System.Text.Encoding.UTF8.GetBytes(If(Data, "")))
            blockBlob.UploadFromStream(memoryStream)
            blockBlob.SetProperties()

        End Sub

        ''' <summary>
        ''' Throws if the blob does not exist. StreamReader decodes as UTF-8 by default, which
        ''' matches what upload writes.
        ''' </summary>
        Public Function downloadString(fileName As String) As String
            Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
            Dim memoryStream As New MemoryStream()
            blockBlob.DownloadToStream(memoryStream)
            memoryStream.Position = 0                                       ' Resetting Stream Position is REALLY important here. If you leave this out, it’s possible that you won’t actually read the data you uploaded at all.
            Dim reader As New StreamReader(memoryStream)                    ' Convert Stream to readable Data
            Return reader.ReadToEnd
        End Function
        ''' <summary>
        ''' Errors are returned as text with an "Error:" prefix rather than thrown, so callers must
        ''' check the string; a blob that is already missing also lands there.
        ''' </summary>
        Public Function delete(fileName As String) As String
            Try
                Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
                blockBlob.Delete()
                Return "Ok."
            Catch ex As Exception
                Return "Error:" + ex.ToString
            End Try

        End Function

        ''' <summary>
        ''' Returns the raw bytes with no text decoding, which suits binary content such as PDFs
        ''' stored through uploadBytes.
        ''' </summary>
        Function download(fileName As String) As Byte()
            Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
            Dim memoryStream As New MemoryStream()
            blockBlob.DownloadToStream(memoryStream)
            memoryStream.Position = 0                                       ' Resetting Stream Position is REALLY important here. If you leave this out, it’s possible that you won’t actually read the data you uploaded at all.
            Dim reader As New StreamReader(memoryStream)                    ' Convert Stream to readable Data
            Return memoryStream.ToArray
        End Function
        ''' <summary>
        ''' Writes the given content type to the blob's stored properties before downloading, so
        ''' this call changes the blob on the server as well as reading it.
        ''' </summary>
        Function downloadAsSpecifyType(fileName As String, ContentType As String) As Byte()
            Dim sFileName As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
            Dim memoryStream As New MemoryStream()
            sFileName.Properties.ContentType = ContentType
            sFileName.SetProperties()
            sFileName.DownloadToStream(memoryStream)
            memoryStream.Position = 0                                       ' Resetting Stream Position is REALLY important here. If you leave this out, it’s possible that you won’t actually read the data you uploaded at all.
            Dim reader As New StreamReader(memoryStream)                    ' Convert Stream to readable Data
            Return memoryStream.ToArray
        End Function

        ''' <summary>
        ''' The bytes are stored as given, with no encoding step and no content type set.
        ''' </summary>
        Public Sub uploadBytes(fileName As String, Data() As Byte)
            Dim sFileName As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
            Dim memoryStream As New MemoryStream(Data)
            sFileName.UploadFromStream(memoryStream)
        End Sub

        ''' <summary>
        ''' Makes a service request each time it is called; it does not throw when the blob is
        ''' missing.
        ''' </summary>
        Public Function Exists(fileName As String) As Boolean
            Dim sFileName As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
            Return sFileName.Exists


        End Function
        ''' <summary>
        ''' Builds its own account from the name and key it is given, independent of the container
        ''' chosen in the constructor. ListBlobs with default arguments returns only top-level blobs
        ''' and virtual directories, not a flat listing.
        ''' </summary>
        Public Function ListOfBlobs(AccountName As String, AccountKey As String, ContainerName As String) As IEnumerable(Of IListBlobItem)
            Dim storageAccount = CloudStorageAccount.Parse("DefaultEndpointsProtocol=https;AccountName=" + AccountName + ";AccountKey=" + AccountKey)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)
            Return container.ListBlobs()
        End Function


    End Class

    Partial Private Class POS

        ''' <summary>
        ''' The properties have no declared type, so each one holds Object.
        ''' </summary>
        Private Class impuesto
            Public Property nombre
            Public Property porcentaje
            Public Property importe
        End Class

        ''' <summary>
        ''' Attach, Attach2 and alternate are file paths: the Attachment and AlternateView
        ''' constructors used here read the file from disk. A blank userName switches the client to
        ''' the process's default credentials. A port of zero or less keeps the SmtpClient default,
        ''' and any useSSL above zero turns on SSL. Returns "Ok." on success; otherwise it returns
        ''' the exception text, and that includes a Nothing optional string, which throws on Trim.
        ''' </summary>
        Public Shared Function SendEmail(ByVal Server As String, ByVal userName As String, ByVal password As String, ByVal fromAddress As String, ByVal fromAddressName As String, ByVal toAddress As String, ByVal toAddressName As String, ByVal Subject As String, ByVal Body As String, Optional ByVal Attach As String = "", Optional ByVal alternate As String = "", Optional ByVal Attach2 As String = "", Optional ByRef port As Integer = 25, Optional ByRef useSSL As Integer = 0) As String
            Try
                Dim message As MailMessage
                Dim from As New MailAddress(fromAddress, fromAddressName)
                Dim [to] As New MailAddress(toAddress, toAddressName)
                message = New MailMessage(from, [to])
                message.Subject = Subject
                message.IsBodyHtml = True
                message.Body = Body
                If alternate.Trim.Length > 0 Then
                    Dim av As AlternateView = New AlternateView(alternate, "text/html")
                    message.AlternateViews.Add(av)
                End If

                If Attach.Trim.Length > 0 Then
                    Dim at As System.Net.Mail.Attachment = New System.Net.Mail.Attachment(Attach)
                    message.Attachments.Add(at)
                End If
                If Attach2.Trim.Length > 0 Then
                    Dim at2 As System.Net.Mail.Attachment = New System.Net.Mail.Attachment(Attach2)
                    message.Attachments.Add(at2)
                End If

                Dim Send As New SmtpClient(Server)
                Send.UseDefaultCredentials = False
                If userName.Trim().Length > 0 Then
                    Dim Credenciales As New System.Net.NetworkCredential(userName, password)
                    Send.Credentials = Credenciales
                Else
                    Send.UseDefaultCredentials = True
                End If

                If port > 0 Then
                    Send.Port = port
                End If

                If useSSL > 0 Then
                    Send.EnableSsl = True
                End If

                Send.Send(message)
                Send = Nothing
                message.Dispose()
                message = Nothing
                Return "Ok."
            Catch ex As Exception
                Return ex.ToString
            End Try
        End Function

        ''' <summary>
        ''' sLlego records the step reached, so an error string names the stage that failed. Steps
        ''' run in this order: XML blob, then Facturas row, then ComprasCloud row, then UUIDS row. A
        ''' failure does not undo earlier steps.
        ''' </summary>
        Function insertaFactura(rfc As String, serie As String, folio As String, MyTimeStamp As String, uuid As String, pac As String, rfcReceptor As String, nombreReceptor As String, Estado As String, Tipo As String, nTotal As Decimal, nTipoDeCambio As Decimal, sMoneda As String, xml As String) As String
            Dim sLlego As String = ""
            Try
                sLlego = "Almacenando en blob en blob"
                ' The container is named "cfdis-" plus the trimmed, lowercased rfc with "&" turned
                ' into "-". The blob inside it is named from the same rfc text plus "-" plus the
                ' uuid plus ".xml".
                Dim Almacen As storageTool = New storageTool("cfdis-" + rfc.Trim.ToLower.Replace("&", "-"))
                Almacen.upload(rfc.Trim.ToLower.Replace("&", "-") + "-" + uuid + ".xml", xml)
                sLlego = "Almacenando factura en la tabla"
                Dim Factura As Facturas
                ' When a timestamp string is supplied, the overloads that take it are used for
                ' both Facturas and UUIDS. An empty or Nothing timestamp leaves each type to its
                ' own default.
                If Not String.IsNullOrEmpty(MyTimeStamp) Then
                    Factura = New Facturas(rfc, uuid, MyTimeStamp)
                Else
                    Factura = New Facturas(rfc, uuid)
                End If
                Factura.Correo = ""
                Factura.fechaTimbrado = Now
                Factura.Folio = folio
                Factura.Serie = serie
                Factura.PAC = pac
                Factura.rfcReceptor = rfcReceptor
                Factura.NombreReceptor = nombreReceptor
                Factura.Estado = Estado
                Factura.tipo = Tipo
                Factura.insertOrUpdate()
                '--------------------------------tabla compras
                sLlego = "Almacenando la compra"
                Dim Compra As ComprasCloud
                ' The purchase row is keyed on the receiver's rfc, trimmed and upper-cased, so it
                ' can differ in case from the issuer key used above.
                Compra = New ComprasCloud(rfcReceptor.Trim.ToUpper, uuid)
                Compra.insertOrUpdate()
                sLlego = "Almacenando uuid en la tabla"
                Dim uuidsT As UUIDS
                Dim str_total = "0.00"
                Dim str_moneda = "MXN"
                Dim str_factor = "1"

                ' The string variables take the Decimal values through implicit conversion. If
                ' that throws, the defaults "0.00", "MXN" and "1" are kept and the row is written
                ' anyway.
                Try
                    str_total = nTotal
                    str_moneda = sMoneda
                    str_factor = nTipoDeCambio
                Catch ex As Exception

                End Try

                If String.IsNullOrEmpty(MyTimeStamp) Then
                    uuidsT = New UUIDS(uuid, rfc, "", folio, serie, rfcReceptor, nombreReceptor, Now, pac, Estado, str_total, str_moneda, str_factor, Tipo)
                Else
                    uuidsT = New UUIDS(MyTimeStamp, uuid, rfc, "", folio, serie, rfcReceptor, nombreReceptor, Now, pac, Estado, str_total, str_moneda, str_factor, Tipo)
                End If
                uuidsT.insertOrUpdate()
                Return "Ok."
            Catch ex As Exception
                Return "Error: " + sLlego + " " + ex.ToString
            End Try
        End Function

        Public Function insertaEnCompras(rfcReceptor As String, uuid As String) As String
            Dim Compras As New ComprasCloud(rfcReceptor, uuid)
            Try
                Compras.insertOrUpdate()
                Return "Ok."
            Catch ex As Exception
                Return ex.ToString
            End Try
        End Function

        ''' <summary>
        ''' Uploads three blobs for the uuid: the stamped XML, "-datosadicionales.xml" and
        ''' "-Addenda.xml". A Nothing extra is stored as an empty blob. Any upload failure returns
        ''' before the tables are touched.
        ''' </summary>
        Function insertaFacturaCompra(RFC As String, xmlTimbre As String, datosAdicionales As String, Addenda As String,
            sUUID As String, correo As String, fechaTimbrado As Date, serie As String, folio As String, PAC As String, rfcReceptor As String,
            nombreReceptor As String, Estado As String, nombreEmisor As String,
            total As Decimal, moneda As String, tipoDeCambio As Decimal, tipo As String) As String
            Dim Factura As Facturas
            Try
                Try
                    Dim Blob As storageTool = New storageTool("cfdis-" + RFC.Trim.ToLower.Replace("&", "-"))
                    Blob.upload(RFC.Trim.ToLower.Replace("&", "-") + "-" + sUUID + ".xml", xmlTimbre)
                    Blob.upload(RFC.Trim.ToLower.Replace("&", "-") + "-" + sUUID + "-datosadicionales.xml", If(datosAdicionales, ""))
                    Blob.upload(RFC.Trim.ToLower.Replace("&", "-") + "-" + sUUID + "-Addenda.xml", If(Addenda, ""))
                Catch ex As Exception
                    Return "Error al subir al BLOB: " + RFC + " " + sUUID + " " + ex.ToString
                End Try

                Factura = New Facturas(RFC, sUUID)
                Try
                    Factura.Correo = correo
                    Factura.fechaTimbrado = fechaTimbrado
                    Factura.Serie = serie
                    Factura.Folio = folio
                    Factura.PAC = PAC
                    Factura.rfcReceptor = rfcReceptor
                    Factura.NombreReceptor = nombreReceptor
                    Factura.Estado = Estado
                    Factura.insertOrUpdate()
                    ' The UUIDS row is stamped with the current time, while the Facturas row above
                    ' gets the fechaTimbrado passed in.
                    Dim UUIDX As New UUIDS(sUUID, RFC, "", folio, serie, rfcReceptor, nombreReceptor, Now, PAC, Estado, total, moneda, tipoDeCambio, tipo)
                    UUIDX.insertOrUpdate()

                Catch ex As Exception
                    ' Factura.Mensaje is included so that any message the entity set during the
                    ' write appears in the returned error.
                    Return "Error al subir compra a la tabla Facturas: " + Factura.Mensaje + ex.ToString
                End Try
                Return "Ok."
            Catch ex As Exception
                Return ex.ToString
            End Try

        End Function

        ''' <summary>
        ''' Expects a string laid out as yyyy-MM-dd: characters 0–3 give the year, 5–6 the month and
        ''' 8–9 the day. A string shorter than 10 characters throws from Substring. A non-numeric
        ''' part becomes 0, and DateSerial rolls that over instead of failing: a month of 0 gives
        ''' December of the previous year.
        ''' </summary>
        Function getDateFromSQLiteString(sDate As String) As Date
            Dim nYear = Val2(sDate.Substring(0, 4))
            Dim nMonth = Val2(sDate.Substring(5, 2))
            Dim nDay = Val2(sDate.Substring(8, 2))
            Dim dDate = DateSerial(nYear, nMonth, nDay)
            Return dDate
        End Function
        ''' <summary>
        ''' A String argument binds to the String overload below, which returns Decimal; this Object
        ''' version is used only for arguments typed otherwise.
        ''' </summary>
        Function Val2(ByVal s As Object) As Integer
            Try
                Val2 = Integer.Parse(s)
            Catch ex As Exception
                Val2 = 0
            End Try
            Return Val2
        End Function
        Function Val2(ByVal s As String) As Decimal
            Try
                Val2 = Decimal.Parse(s)
            Catch ex As Exception
                Val2 = 0
            End Try
            Return Val2
        End Function

        ''' <summary>
        ''' The code goes through Int32 first, so leading zeros are dropped before the comparison:
        ''' "01000" is matched as '1000'. Text that is not numeric searches for 0. Each SubLocality
        ''' is followed by ";", including the last one, and no rows returns an empty string.
        ''' </summary>
        Public Function ColoniasDeCodigoPOSTAL(codigopostal As String) As String
            Dim nCodigoPostal As Integer
            Try
                nCodigoPostal = Convert.ToInt32(codigopostal)
            Catch ex As Exception
                nCodigoPostal = 0
            End Try
            Dim dt As DataTable
            dt = CreaDataTable("SELECT * FROM PostCodes WHERE PostalCode = '" + nCodigoPostal.ToString + "'", "Data Source=sqlserver.example;Initial Catalog=CodigposPostales;Persist Security Info=True;User ID=dbuser;Password=<DB_PASSWORD>")
            If dt.Rows.Count = 0 Then
                Return ""
            End If
            Dim SubLocality = ""
            For Each R As DataRow In dt.Rows
                SubLocality += R("SubLocality") & ";"
            Next
            Return SubLocality
        End Function

        Public Function latitudLongitud(codigopostal As String, SubLocality As String) As String
            Dim nCodigoPostal As Integer
            Try
                nCodigoPostal = Convert.ToInt32(codigopostal)
            Catch ex As Exception
                nCodigoPostal = 0
            End Try
            Dim dt As DataTable
            ' Single quotes in SubLocality are doubled so the literal stays inside its quotes. The
            ' query is limited to country 'MX'.
            dt = CreaDataTable("SELECT * FROM PostCodes WHERE country = 'MX' AND PostalCode = '" + nCodigoPostal.ToString + "' AND SubLocality = '" + If(SubLocality, "").Replace("'", "''") + "'", "Data Source=sqlserver.example;Initial Catalog=CodigposPostales;Persist Security Info=True;User ID=dbuser;Password=<DB_PASSWORD>")
            If dt.Rows.Count = 0 Then
                Return ""
            End If
            Dim Latitud = ""
            For Each R As DataRow In dt.Rows
                Latitud += R("latitude") & "," & R("longitude") & ";"
            Next
            ' Pairs come out as "lat,lon" joined by ";", and the final ";" is cut off. For two
            ' rows the result is "lat1,lon1;lat2,lon2".
            Return Latitud.Substring(0, Latitud.Length - 1)
        End Function

        Public Function uuidSerieFolio(rfc As String, Serie As String, Folio As String) As String
            Dim t As New seriesfolios
            Try
                ' The RowKey is Serie and Folio trimmed and concatenated, so Serie "A " with Folio
                ' " 15" looks up "A15". Whatever text obtenerseriesfolios returns is passed
                ' straight back.
                Return t.obtenerseriesfolios(TableQuery.CombineFilters(TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, rfc), TableOperators.And, TableQuery.GenerateFilterCondition("RowKey", QueryComparisons.Equal, Serie.Trim + Folio.Trim)), "")
            Catch ex As Exception
                Return "Error: uuidSerieFolio: " + ex.ToString
            End Try
        End Function

        Public Function uuidPorSerieFolio(rfc As String, Serie As String, Folio As String) As String
            Dim t As New seriesfolios
            Try
                ' The same lookup as uuidSerieFolio, but the result is parsed as XML; text that is
                ' not XML lands in the Catch.
                Dim re = t.obtenerseriesfolios(TableQuery.CombineFilters(TableQuery.GenerateFilterCondition("PartitionKey", QueryComparisons.Equal, rfc), TableOperators.And, TableQuery.GenerateFilterCondition("RowKey", QueryComparisons.Equal, Serie.Trim + Folio.Trim)), "")

                Dim xmlDocument = New XmlDocument
                xmlDocument.LoadXml(re)

                ' The first factura element under seriesfolios wins; its uuid attribute is
                ' returned after an "Ok." prefix. With no element, an empty string comes back.
                For Each NodoFacturas As XmlNode In xmlDocument.SelectNodes("seriesfolios/factura")
                    If NodoFacturas.Name = "factura" Then
                        Return "Ok." + NodoFacturas.Attributes("uuid").InnerText
                    End If
                Next

                Return ""
            Catch ex As Exception
                Return "Error: uuidSerieFolio: " + ex.ToString
            End Try

        End Function

        ''' <summary>
        ''' Fill opens and closes the connection itself. Only the first result set is returned, and
        ''' a statement that yields no result set makes Tables(0) throw.
        ''' </summary>
        Function CreaDataTable(ByVal sSQL As String, ByVal strConn As String) As DataTable
            Dim dtrAdapter As SqlClient.SqlDataAdapter
            Dim dtsContainer As DataSet

            dtrAdapter = New SqlClient.SqlDataAdapter(sSQL, strConn)
            dtsContainer = New DataSet()

            dtrAdapter.Fill(dtsContainer)
            Return dtsContainer.Tables(0)
        End Function
        Public Function getUpgrades(filtro As String) As String
            Dim Upgrade = New upgrades
            Return Upgrade.getUpgrades(filtro)
        End Function

        ''' <summary>
        ''' Random.Next returns values from Min up to Max - 1, and throws when Min is greater than
        ''' Max.
        ''' </summary>
        Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer
            Dim Generator As System.Random = New System.Random()
            Return Generator.Next(Min, Max)
        End Function

    End Class


End Class
