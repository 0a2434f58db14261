Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob

''' <summary>
''' Hands a request and its reply between two parties, using a message key under an account (RFC).
''' The payloads are stored as blobs through POSStorage, and a row in the "bridge" table records in
''' contestado whether a reply exists ("NO" or "SI"). insertBridge stores "&lt;Key&gt;-data.xml" and
''' marks the row NO. The other side reads it with getBridgeData and answers with
''' insertBridgeResponce, which stores "&lt;Key&gt;.xml", removes the request blob and marks SI.
''' downloadBridgeResponce then reads the reply and removes both the reply blob and the row.
''' getBridges lists rows for polling. Most public methods report "Ok." or an error string instead
''' of throwing.
''' </summary>
Public Class bridge
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Property contestado As String
    Public Results As IEnumerable(Of bridge)
    Public Data As String
    Public Mensaje As String
    Public Responce As String
    Private galviren As SolbeTra

    Private Table As CloudTable
    Private tableClient As CloudTableClient
    ''' <summary>
    ''' The RowKey is the caller's message key, so rows can be found again. The RFC is trimmed and
    ''' upper-cased only to build the connection key; PartitionKey keeps the RFC as given.
    ''' </summary>
    Public Sub New(RFC As String, MessageKey As String)
        Me.galviren = galviren
        MyBase.PartitionKey = RFC
        MyBase.RowKey = MessageKey
        Dim key As String = keyString(RFC.Trim.ToUpper, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(key)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("bridge")
        Table.CreateIfNotExists()
    End Sub

    Public Sub New()

    End Sub

    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        ' ETag "*" makes the replace unconditional, so the last writer wins.
        MyBase.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub

    Public Sub delete()
        MyBase.ETag = "*"
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub

    ''' <summary>
    ''' Reads the row first and then replaces it or inserts it, which is why callers can use this
    ''' method for both a new key and a repeated key.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("bridge")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of bridge)(MyBase.PartitionKey, MyBase.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not retrievedResult.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    Public Sub getBridge()
        ' Only contestado is copied from the stored row. Mensaje reports whether the row was
        ' found.
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of bridge)(MyBase.PartitionKey, MyBase.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
        If Not retrievedResult.Result Is Nothing Then
            contestado = (DirectCast(retrievedResult.Result, bridge)).contestado
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro registro"
        End If
    End Sub

    Public Function getBridges(rfc As String, dispfilter As String) As String
        Try
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient
            ' dispfilter is appended after "and" exactly as given, so it must be a complete OData
            ' expression such as "(contestado eq 'NO')".
            Dim filtro As String = "(PartitionKey eq '" & Replace(rfc, "'", "''") & "') and " & dispfilter
            Table = tableClient.GetTableReference("bridge")
            Dim query = New TableQuery(Of bridge)().Where(filtro)
            ' ExecuteQuery runs lazily as Results is enumerated, so storage errors can appear at
            ' that point rather than in this Catch.
            Results = Table.ExecuteQuery(query)

            Return "Ok."
        Catch ex As Exception
            Return "Error en POSCloud: " & ex.ToString
        End Try
    End Function

    Public Function getBridgeData(Cuenta As String, Key As String) As String
        Try
            Dim pos As POSStorage = New POSStorage(Cuenta, Cuenta)
            ' The request payload blob is named Key plus "-data.xml"; for example, key "abc" reads
            ' "abc-data.xml".
            Data = pos.downloadString(Key & "-data.xml")
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try

    End Function

    Public Function insertBridge(Cuenta As String, Key As String, data As String) As String
        Try
            Dim pos As POSStorage = New POSStorage(Cuenta, Cuenta)
            ' The blob is uploaded before the row is written, so a row marked NO exists only after
            ' its payload was stored.
            pos.upload(Key & "-data.xml", data)
            Dim bridge As bridge = New bridge(Cuenta, Key)
            bridge.contestado = "NO"
            bridge.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    Public Function insertBridgeResponce(Cuenta As String, Key As String, responce As String) As String
        Try
            Dim pos As POSStorage = New POSStorage(Cuenta, Cuenta)
            ' The reply is stored before the request blob is deleted and the row is marked SI, so
            ' a poller that sees SI can already download "<Key>.xml".
            pos.upload(Key & ".xml", responce)
            pos.Delete(Key & "-data.xml")
            Dim bridge As bridge = New bridge(Cuenta, Key)
            bridge.contestado = "SI"
            bridge.insertOrUpdate()
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

    Public Function downloadBridgeResponce(Cuenta As String, Key As String) As String
        Try
            Dim pos As POSStorage = New POSStorage(Cuenta, Cuenta)
            Responce = pos.downloadString(Key & ".xml")
            ' This read is destructive: the reply can be fetched once, and then the blob is
            ' removed, followed by the row. If the row is already gone, Delete throws and an error
            ' string is returned even though Responce was filled and the blob was removed.
            pos.Delete(Key & ".xml")

            Dim bridge As bridge = New bridge(Cuenta, Key)
            bridge.getBridge()
            bridge.delete()

            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.ToString
        End Try
    End Function

End Class
