Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mime.MediaTypeNames
Imports System.Web.UI
Imports System.Xml
Imports System.Xml.Serialization
Imports CFDI33
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Newtonsoft.Json
Partial Public Class SolbeTra
    Partial Private Class MyCopyLicences
        Inherits TableEntity
        ''' <summary>
        ''' Each of the three instances holding the connection is created per entity; because
        ''' TableQuery(Of MyCopyLicences) needs a parameterless constructor, every row a query
        ''' returns also runs New() and parses the connection setting again.
        ''' </summary>
        Private storageAccount As CloudStorageAccount
        Private Table As CloudTable
        Private tableClient As CloudTableClient
        ''' <summary>
        ''' Shared paging cursor for countLicences and deleteLicences. It is Nothing after
        ''' construction, and those loops leave it holding the last non-null token they saw, so a
        ''' second call on the same instance starts from that point rather than from the first page.
        ''' </summary>
        Public ContinuationTocken As TableContinuationToken
        ''' <summary>
        ''' Outcome text set by obtenerLicencia: "Ok." when the row exists, otherwise the not-found
        ''' message. It is not touched by the write methods.
        ''' </summary>
        Public Mensaje As String
        Public Property name As String
        Public Sub New(Account As String, IdFenriBex As String, name As String)
            ' Chaining to New() first is required so tableClient exists before GetTableReference
            ' is called; otherwise tableClient is Nothing on the next lines.
            Me.New()
            Me.PartitionKey = Account
            Me.RowKey = IdFenriBex
            Me.name = name
            ' Only this constructor binds Table. An instance made with New() has Table set only
            ' after insertOrUpdate, countLicences or deleteLicences runs, so obtenerLicencia,
            ' insertar, update and delete need one of those first.
            Table = tableClient.GetTableReference("mycopylicences")
            Table.CreateIfNotExists()
        End Sub
        Public Sub New()
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
            ContinuationTocken = Nothing
        End Sub
        Public Sub obtenerLicencia()
            ' Point lookup by PartitionKey and RowKey. A missing row yields a Result of Nothing
            ' rather than an exception, which is what the branch below relies on.
            Dim retrievedResult As TableResult = Table.Execute(TableOperation.Retrieve(Of MyCopyLicences)(Me.PartitionKey, Me.RowKey))
            If Not retrievedResult.Result Is Nothing Then
                ' Only name is copied back into this instance; keys and other state stay as they
                ' were.
                Me.name = CType(retrievedResult.Result, MyCopyLicences).name
                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro licencia"
            End If
        End Sub
        Public Sub insertar()
            ' A plain Insert fails with a conflict if an entity with the same PartitionKey and
            ' RowKey already exists; insertOrUpdate avoids that by checking first.
            Table.Execute(TableOperation.Insert(Me))
        End Sub
        Public Sub update()
            ' An ETag of "*" makes the Replace unconditional, so any stored version is overwritten
            ' regardless of concurrent changes; Replace still fails if the row does not exist.
            Me.ETag = "*"
            Table.Execute(TableOperation.Replace(Me))
        End Sub
        Public Sub delete()
            ' The wildcard ETag lets Delete proceed without having read the entity first.
            Me.ETag = "*"
            Table.Execute(TableOperation.Delete(Me))
        End Sub

        Public Sub insertOrUpdate()
            ' Rebinds Table so the method works on instances built with the parameterless
            ' constructor.
            Table = tableClient.GetTableReference("mycopylicences")

            ' Takes two round trips, a retrieve and then either Replace or Insert, chosen by
            ' whether the keys already exist.
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of MyCopyLicences)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If Not retrievedResult.Result Is Nothing Then

                update()
                Return
            End If
            insertar()
        End Sub
        ''' <summary>
        ''' Counts every entity whose PartitionKey equals Account by walking all result pages. For
        ''' example, 1,200 rows returned as pages of 1,000 and 200 give 1,000 + 200 = 1,200.
        ''' </summary>
        Public Function countLicences(Account As String) As Integer
            ' This local client shadows the field of the same name; the query below uses it rather
            ' than the constructor's client.
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()

            Dim Total As Integer = 0
            ' Single quotes are doubled because the filter is an OData string literal. For
            ' example, O'Brien becomes O''Brien inside the quotes.
            Dim query As TableQuery(Of MyCopyLicences) = New TableQuery(Of MyCopyLicences)().Where("PartitionKey eq '" & Replace(Account, "'", "''") & "'")

            Table = tableClient.GetTableReference("mycopylicences")

            While True
                Dim queryResult As TableQuerySegment(Of MyCopyLicences) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
                For Each entity As MyCopyLicences In queryResult.Results
                    Total += 1

                Next
                ' A non-null token means the service has more rows. Storing it in the field feeds
                ' it to the next ExecuteQuerySegmented call, and Nothing ends the loop.
                If queryResult.ContinuationToken IsNot Nothing Then
                    ContinuationTocken = queryResult.ContinuationToken
                Else
                    Exit While
                End If
            End While
            Return Total

        End Function

        ''' <summary>
        ''' Matches Account against RowKey within the fixed 'Licencias' partition, not against
        ''' PartitionKey as countLicences does. Any exception is turned into an "Error: " string
        ''' instead of propagating.
        ''' </summary>
        Public Function deleteLicences(Account As String) As String
            Try
                Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()

                Dim query As TableQuery(Of MyCopyLicences) = New TableQuery(Of MyCopyLicences)().Where("PartitionKey eq 'Licencias' and RowKey eq '" & Replace(Account, "'", "''") & "'")
                Table = tableClient.GetTableReference("mycopylicences")

                While True
                    Dim queryResult As TableQuerySegment(Of MyCopyLicences) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
                    For Each entity As MyCopyLicences In queryResult.Results
                        ' Each entity here was materialized by the query through the parameterless
                        ' constructor.
                        entity.delete()
                        ' Exit While inside the For Each leaves both loops after the first entity,
                        ' so at most one row is acted on per call.
                        Exit While
                    Next
                    If queryResult.ContinuationToken IsNot Nothing Then
                        ContinuationTocken = queryResult.ContinuationToken
                    Else
                        Exit While
                    End If
                End While
                ' "Ok." is returned whether or not any row matched.
                Return "Ok."
            Catch ex As Exception
                Return "Error: " & ex.Message
            End Try

        End Function
    End Class

    ''' <summary>
    ''' Table entity with the same create, read, write and delete pattern as MyCopyLicences, bound
    ''' to the licenciassolberix table and carrying the extra Licencia, ultimaConexion and
    ''' myproperties columns.
    ''' </summary>
    Private Class licenciassolberix
        Inherits TableEntity
        Private storageAccount As CloudStorageAccount
        Public Mensaje As String
        Private Table As CloudTable
        Private tableClient As CloudTableClient
        Public ContinuationTocken As TableContinuationToken
        Public Property name As String
        Public Property Licencia As String
        Public Property ultimaConexion As String
        Public Property myproperties As String
        ''' <summary>
        ''' Unlike MyCopyLicences, this constructor repeats the setup inline instead of chaining to
        ''' New(), then binds Table and creates the table if needed.
        ''' </summary>
        Public Sub New(Account As String, IdFenriBex As String, name As String)
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
            ContinuationTocken = Nothing
            Me.PartitionKey = Account
            Me.RowKey = IdFenriBex
            Me.name = name


            Table = tableClient.GetTableReference("licenciassolberix")
            Table.CreateIfNotExists()
        End Sub
        ''' <summary>
        ''' Also used by TableQuery when it materializes rows; Table stays Nothing here until
        ''' insertOrUpdate, obtieneLicencia or getDevicesOnDatabase assigns it.
        ''' </summary>
        Public Sub New()
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()


            ContinuationTocken = Nothing
        End Sub
        Public Sub obtenerLicencia()

            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of licenciassolberix)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If Not retrievedResult.Result Is Nothing Then
                ' All four data properties are copied from the stored row, so values set on this
                ' instance before the call are overwritten.
                Me.name = CType(retrievedResult.Result, licenciassolberix).name
                Me.Licencia = CType(retrievedResult.Result, licenciassolberix).Licencia
                Me.ultimaConexion = CType(retrievedResult.Result, licenciassolberix).ultimaConexion
                Me.myproperties = CType(retrievedResult.Result, licenciassolberix).myproperties
                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro licencia"

            End If
        End Sub
        Public Sub insertar()
            Dim insMenu As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insMenu)
        End Sub
        Public Sub update()
            Me.ETag = "*"
            Dim updMenu As TableOperation = TableOperation.Replace(Me)
            Table.Execute(updMenu)
        End Sub
        Public Sub delete()
            Me.ETag = "*"
            Dim delMenu As TableOperation = TableOperation.Delete(Me)
            Table.Execute(delMenu)
        End Sub
        Public Sub insertOrUpdate()

            Table = tableClient.GetTableReference("licenciassolberix")

            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of licenciassolberix)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If Not retrievedResult.Result Is Nothing Then

                update()
                Return
            End If
            insertar()
        End Sub
        ''' <summary>
        ''' Returns the first entity of only the first result page, or Nothing when that page is
        ''' empty. It does not follow continuation tokens, and it starts from whatever token the
        ''' field currently holds.
        ''' </summary>
        Public Function obtieneLicencia(Account As String) As licenciassolberix
            ' Mensaje is cleared here but not set again on any path.
            Mensaje = ""
            ' Same shape as the deleteLicences filter: fixed 'Licencias' partition, with Account
            ' matched against RowKey.
            Dim filter As String = "PartitionKey eq 'Licencias' and RowKey eq '" & Replace(Account, "'", "''") & "'"
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()

            Dim query As TableQuery(Of licenciassolberix) = New TableQuery(Of licenciassolberix)().Where(filter)
            Table = tableClient.GetTableReference("licenciassolberix")

            Dim NumEntities As Integer = 0, msg As String = ""
            Dim queryResult As TableQuerySegment(Of licenciassolberix) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
            For Each entity As licenciassolberix In queryResult.Results
                Return entity
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Prefix search on RowKey within the Account partition. For example, iddispositivo " ab12
        ''' " becomes "AB12", and the range is RowKey &gt;= "AB12" and &lt; "AB12" padded with 'z'
        ''' to 50 characters.
        ''' </summary>
        Public Function getDevicesOnDatabase(Account As String, iddispositivo As String) As List(Of licenciassolberix)
            ' The ID is trimmed and upper-cased, so the match is case sensitive against upper-case
            ' stored keys. An ID of 50 or more characters is not padded, which makes both bounds
            ' equal and the range empty.
            Dim filter As String = "PartitionKey eq '" & Replace(Account, "'", "''") & "' and RowKey ge '" & Replace(iddispositivo.Trim.ToUpper, "'", "''") & "' and RowKey lt '" & Replace(iddispositivo.Trim.ToUpper.PadRight(50, "z"c), "'", "''") & "'"
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()

            Dim query As TableQuery(Of licenciassolberix) = New TableQuery(Of licenciassolberix)().Where(filter)
            Table = tableClient.GetTableReference("licenciassolberix")

            Dim NumEntities As Integer = 0, msg As String = ""
            Dim queryResult As TableQuerySegment(Of licenciassolberix) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
            ' Saving the token lets the next call on the same instance return the following page.
            ' When it is Nothing the last page has been read.
            ContinuationTocken = queryResult.ContinuationToken
            ' Returns one segment's rows; an empty list, not Nothing, when nothing matches.
            Return queryResult.Results

        End Function

    End Class
    ''' <summary>
    ''' User record kept in the usuarioscydaro table, with every user in the fixed "USUARIOS"
    ''' partition and keyed by user name.
    ''' </summary>
    Private Class usuarioscydaro
        Inherits TableEntity
        Private storageAccount As CloudStorageAccount
        Public Property password As String
        Public Property permisos As String
        Public Property RFC As String
        Public Property nivel As String
        Public Property nombre As String
        Public Property ultimaconexion As String
        Public Property webmi As String
        Public Property webmiAdmin As String
        Public Property servidorAzure As String
        Public Mensaje As String
        Private Table As CloudTable
        Private tableClient As CloudTableClient
        Public Sub New(usuario As String)
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()
            Me.PartitionKey = "USUARIOS"
            Me.RowKey = usuario
            Table = tableClient.GetTableReference("usuarioscydaro")
            Table.CreateIfNotExists()
        End Sub
        ''' <summary>
        ''' Table is not bound here; only insertOrUpdate binds it, so obtenerUsuario, insertar,
        ''' update and delete fail on an instance built this way until insertOrUpdate has run.
        ''' </summary>
        Public Sub New()
            storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
            tableClient = storageAccount.CreateCloudTableClient()


        End Sub

        Public Sub insertar()
            Dim insMenu As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insMenu)
        End Sub
        Public Sub update()
            Me.ETag = "*"
            Dim updMenu As TableOperation = TableOperation.Replace(Me)
            Table.Execute(updMenu)
        End Sub
        Public Sub delete()
            Me.ETag = "*"
            Dim delMenu As TableOperation = TableOperation.Delete(Me)
            Table.Execute(delMenu)
        End Sub
        Public Sub insertOrUpdate()

            Table = tableClient.GetTableReference("usuarioscydaro")

            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of usuarioscydaro)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If Not retrievedResult.Result Is Nothing Then
                update()
                Return
            End If
            insertar()
        End Sub

        ''' <summary>
        ''' Reads the row for the current keys and copies all nine data properties over this
        ''' instance, setting Mensaje to "Ok." or to the not-found text.
        ''' </summary>
        Public Sub obtenerUsuario()
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of usuarioscydaro)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            If Not retrievedResult.Result Is Nothing Then
                Me.password = CType(retrievedResult.Result, usuarioscydaro).password
                Me.permisos = CType(retrievedResult.Result, usuarioscydaro).permisos
                Me.RFC = CType(retrievedResult.Result, usuarioscydaro).RFC
                Me.nivel = CType(retrievedResult.Result, usuarioscydaro).nivel
                Me.nombre = CType(retrievedResult.Result, usuarioscydaro).nombre
                Me.ultimaconexion = CType(retrievedResult.Result, usuarioscydaro).ultimaconexion
                Me.webmi = CType(retrievedResult.Result, usuarioscydaro).webmi
                Me.webmiAdmin = CType(retrievedResult.Result, usuarioscydaro).webmiAdmin

                Me.servidorAzure = CType(retrievedResult.Result, usuarioscydaro).servidorAzure
                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro Usuario"

            End If
        End Sub
    End Class

    Partial Private Class POS
        Const servidor As String = "sqlserver.example,3314"
        Const stringConnection As String = "Data Source=sqlserver.example,3314; Initial Catalog=ZaldaTra;User Id=sa;Password=YOUR_PASSWORD"
        Sub New()

        End Sub
        ''' <summary>
        ''' Failures are returned as "Error:" plus the full exception text rather than thrown, so
        ''' callers must test for that prefix to tell an error from content.
        ''' </summary>
        Public Function obtieneString(container As String, fileName As String) As String
            Try

                ' Blob container names must be lower case, so the name is lowered before use.
                Dim st As New storageTool(container.ToLower)
                Return st.downloadString(fileName)
            Catch ex As Exception
                Return "Error:" & ex.ToString
            End Try

        End Function
        Public Function insertarString(container As String, file As String, Data As String) As String
            Try
                Dim st As New storageTool(container.ToLower)
                st.upload(file, Data)

                Return "Ok."
            Catch ex As Exception
                Return "Error:" & ex.ToString
            End Try
        End Function
        Public Function insertarBytes(container As String, file As String, Data As Byte()) As String
            Try
                Dim st As New storageTool(container.ToLower)
                st.uploadBytes(file, Data)

                Return "Ok."
            Catch ex As Exception
                Return "Error:" & ex.ToString
            End Try
        End Function
        ''' <summary>
        ''' An empty array stands for any failure, so callers cannot tell a failed download apart
        ''' from an empty blob.
        ''' </summary>
        Public Function obtenerBytes(container As String, file As String) As Byte()
            Try
                Dim st As New storageTool(container.ToLower)
                Return st.download(file)
            Catch ex As Exception
                Return New Byte() {}
            End Try
        End Function
        ''' <summary>
        ''' No Try here; exceptions from the existence check reach the caller.
        ''' </summary>
        Public Function fileExists(container As String, file As String) As Boolean
            Dim st As New storageTool(container.ToLower)
            Return st.Exists(file)
        End Function
        Public Function obtienePOSString(container As String, fileName As String) As String
            Try
                ' The container name is passed twice: as given, and lowered and trimmed. The file
                ' name is also lowered and trimmed.
                Dim st As New POSStorage(container, container.ToLower.Trim)
                Return st.downloadString(fileName.ToLower.Trim)
            Catch ex As Exception
                Return "Error:" & ex.ToString
            End Try

        End Function
        ''' <summary>
        ''' Validates the XML, records the sale in three tables in order, then uploads the raw XML.
        ''' It stops at the first failing step, so tables written before that failure keep their
        ''' rows.
        ''' </summary>
        Public Function insertarPOSString(container As String, file As String, Data As String) As String

            Dim xmlDoc As New XmlDocument
            Try
                xmlDoc.LoadXml(Data)
            Catch ex As Exception
                Return "Error en la estructura del XML -->" & ex.ToString
            End Try
            ' The root element must carry a non-empty RFC attribute.
            If xmlDoc.DocumentElement.Attributes("RFC") Is Nothing OrElse String.IsNullOrEmpty(xmlDoc.DocumentElement.Attributes("RFC").InnerText) Then
                Return "Error en la estructura del XML --> Es necesario que indique el nombre de la cuenta en el nodo 'rfc'"
            End If
            Try

                ' GUID is not checked above; if it is missing, reading InnerText throws, and the
                ' message returned is the one for the ventas table.
                Dim Ventas As New iVentas(xmlDoc.DocumentElement.Attributes("RFC").InnerText, xmlDoc.DocumentElement.Attributes("GUID").InnerText)
                Ventas.insertOrUpdate()
            Catch ex As Exception
                Return "Error insertar en la tabla ventas -->" & ex.ToString
            End Try
            Try

                Dim VentasD As New VentasDescarga(xmlDoc.DocumentElement.Attributes("RFC").InnerText, xmlDoc.DocumentElement.Attributes("GUID").InnerText)
                VentasD.insertOrUpdate()
            Catch ex As Exception
                Return "Error insertar en la tabla ventasDescarga -->" & ex.ToString
            End Try
            Try

                ' VentasGlobales takes the GUID first and the RFC second, the reverse of the two
                ' calls above.
                Dim VentasG As New VentasGlobales(xmlDoc.DocumentElement.Attributes("GUID").InnerText, xmlDoc.DocumentElement.Attributes("RFC").InnerText)
                VentasG.insertOrUpdate()
            Catch ex As Exception
                Return "Error insertar en la tabla ventasGlobales-->" & ex.ToString
            End Try



            Dim rootNode As XmlElement = xmlDoc.DocumentElement

            Dim cMessage As String = ""

            Try
                Dim st As New POSStorage(container, container.Trim.ToLower)
                ' The file name is lowered but not trimmed, unlike in obtienePOSString, which
                ' trims it before downloading.
                st.upload(file.ToLower, Data)
            Catch ex As Exception
                ' On failure the whole submitted XML is appended to the returned message.
                Return "Error al subir al Storage:" & ex.ToString & " ==>Datos:" & Data
            End Try

            Return "Ok."
        End Function
        ''' <summary>
        ''' Not wrapped in Try, so lookup errors propagate to the caller.
        ''' </summary>
        Public Function obtenFolio(rfc As String, serie As String) As Long
            Dim fool As New FolioRFC(rfc, serie)
            fool.obtenerFolio()
            Return fool.Folio
        End Function
        Public Function actualizaFolio(rfc As String, serie As String, folio As Integer) As String

            Try
                Dim fool As New FolioRFC(rfc, serie)
                ' The folio is read before it is overwritten, so properties other than Folio keep
                ' their stored values when insertOrUpdate writes the entity back.
                fool.obtenerFolio()
                fool.Folio = folio
                fool.insertOrUpdate()

                Return "Ok."
            Catch ex As Exception
                Return "Error: " & ex.ToString
            End Try
        End Function
        Public Function obtenerFacturaMedianteGUIDDeVenta(rfc As String, guid As String) As String
            Dim bVentas As New ventasfacturadas
            Dim ResultadoVentas As String = bVentas.obtenerventas("PartitionKey eq '" & Replace(rfc, "'", "''") & "' and RowKey eq '" & Replace(guid, "'", "''") & "'", "")
            ' Any occurrence of "Error:" in the returned text is treated as a failure and passed
            ' through unchanged.
            If ResultadoVentas.IndexOf("Error:") >= 0 Then
                Return ResultadoVentas
            End If
            Dim xmlVentas As New XmlDocument
            xmlVentas.LoadXml(ResultadoVentas)
            ' Expects a root named ventasfacturadas with venta children. The UUID of the first
            ' match is returned, and an exception is thrown if that attribute is absent.
            Dim nodosFacts As XmlNodeList = xmlVentas.SelectNodes("ventasfacturadas/venta")
            If nodosFacts.Count > 0 Then
                Return nodosFacts.Item(0).Attributes("UUID").InnerText
            Else
                Return "Venta no facturada"
            End If
        End Function
        ''' <summary>
        ''' Stores the XML text in lineaxml for the given keys, creating or replacing the row.
        ''' </summary>
        Public Function insertaLineaXML(PartitionKey As String, RowKey As String, xml As String) As String
            Try
                Dim Ventas As New ventasandroid(PartitionKey, RowKey)
                Ventas.lineaxml = xml

                Ventas.insertOrUpdate()

                Return "Ok."
            Catch ex As Exception
                Return "Error: " & ex.ToString
            End Try
        End Function


        Public Function recuperaVenta(PartitionKey As String) As String
            Try
                Dim Ventas As New ventasandroid()


                Return Ventas.obtenerventasandroid(PartitionKey)
            Catch ex As Exception
                Return "Error: " & ex.ToString
            End Try
        End Function
        Public Function getServerDate() As String
            ' Shifts UTC back a fixed five hours. For example, 17:30 UTC becomes 12:30, with no
            ' daylight-saving adjustment.
            Dim x As Date = Date.UtcNow
            x = x.AddHours(-5)
            ' T and Z are copied literally into the text, so the string ends in Z even though the
            ' time is not UTC.
            Return x.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ")
        End Function

    End Class
End Class
