Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Collections.Generic
Imports System.Linq
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Newtonsoft.Json
Public Class prodscloud

#Region "Propiedades expuestas del API"
    ''' <summary>
    ''' Each public property is staged input for insertProduct, which copies it onto the prods
    ''' entity it saves, so callers set these before calling it. Text fields default to empty
    ''' strings and numeric fields to zero.
    ''' </summary>
    Public Property descripcion As String = ""
    Public Property linea As String = ""
    Public Property lineaDescripcion As String = ""
    Public Property marca As String = ""
    Public Property marcaDescripcion As String = ""
    Public Property precio1 As Decimal = 0.00
    Public Property precio2 As Decimal = 0.00
    Public Property precio3 As Decimal = 0.00
    Public Property precio4 As Decimal = 0.00
    Public Property precio5 As Decimal = 0.00
    Public Property precio6 As Decimal = 0.00
    Public Property precio7 As Decimal = 0.00
    Public Property precio8 As Decimal = 0.00
    Public Property precio9 As Decimal = 0.00
    Public Property precio10 As Decimal = 0.00
    Public Property WebPrice As Decimal = 0.00
    Public Property ubicacion As String = ""
    Public Property familia As String = ""
    Public Property subfamilia As String = ""
    Public Property subfam1 As String = ""
    Public Property subfam2 As String = ""
    Public Property costo As Decimal = 0.00
    Public Property costo_u As Decimal = 0.00
    Public Property unidad As String = ""
    Public Property impuestos As String = ""
    Public Property minimo As Decimal = 0.00
    Public Property maximo As Decimal = 0.00
    Public Property observ As String = ""
    Public Property kit As String = ""
    Public Property serie As String = ""
    Public Property lote As String = ""
    Public Property invent As String = ""
    Public Property imagen As String = ""
    Public Property paraventa As String = ""
    Public Property url As String = ""
    Public Property usuario As String = ""
    Public Property usufecha As String = ""
    Public Property usuhora As String = ""
    Public Property granel As String = ""
    Public Property bajocosto As String = ""
    Public Property bloqueado As String = ""
    Public Property u1 As Decimal = 0.00
    Public Property u2 As Decimal = 0.00
    Public Property u3 As Decimal = 0.00
    Public Property u4 As Decimal = 0.00
    Public Property u5 As Decimal = 0.00
    Public Property u6 As Decimal = 0.00
    Public Property u7 As Decimal = 0.00
    Public Property u8 As Decimal = 0.00
    Public Property u9 As Decimal = 0.00
    Public Property u10 As Decimal = 0.00
    Public Property modificaprecio As String = ""
    Public Property fraccionario As String = ""
    Public Property c2 As Decimal = 0.00
    Public Property c3 As Decimal = 0.00
    Public Property c4 As Decimal = 0.00
    Public Property c5 As Decimal = 0.00
    Public Property c6 As Decimal = 0.00
    Public Property c7 As Decimal = 0.00
    Public Property c8 As Decimal = 0.00
    Public Property c9 As Decimal = 0.00
    Public Property c10 As Decimal = 0.00
    Public Property modelo As String = ""
    Public Property talla As String = ""
    Public Property color As String = ""
    Public Property autor As String = ""
    Public Property tema As String = ""
    Public Property editorial As String = ""
    Public Property fabricante As String = ""
    Public Property fabricanteNombre As String = ""
    Public Property guid As String = ""
    Public Property claveprodser As String = ""
    Public Property claveunidad As String = ""
    Public Property forwebmi As String = ""
    ''' <summary>
    ''' Supplies the authorization check and the account name that keys every table record, the
    ''' storage connection and the HTML container name.
    ''' </summary>
    Public GalviRen As SolbeTra
    ''' <summary>
    ''' Set to "Ok." by the constructor and replaced by an error text when authorization fails or
    ''' insertProduct throws. insertProduct reads it to decide whether to go on.
    ''' </summary>
    Public message As String = ""

#End Region

    ''' <summary>
    ''' Checks authorization once and records the result in message instead of throwing, so callers
    ''' must inspect message or each method's return value.
    ''' </summary>
    Public Sub New(GalviRen As SolbeTra)
        Me.GalviRen = GalviRen
        message = "Ok."
        If GalviRen.authorizedAccess() = False Then
            message = "Error: You can not enter this application you need to enter your cydaro credentials"
        End If

    End Sub

    ''' <summary>
    ''' Each step runs in order: authorization, the message gate, copying the staged properties and
    ''' arguments onto a prods entity, saving it, writing two download records and uploading the
    ''' HTML page. Every exception is caught and returned as text. A failure at a later step leaves
    ''' the writes already done in place, so the product can be saved while the call reports an
    ''' error.
    ''' </summary>
    Public Function insertProduct(sku As String, description As String, skuinfo As String, precio As Decimal, precioWeb As Decimal, webenabled As Boolean, htmlWeb As String, moneda As String) As String
        Dim gf As New GlobalFunctions
        Try
            If GalviRen.authorizedAccess() = False Then
                Return "Error: You can not enter this application, you need to enter your cydaro credentials"
            End If
            ' Lets the call go on when message is "Ok." or holds an earlier insert failure. That
            ' way one failed insert does not block later inserts on the same instance, while any
            ' other stored message is returned as is.
            If Not (message = "Ok.") AndAlso Not message.StartsWith("Error: The sku could not be inserted: ") Then
                Return message
            End If
            ' The normalized sku (" ab1 " becomes "AB1") keys the product, both download records
            ' and the blob name. A null sku throws here and comes back as an insert error.
            sku = sku.Trim.ToUpper
            Dim p As New prods(GalviRen, sku)

            p.precio1 = precio

            p.linea = linea
            p.marca = marca
            p.fabricante = fabricante
            p.impuestos = impuestos

            ' Empty linea, marca and fabricante fall back to "SYS", and empty impuestos falls back
            ' to "SYS:0,1", so the saved product never carries blanks in these fields.
            If String.IsNullOrEmpty(linea) Then
                p.linea = "SYS"
            End If

            If String.IsNullOrEmpty(marca) Then
                p.marca = "SYS"
            End If

            If String.IsNullOrEmpty(fabricante) Then
                p.fabricante = "SYS"
            End If

            If String.IsNullOrEmpty(impuestos) Then
                p.impuestos = "SYS:0,1"
            End If


            p.descripcion = description
            p.lineaDescripcion = lineaDescripcion
            p.marcaDescripcion = marcaDescripcion
            ' Every price, cost, minimum, maximum, u and c value passes through gf.Val2 and then
            ' gf.FormatoDecimal before it is stored. The web price is copied exactly as given.
            p.precio1 = gf.FormatoDecimal(gf.Val2(precio))
            p.precio2 = gf.FormatoDecimal(gf.Val2(precio2))
            p.precio3 = gf.FormatoDecimal(gf.Val2(precio3))
            p.precio4 = gf.FormatoDecimal(gf.Val2(precio4))
            p.precio5 = gf.FormatoDecimal(gf.Val2(precio5))
            p.precio6 = gf.FormatoDecimal(gf.Val2(precio6))
            p.precio7 = gf.FormatoDecimal(gf.Val2(precio7))
            p.precio8 = gf.FormatoDecimal(gf.Val2(precio8))
            p.precio9 = gf.FormatoDecimal(gf.Val2(precio9))
            p.precio10 = gf.FormatoDecimal(gf.Val2(precio10))
            p.ubicacion = ubicacion
            p.familia = familia
            p.subfamilia = subfamilia
            p.subfam1 = subfam1
            p.subfam2 = subfam2
            p.costo = gf.FormatoDecimal(gf.Val2(costo))
            p.costo_u = gf.FormatoDecimal(gf.Val2(costo_u))
            p.unidad = unidad
            ' Only a non-empty impuestos overwrites the value, so the default chosen above is not
            ' cleared.
            If Not String.IsNullOrEmpty(impuestos) Then p.impuestos = impuestos
            p.minimo = gf.FormatoDecimal(gf.Val2(minimo))
            p.maximo = gf.FormatoDecimal(gf.Val2(maximo))
            p.observ = observ
            p.kit = kit
            p.serie = serie
            p.lote = lote
            p.invent = invent
            p.imagen = imagen
            p.paraventa = paraventa
            p.url = url
            p.usuario = usuario
            p.usufecha = usufecha
            p.usuhora = usuhora
            p.granel = granel
            p.bajocosto = bajocosto
            p.bloqueado = bloqueado
            p.u1 = gf.FormatoDecimal(gf.Val2(u1))
            p.u2 = gf.FormatoDecimal(gf.Val2(u2))
            p.u3 = gf.FormatoDecimal(gf.Val2(u3))
            p.u4 = gf.FormatoDecimal(gf.Val2(u4))
            p.u5 = gf.FormatoDecimal(gf.Val2(u5))
            p.u6 = gf.FormatoDecimal(gf.Val2(u6))
            p.u7 = gf.FormatoDecimal(gf.Val2(u7))
            p.u8 = gf.FormatoDecimal(gf.Val2(u8))
            p.u9 = gf.FormatoDecimal(gf.Val2(u9))
            p.u10 = gf.FormatoDecimal(gf.Val2(u10))
            p.modificaprecio = modificaprecio
            p.fraccionario = fraccionario
            p.c2 = gf.FormatoDecimal(gf.Val2(c2))
            p.c3 = gf.FormatoDecimal(gf.Val2(c3))
            p.c4 = gf.FormatoDecimal(gf.Val2(c4))
            p.c5 = gf.FormatoDecimal(gf.Val2(c5))
            p.c6 = gf.FormatoDecimal(gf.Val2(c6))
            p.c7 = gf.FormatoDecimal(gf.Val2(c7))
            p.c8 = gf.FormatoDecimal(gf.Val2(c8))
            p.c9 = gf.FormatoDecimal(gf.Val2(c9))
            p.c10 = gf.FormatoDecimal(gf.Val2(c10))
            p.modelo = modelo
            p.talla = talla
            p.color = color
            p.autor = autor
            p.tema = tema
            p.editorial = editorial
            p.fabricanteNombre = fabricanteNombre
            p.guid = guid
            p.claveprodser = claveprodser
            p.claveunidad = claveunidad
            ' The web price and the web info come from the arguments, not from the staged
            ' properties.
            p.WebPrice = precioWeb
            p.WebInfo = skuinfo

            ' The web-enabled flag is stored as the text "1" or "0".
            If webenabled = True Then
                p.webmi = "1"
            Else
                p.webmi = "0"
            End If

            ' The product is saved before the download records are built because those records
            ' copy its PartitionKey and RowKey.
            p.insertOrUpdate()

            ' One record per change, keyed by account and a timestamp plus the sku, pointing back
            ' at the product row.
            Dim d As New downloadprods(GalviRen.getAccount(), sku.Trim.ToUpper)
            d.prodsRowKey = p.RowKey
            d.insertar()


            ' A second record of the same kind that also carries the product's partition key.
            ' eliminaSku writes this same kind of record with eliminar set.
            Dim dg As New downloadprodsgeneral(GalviRen.getAccount(), sku.Trim.ToUpper)
            dg.prodsPartitionKey = p.PartitionKey
            dg.prodsRowKey = p.RowKey
            dg.insertar()

            ' Blob container names must be lowercase, hence ToLower: an account " Ab1" gives the
            ' container "001skus-ab1".
            Dim sT As New storageTool(GalviRen.getAccount(), "001skus-" & GalviRen.getAccount().Trim.ToLower())
            ' Uploading a block blob replaces any existing blob with the same name, so
            ' re-inserting a sku overwrites its page "SKU.html".
            sT.upload(sku.Trim.ToUpper & ".html", htmlWeb)

            Return "Ok."
        Catch ex As Exception
            ' The stored message keeps the full exception text, including the stack trace, while
            ' the caller receives only ex.Message. The shared prefix lets the gate above pass on
            ' the next call.
            message = "Error: The sku could not be inserted: " & ex.ToString
            Return "Error: The sku could not be inserted: " & ex.Message
        End Try
    End Function


    ''' <summary>
    ''' No return type is declared, so the result is an Object, although every path returns a
    ''' string. The base sku must already exist, since getProd must leave Mensaje as "Ok.". The
    ''' lookup uses sku as passed, while articulo stores it trimmed and uppercased.
    ''' </summary>
    Public Function insertSku2Add(sku As String, sku2 As String, equivalence As Decimal, description As String, description2 As String, saleprice As Decimal, user As String, userdate As String, usertime As String)
        Dim gf As New GlobalFunctions
        Try
            If GalviRen.authorizedAccess() = False Then
                Return "Error: You can not enter this application you need to enter your cydaro credentials"
            End If
            Dim p As New prods(GalviRen, sku)
            p.getProd()
            If Not (p.Mensaje = "Ok.") Then
                Return "Error: Sku not found"
            End If
            ' The key joins the product RowKey and the normalized second sku: RowKey "R1" with
            ' sku2 " b2" gives "R1===B2". Calling again with the same pair therefore targets the
            ' same record.
            Dim k As New clavesadd(GalviRen, p.RowKey & "===" & sku2.Trim.ToUpper)
            k.articulo = sku.Trim.ToUpper
            k.cantidad = gf.FormatoDecimal(gf.Val2(equivalence))
            k.dato1 = description
            k.dato2 = description2
            k.precio = gf.FormatoDecimal(gf.Val2(saleprice))
            k.usuario = user
            k.usufecha = userdate
            k.usuhora = usertime
            k.insertOrUpdate()

            Return "Ok."

        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Deletes softly: the product is marked bloqueado = "1" and saved, not removed. A general
    ''' download record flagged eliminar = "1" is then queued. Errors return ex.ToString, which
    ''' includes the stack trace.
    ''' </summary>
    Public Function eliminaSku(sku As String) As String

        Try
            If GalviRen.authorizedAccess() = False Then
                Return "Error: You can not enter this application you need to enter your cydaro credentials"
            End If

            Dim p As New prods(GalviRen, sku)
            p.getProd()
            If Not (p.Mensaje = "Ok.") Then
                Return "Error: Sku not found"
            End If
            p.bloqueado = "1"

            p.insertOrUpdate()


            Dim dg As New downloadprodsgeneral(GalviRen.getAccount(), sku.Trim.ToUpper)
            dg.prodsPartitionKey = p.PartitionKey
            dg.prodsRowKey = p.RowKey
            dg.eliminar = "1"
            dg.insertar()


            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Table entity for the "downloadprods" table. An instance built with the account and sku
    ''' constructor also holds its own table connection, which insertar and getItem use.
    ''' </summary>
    Private Class downloadprods
        Inherits TableEntity
        Private storageAccount As CloudStorageAccount
        Public Mensaje As String
        Public ContinuationTocken As TableContinuationToken = Nothing
        Public Property prodsRowKey As String = ""
        Private Table As CloudTable
        Private tableClient As CloudTableClient
        Public Sub New(cuenta As String, GUID As String)
            Me.PartitionKey = cuenta.Trim.ToUpper
            ' The fixed-width UTC timestamp with seven fractional digits sorts as text in time
            ' order, so records within an account partition list chronologically. The sku suffix
            ' separates different skus written in the same tick.
            Me.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.Trim.ToUpper
            ' The connection string comes from gf.keyString for this account. The same call
            ' appears in storageTool.
            Dim keyS As String = gf.keyString(cuenta, "3284388892433223434", "ventas1")
            storageAccount = CloudStorageAccount.Parse(keyS)
            tableClient = storageAccount.CreateCloudTableClient
            Table = tableClient.GetTableReference("downloadprods")
            ' Runs on every construction, which costs one service round trip per record written.
            Table.CreateIfNotExists()
        End Sub
        ''' <summary>
        ''' Needed so that query and retrieve results can be turned back into downloadprods objects.
        ''' Objects made this way have no table connection, so calling insertar or getItem on them
        ''' throws.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub insertar()
            ' Insert fails with a conflict if the same PartitionKey and RowKey already exist,
            ' which the timestamp-based RowKey makes unlikely.
            Dim insertOperation As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insertOperation)
        End Sub

        ''' <summary>
        ''' Reloads the row matching the current keys. On a hit it copies the fields back and sets
        ''' Mensaje to "Ok.", otherwise it sets Mensaje to the not-found text and leaves the fields
        ''' unchanged.
        ''' </summary>
        Public Sub getItem()
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of downloadprods)(Me.PartitionKey, Me.RowKey)

            Dim getSingleCustomerResult As TableResult = Table.Execute(retrieveOperation)

            If (getSingleCustomerResult.Result IsNot Nothing) Then

                Me.PartitionKey = CType(getSingleCustomerResult.Result, downloadprods).PartitionKey
                Me.RowKey = CType(getSingleCustomerResult.Result, downloadprods).RowKey
                Me.prodsRowKey = CType(getSingleCustomerResult.Result, downloadprods).prodsRowKey

                Mensaje = "Ok."

            Else

                Mensaje = "No se encontro pedido"
                Return

            End If


        End Sub

        ''' <summary>
        ''' Returns Nothing unless the key matches the literal. Otherwise it runs one segment of the
        ''' filter query, with filtro taken as a raw filter string. The continuation token is kept
        ''' on the instance, so repeated calls page forward until the token comes back as Nothing.
        ''' </summary>
        Public Function obtenerProds(key As String, filtro As String) As List(Of downloadprods)
            If key <> "YOUR_ACCESS_KEY" Then
                Return Nothing
            End If
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient
            Dim cuentasQuery As TableQuery(Of downloadprods) = New TableQuery(Of downloadprods)().Where(filtro)
            Table = tableClient.GetTableReference("downloadprods")

            Dim i As Integer = 0
            Dim cad As String = ""
            Dim prods As TableQuerySegment(Of downloadprods) = Table.ExecuteQuerySegmented(cuentasQuery, ContinuationTocken)
            ContinuationTocken = prods.ContinuationToken
            Return prods.Results
        End Function

    End Class
    ''' <summary>
    ''' Wraps one blob container of the account's storage, creating it if it does not exist.
    ''' </summary>
    Private Class storageTool
        Private storageAccount As CloudStorageAccount
        Private Blob As CloudBlobContainer
        Public Sub New(account As String, ContainerName As String)
            Dim keyS As String = gf.keyString(account, "3284388892433223434", "ventas1")
            storageAccount = CloudStorageAccount.Parse(keyS)
            Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
            Blob = blobClient.GetContainerReference(ContainerName)
            Blob.CreateIfNotExists

            ' Blob-level public access lets anyone read an individual blob by its URL but not list
            ' the container. It is applied every time an instance is constructed.
            Dim bp As New BlobContainerPermissions
            bp.PublicAccess = BlobContainerPublicAccessType.Blob
            Blob.SetPermissions(bp)

        End Sub

        Public Sub upload(fileName As String, Data As String)
            Dim blockBlob As CloudBlockBlob
            blockBlob = Blob.GetBlockBlobReference(fileName)
            ' The string is stored as UTF-8 bytes, and downloadString reads it back through a
            ' StreamReader.
            Dim stream As New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(Data))
            blockBlob.UploadFromStream(stream)
        End Sub
        Public Function downloadString(fileName As String) As String
            Dim blockBlob As CloudBlockBlob
            blockBlob = Blob.GetBlockBlobReference(fileName)

            Dim stream As New IO.MemoryStream
            blockBlob.DownloadToStream(stream)
            ' Rewinds after the download. Without this, reading would start at the end and return
            ' an empty string.
            stream.Position = 0
            Dim SR As New System.IO.StreamReader(stream)
            Return SR.ReadToEnd

        End Function



        ''' <summary>
        ''' ToArray returns the whole buffer no matter where Position is.
        ''' </summary>
        Public Function download(fileName As String) As Byte()
            Dim blockBlob As CloudBlockBlob
            blockBlob = Blob.GetBlockBlobReference(fileName)

            Dim stream As New IO.MemoryStream
            blockBlob.DownloadToStream(stream)
            stream.Position = 0
            Dim SR As New System.IO.StreamReader(stream)
            Return stream.ToArray

        End Function


        Public Sub uploadBytes(fileName As String, Data() As Byte)
            Dim blockBlob As CloudBlockBlob
            blockBlob = Blob.GetBlockBlobReference(fileName)
            Dim stream As New IO.MemoryStream(Data)
            blockBlob.UploadFromStream(stream)
        End Sub
        ''' <summary>
        ''' Makes a service request to check whether the blob exists.
        ''' </summary>
        Public Function Exists(fileName As String) As Boolean
            Dim blockBlob As CloudBlockBlob
            blockBlob = Blob.GetBlockBlobReference(fileName)
            Return blockBlob.Exists()
        End Function
        ''' <summary>
        ''' Builds its own connection from the given name and key instead of the instance's account.
        ''' With flat listing off, only top-level blobs and virtual directories are returned.
        ''' Requests are made while the result is enumerated.
        ''' </summary>
        Public Function ListOfBlobs(AccountName As String, AccountKey As String, ContainerName As String) As IEnumerable(Of IListBlobItem)
            Dim CloudStorageAccount As CloudStorageAccount = CloudStorageAccount.Parse("DefaultEndpointsProtocol=https;AccountName=" & AccountName & ";AccountKey=" & AccountKey)
            Dim BlobClient As CloudBlobClient = CloudStorageAccount.CreateCloudBlobClient()

            Dim BlobContainer As CloudBlobContainer = BlobClient.GetContainerReference(ContainerName)

            Return BlobContainer.ListBlobs(Nothing, False, Nothing)


        End Function
    End Class


End Class
