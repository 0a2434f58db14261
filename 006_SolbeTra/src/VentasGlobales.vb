Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
''' <summary>
''' Entity stored in the "VentasGlobales" table; only the public read/write property rfc, plus the
''' keys and Timestamp inherited from TableEntity, are persisted, while the public fields Mensaje
''' and ContinuationTocken stay in memory.
''' </summary>
Public Class VentasGlobales
    Inherits TableEntity
    Public Property rfc As String
    Public Mensaje As String
    ''' <summary>
    ''' Carries the position between getItems calls: each call resumes from it and replaces it with
    ''' the token of the segment just read, which is Nothing after the last segment, so the next
    ''' call starts again from the beginning.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Dim storageAccount As CloudStorageAccount
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    Public Sub New(ByVal GUID As String, rfc As String)

        Dim connectionString As String = gf.keyString(rfc, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(connectionString)
        tableClient = storageAccount.CreateCloudTableClient
        Dim ahora As DateTime = DateTime.UtcNow
        PartitionKey = ahora.ToString("yyyy-MM-dd")
        ' The fixed-width timestamp with seven fractional digits makes RowKeys in one partition
        ' sort in time order, and the lowercased GUID suffix keeps two rows written in the same
        ' tick distinct.
        RowKey = ahora.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim
        Me.rfc = rfc
        Table = tableClient.GetTableReference("VentasGlobales")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Needed by the table SDK to build entities from Retrieve and query results; an instance made
    ''' this way has no storage account or table, so its storage methods cannot be used on it.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub insertar()
        Dim insertOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' "*" makes Replace unconditional, overwriting the stored row whatever its version;
        ' Replace still fails if the row does not exist, which is why insertOrUpdate reads first.
        ETag = "*"
        Dim replaceoperation = TableOperation.Replace(Me)
        Table.Execute(replaceoperation)
    End Sub
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("VentasGlobales")
        Dim retrieveoperation = TableOperation.Retrieve(Of VentasGlobales)(PartitionKey, RowKey)
        Dim result = Table.Execute(retrieveoperation)
        If Not result.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim SerializedToken As String = Nothing
        If token IsNot Nothing Then
            Using mySw As New StringWriter()
                ' The writer is disposed before the StringWriter is read so that its buffered XML
                ' is flushed into it.
                Using writer As XmlWriter = XmlWriter.Create(mySw)
                    token.WriteXml(writer)
                End Using
                SerializedToken = mySw.ToString()
            End Using
        End If
        Return SerializedToken
    End Function
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim DeserializedToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            Using mySr As New StringReader(token)
                DeserializedToken = New TableContinuationToken()
                Using reader As XmlReader = XmlReader.Create(mySr)
                    DeserializedToken.ReadXml(reader)
                End Using
            End Using
        End If
        Return DeserializedToken
    End Function
    Public Function getItems(ByVal keyString As String, ByVal filtro As String) As List(Of VentasGlobales)
        Dim query As TableQuery(Of VentasGlobales)
        If keyString <> "<ACCESS_KEY>" Then
            Mensaje = "Access denied"
            Return Nothing
        Else
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
            query = (New TableQuery(Of VentasGlobales)).Where(filtro)
            Table = tableClient.GetTableReference("VentasGlobales")
            Dim cli = 0
            Dim tt As String = ""
            Dim rr As TableQuerySegment(Of VentasGlobales)

            ' Reads one segment only, using filtro verbatim as the OData filter.
            rr = Table.ExecuteQuerySegmented(Of VentasGlobales)(query, ContinuationTocken, Nothing, Nothing)
            ContinuationTocken = rr.ContinuationToken
            Return rr.Results
        End If
    End Function
End Class
