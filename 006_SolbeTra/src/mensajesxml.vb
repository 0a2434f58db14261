Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table

''' <summary>
''' Table entity for one received XML message in the "mensajesxml" table. The row carries no custom
''' properties, because guid, xmlData and Mensaje are fields. The XML body goes through POSStorage
''' as "&lt;guid&gt;.xml" under the name "&lt;RFC&gt;-mensajesxml".
''' </summary>
Public Class mensajesxml
    Inherits TableEntity

    Public ContinuationTocken As TableContinuationToken = Nothing
    Public Mensaje As String
    Dim storageAccount As CloudStorageAccount
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    ''' <summary>
    ''' Set only by the three-argument constructor, so entities returned by obtenerMensajes have
    ''' guid Nothing.
    ''' </summary>
    Dim guid As String
    Public xmlData As String
    ''' <summary>
    ''' Licence row in the "licencias" table. PartitionKey is always "Licencias" and RowKey is the
    ''' RFC; both dates are kept as strings.
    ''' </summary>
    Friend Class licencias
        Inherits TableEntity
        Dim storageAccount As CloudStorageAccount
        Public Property fechaInicioDeLicencia As String
        Public Property fechaFinDeLicencia As String

        Public Mensaje As String

        Dim Table As CloudTable
        Dim tableClient As CloudTableClient

        Sub New(RFC As String)
            MyBase.PartitionKey = "Licencias"
            MyBase.RowKey = RFC
            Dim keystring As String = gf.keyString(RFC, "3284388892433223434", "ventas0")
            storageAccount = CloudStorageAccount.Parse(keystring)
            tableClient = storageAccount.CreateCloudTableClient()
            Table = tableClient.GetTableReference("licencias")
            Table.CreateIfNotExists()

        End Sub
        Sub New()


        End Sub

        ''' <summary>
        ''' Callers test Mensaje for "Ok." to know whether the dates were loaded.
        ''' </summary>
        Sub obtenerLicencia()

            Dim retrieveOP As TableOperation = TableOperation.Retrieve(Of mensajesxml.licencias)(MyBase.PartitionKey, MyBase.RowKey)
            Dim resultado As TableResult = Table.Execute(retrieveOP)
            If resultado.Result IsNot Nothing Then
                Me.fechaInicioDeLicencia = CType(resultado.Result, licencias).fechaInicioDeLicencia
                Me.fechaFinDeLicencia = CType(resultado.Result, licencias).fechaFinDeLicencia
                Mensaje = "Ok."
            Else
                Mensaje = "No se encontro licencia"
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Validates the licence before any storage setup. On failure it returns early with Mensaje set
    ''' and storageAccount, tableClient and Table still Nothing. On success Mensaje stays Nothing,
    ''' so callers must check it before insertOrUpdate or obtenerMensaje.
    ''' </summary>
    Sub New(RFC As String, guid As String, xmlData As String)

        Me.guid = guid.Trim.ToLower
        ' Uppercased here, unlike iVentas, which lowercases its PartitionKey.
        RFC = RFC.Trim.ToUpper
        Dim l As New licencias(RFC)

        l.obtenerLicencia()
        ' Parsed as (l.Mensaje = "Ok.") = False, that is, the licence was not found.
        If l.Mensaje = "Ok." = False Then
            Me.Mensaje = l.Mensaje
            Return
        Else
            'validar la fecha de caducidad
            If l.fechaFinDeLicencia <> "" Then
                ' String2Date returns midnight, so a licence whose end date is today already
                ' counts as expired once any time of the day has passed.
                If String2Date(l.fechaFinDeLicencia) < Now Then
                    Me.Mensaje = "licencia de FenriBex CLOUD ha caducado: " & l.fechaFinDeLicencia
                    Return
                End If
            Else
                ' An empty end date is treated as a missing licence.
                Me.Mensaje = "licencia de FenriBex CLOUD no existe: " & l.fechaFinDeLicencia
                Return
            End If
        End If
        Me.xmlData = xmlData

        ' The first character picks the storage account. For example, "M" goes to ventas5, while
        ' "2" through "9" or any other character falls to ventas9. An empty RFC makes Substring
        ' throw.
        Dim key1 As String = RFC.Substring(0, 1).ToUpper
        Select Case key1
            Case "0", "A", "B", "C"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas1"))
            Case "1", "D", "E", "F"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas2"))
            Case "G", "H", "I"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas3"))
            Case "J", "K", "L"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas4"))
            Case "M", "N", "O"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas5"))
            Case "P", "Q", "R"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas6"))
            Case "S", "T", "U"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas7"))
            Case "V", "W", "X"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas8"))
            Case "Y", "Z"
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas9"))
            Case Else
                storageAccount = CloudStorageAccount.Parse(gf.keyString(RFC, "3284388892433223434", "ventas9"))
        End Select
        tableClient = storageAccount.CreateCloudTableClient()
        MyBase.PartitionKey = RFC
        ' The fixed-width UTC timestamp makes RowKeys in a partition sort chronologically, and the
        ' GUID suffix separates messages within the same tick. Each construction produces a new
        ' RowKey, so a fresh instance normally inserts a new row.
        MyBase.RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "->" & Me.guid
        Table = tableClient.GetTableReference("mensajesxml")
        Table.CreateIfNotExists()

    End Sub
    Sub New()
    End Sub
    ''' <summary>
    ''' Fails if the row already exists; insertOrUpdate decides which path to take.
    ''' </summary>
    Private Sub insertar()
        Dim insertOP As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOP)
    End Sub
    Private Sub update()
        MyBase.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    ''' <summary>
    ''' Deletes the row first, then the "&lt;guid&gt;.xml" blob.
    ''' </summary>
    Sub delete()
        MyBase.ETag = "*"
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
        Dim ps As New POSStorage(MyBase.PartitionKey, MyBase.PartitionKey & "-mensajesxml")
        ps.Delete(Me.guid & ".xml")
    End Sub
    ''' <summary>
    ''' The XML body is uploaded after both the update and the insert paths.
    ''' </summary>
    Sub insertOrUpdate()
        Table = tableClient.GetTableReference("mensajesxml")
        Dim retrieveOP As TableOperation = TableOperation.Retrieve(Of mensajesxml)(MyBase.PartitionKey, MyBase.RowKey)
        Dim resultado As TableResult = Table.Execute(retrieveOP)
        If resultado.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
        Dim ps As New POSStorage(MyBase.PartitionKey, MyBase.PartitionKey & "-mensajesxml")
        ps.upload(Me.guid & ".xml", Me.xmlData)
    End Sub

    ''' <summary>
    ''' The row only confirms that the message exists; the XML itself comes from the stored
    ''' "&lt;guid&gt;.xml".
    ''' </summary>
    Sub obtenerMensaje()

        Dim retrieveOP As TableOperation = TableOperation.Retrieve(Of mensajesxml)(MyBase.PartitionKey, MyBase.RowKey)
        Dim resultado As TableResult = Table.Execute(retrieveOP)
        If resultado.Result IsNot Nothing Then
            Me.Mensaje = "Ok."
            Dim ps As New POSStorage(MyBase.PartitionKey, MyBase.PartitionKey & "-mensajesxml")
            Me.xmlData = ps.downloadString(Me.guid & ".xml")
        Else
            Me.Mensaje = "No se encontro emisor"
        End If
    End Sub

    ''' <summary>
    ''' filtro is a raw table filter. Each call returns one page and advances ContinuationTocken.
    ''' </summary>
    Function obtenerMensajes(filtro As String) As List(Of mensajesxml)

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim query As TableQuery(Of mensajesxml) = New TableQuery(Of mensajesxml)().Where(filtro)
        Table = tableClient.GetTableReference("mensajesxml")
        Dim i As Integer = 0
        Dim s As String = ""

        Dim tableQueryResult As TableQuerySegment(Of mensajesxml) = Me.Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = tableQueryResult.ContinuationToken
        Return tableQueryResult.Results
    End Function

    ''' <summary>
    ''' Reads characters 0–3, 5–6 and 8–9 as year, month and day, ignoring the separators. Input
    ''' shorter than 10 characters throws. Parts that fail to parse become 0, and DateSerial turns
    ''' month 0 into December of the previous year and day 0 into the last day of the previous
    ''' month.
    ''' </summary>
    Private Function String2Date(sDate As String) As Date
        Dim y As String = sDate.Substring(0, 4)
        Dim m As String = sDate.Substring(5, 2)
        Dim d As String = sDate.Substring(8, 2)
        Return DateSerial(Val2(y), Val2(m), Val2(d))

    End Function
    ''' <summary>
    ''' Any parse failure, such as "1a" or Nothing, gives 0 instead of an exception.
    ''' </summary>
    Shared Function Val2(ByVal s As Object) As Integer
        Try
            Return Integer.Parse(s)
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
