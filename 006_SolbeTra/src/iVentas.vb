Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.IO
Imports System.Xml
''' <summary>
''' Table entity for one sale row in the "ventas" table. Only the public properties facturado,
''' cancelado and uuid are stored next to the keys; fields such as Mensaje and galviren stay in
''' memory. The two flags hold the strings "No" or "Si".
''' </summary>
Public Class iVentas
    Inherits TableEntity
    ''' <summary>
    ''' storageAccount, tableClient and Table are set only by the two-argument constructor.
    ''' Instances built with New() (which the storage library uses when it materializes query or
    ''' retrieve results) have them as Nothing, so call the storage methods only on instances made
    ''' with New(RFC, GUID).
    ''' </summary>
    Dim storageAccount As CloudStorageAccount

    Public Property facturado As String = "No"
    Public Property cancelado As String = "No"
    Public Property uuid As String = ""

    Public galviren As SolbeTra
    Public Mensaje As String

    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    ''' <summary>
    ''' Holds the position between calls to getItemsByTimeStamp. Nothing starts from the first page,
    ''' and the service sets it back to Nothing after the last page.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Sub New(RFC As String, GUID As String)
        ' Keys are lowercased, and the RowKey is also trimmed, so "ABC" and "abc" address the same
        ' row. getItemsByTimeStamp relies on this lowercase PartitionKey.
        MyBase.PartitionKey = RFC.ToLower()
        MyBase.RowKey = GUID.ToLower.Trim
        Dim keystring As String = gf.keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(keystring)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventas")
        ' Makes a service call every time an instance is constructed.
        Table.CreateIfNotExists()
        'inicializamos
        Me.galviren = galviren
    End Sub
    Sub New()
    End Sub
    ''' <summary>
    ''' Insert fails with a conflict if the PartitionKey/RowKey pair already exists. insertOrUpdate
    ''' picks between this and update.
    ''' </summary>
    Sub insertar()
        Dim insertOP As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOP)
    End Sub
    Sub marcarComoFacturado(uuid As String)
        ' An ETag of "*" makes the Replace unconditional. obtenerVenta runs first because Replace
        ' writes every property. Without it, the default cancelado "No" would overwrite a stored
        ' "Si". If the row does not exist, the Replace fails.
        MyBase.ETag = "*"
        Me.obtenerVenta()
        Me.facturado = "Si"
        Me.uuid = uuid
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
        ' VentasGlobales receives RowKey first and PartitionKey second.
        Dim globos As VentasGlobales = New VentasGlobales(Me.RowKey, Me.PartitionKey)
        globos.insertOrUpdate()

        Dim descarga As New VentasDescarga(Me.PartitionKey, Me.RowKey)
    End Sub
    Sub marcarComoCancelado()
        MyBase.ETag = "*"
        ' Reloads the stored facturado and uuid so that the Replace below changes only cancelado.
        Me.obtenerVenta()
        Me.cancelado = "Si"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
        Dim globos As VentasGlobales = New VentasGlobales(Me.RowKey, Me.PartitionKey)
        globos.insertOrUpdate()

        Dim descarga As New VentasDescarga(Me.PartitionKey, Me.RowKey)
    End Sub

    ''' <summary>
    ''' Unconditional overwrite of all properties. It requires the row to exist.
    ''' </summary>
    Sub update()
        MyBase.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    ''' <summary>
    ''' Uses two separate round trips: a retrieve to test whether the row exists, then a replace or
    ''' an insert.
    ''' </summary>
    Sub insertOrUpdate()
        Table = tableClient.GetTableReference("ventas")
        Dim retrieveOP As TableOperation = TableOperation.Retrieve(Of iVentas)(MyBase.PartitionKey, MyBase.RowKey)
        Dim resultado As TableResult = Table.Execute(retrieveOP)
        If resultado.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub
    ''' <summary>
    ''' Copies only the three stored properties into this instance. Callers check Mensaje for "Ok."
    ''' to learn whether the row was found.
    ''' </summary>
    Sub obtenerVenta()

        Dim retrieveOP As TableOperation = TableOperation.Retrieve(Of iVentas)(MyBase.PartitionKey, MyBase.RowKey)
        Dim resultado As TableResult = Table.Execute(retrieveOP)
        If resultado.Result IsNot Nothing Then
            Me.facturado = CType(resultado.Result, iVentas).facturado
            Me.cancelado = CType(resultado.Result, iVentas).cancelado
            Me.uuid = CType(resultado.Result, iVentas).uuid
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub
    ''' <summary>
    ''' Returns one page of results as an XML string. filtro is passed as a raw table filter
    ''' expression. Pass the returned tocken attribute back as ContinuationString to get the next
    ''' page, or pass "" to start over.
    ''' </summary>
    Function obtenerVentas(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("ventas")
        Dim query As TableQuery(Of iVentas) = New TableQuery(Of iVentas)().Where(filtro)
        Dim i As Integer = 0
        Dim s As String = ""
        s &= "<ventas>" & vbCrLf
        Dim token As TableContinuationToken = New TableContinuationToken()
        If ContinuationString <> "" Then
            token = DeserializeToken(ContinuationString)
        End If
        Dim tableQueryResult As TableQuerySegment(Of iVentas) = Table.ExecuteQuerySegmented(query, token)
        token = tableQueryResult.ContinuationToken
        For Each sEntity As iVentas In tableQueryResult.Results
            s &= "<venta"
            ' SecurityElement.Escape replaces < > & " and ' with entities, which keeps the
            ' single-quoted attributes well formed.
            s &= " PartitionKey='" & System.Security.SecurityElement.Escape(sEntity.PartitionKey) & "'"
            s &= " RowKey='" & System.Security.SecurityElement.Escape(sEntity.RowKey) & "'"
            s &= " Timestamp='" & sEntity.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            s &= " uuid='" & System.Security.SecurityElement.Escape(sEntity.uuid) & "'"
            s &= " />" & vbCrLf
        Next

        ' The token is written as XML and then as UTF-8 Base64, which DeserializeToken reverses.
        ' After the last page the token is Nothing and the attribute carries no token text.
        s &= "<ContinuationString tocken='" & vbCrLf
        If token Is Nothing = False Then
            Dim sToken As String = SerializeToken(token)
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(sToken)
            s &= Convert.ToBase64String(data)
        End If
        s &= "'>" & vbCrLf
        s &= "</ContinuationString>" & vbCrLf

        s &= "</ventas>" & vbCrLf
        Return s
    End Function
    ''' <summary>
    ''' Rewrites every row: a filter of PartitionKey gt '' matches any non-empty key, and the loop
    ''' follows continuation tokens until none is returned. Each copy goes through the constructor,
    ''' which lowercases the keys. A row with uppercase keys is therefore written to a lowercased
    ''' row, and the original is left in place. Errors are returned as text instead of being thrown.
    ''' </summary>
    Function actualizaVentas() As String
        Try
            Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
            Table = tableClient.GetTableReference("ventas")
            Dim query As TableQuery(Of iVentas) = New TableQuery(Of iVentas)().Where("PartitionKey gt ''")
            Dim i As Integer = 0
            Dim token As TableContinuationToken = New TableContinuationToken()
            Do
                Dim tableQueryResult As TableQuerySegment(Of iVentas) = Table.ExecuteQuerySegmented(query, token)
                token = tableQueryResult.ContinuationToken
                For Each sEntity As iVentas In tableQueryResult.Results
                    Dim nueva As New iVentas(sEntity.PartitionKey, sEntity.RowKey)
                    nueva.cancelado = sEntity.cancelado
                    nueva.facturado = sEntity.facturado
                    nueva.uuid = sEntity.uuid
                    nueva.insertOrUpdate()

                Next
            Loop While token IsNot Nothing
            Return "Ok."
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing and sets Mensaje when access is not authorized. Otherwise returns one page
    ''' of rows in the caller's own partition that changed after sTimestamp. Repeated calls on the
    ''' same instance advance ContinuationTocken; set it to Nothing to restart.
    ''' </summary>
    Function getItemsByTimeStamp(galviren As SolbeTra, sTimestamp As String) As List(Of iVentas)

        If galviren.authorizedAccess = False Then
            Me.Mensaje = "You do not have authorized access"
            Return Nothing
        End If

        ' Doubling single quotes keeps sTimestamp inside its OData datetime literal.
        Dim filtro As String = "PartitionKey eq '" & galviren.getAccount.Trim.ToLower & "' and Timestamp gt datetime'" & sTimestamp.Replace("'", "''") & "'"
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Dim query As TableQuery(Of iVentas) = New TableQuery(Of iVentas)().Where(filtro)
        Table = tableClient.GetTableReference("ventas")
        Dim i As Integer = 0
        Dim s As String = ""
        Dim tableQueryResult As TableQuerySegment(Of iVentas) = Me.Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = tableQueryResult.ContinuationToken
        Return tableQueryResult.Results
    End Function
    ''' <summary>
    ''' Returns Nothing for a Nothing token. The inner Using must close the XmlWriter, flushing it,
    ''' before sw.ToString reads the text.
    ''' </summary>
    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim tokenstring As String = Nothing

        If (token IsNot Nothing) Then
            Using sw As New StringWriter()
                Using writer As XmlWriter = XmlWriter.Create(sw)
                    token.WriteXml(writer)
                End Using
                tokenstring = sw.ToString()
            End Using
        End If

        Return tokenstring
    End Function
    ''' <summary>
    ''' Expects Base64 of UTF-8 token XML, as produced in obtenerVentas. Blank or whitespace input
    ''' gives Nothing, and text that is not Base64 throws a FormatException.
    ''' </summary>
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim continuationToken As TableContinuationToken = Nothing

        If (Not String.IsNullOrWhiteSpace(token)) Then
            Using reader As New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                continuationToken = New TableContinuationToken()
                Using xmlRdr As XmlReader = XmlReader.Create(reader)
                    continuationToken.ReadXml(xmlRdr)
                End Using
            End Using
        End If

        Return continuationToken
    End Function

End Class
