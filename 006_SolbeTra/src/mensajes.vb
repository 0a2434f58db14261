Imports System
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table

''' <summary>
''' A table entity for the "mensajes" table. Each instance is both the record and the object that
''' inserts, replaces, deletes or reads itself.
''' </summary>
Public Class mensajes
    Inherits TableEntity
    Dim storageAccount As CloudStorageAccount
    Public Property emisor As String
    Public Property receptor As String
    Public Property xmlMensaje As String
    Public Property entendido As String
    Public Property mensajeCorto As String
    Public Property tipo As String
    Public Mensaje As String
    Dim Table As CloudTable
    Private tableClient As CloudTableClient

    ''' <summary>
    ''' Remembers where the next getMessages page starts. It is Nothing before the first page and
    ''' again after the last one.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken
    Public Sub New(ByVal RFC As String, recetor As String)
        MyBase.New()
        ' The account and client from the default setting are replaced below by ones built from
        ' the string that keyString returns for this RFC. Only that second pair reaches the table.
        storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
        tableClient = storageAccount.CreateCloudTableClient()
        ContinuationTocken = Nothing

        PartitionKey = RFC
        ' The receptor prefix followed by a new GUID gives each message a unique key. It also
        ' sorts one receptor's messages together, which the range filter in obtenerMensajes relies
        ' on.
        RowKey = recetor & "->" & System.Guid.NewGuid.ToString
        Dim s As String
        s = gf.keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(s)

        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("mensajes")
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' The table library builds query results through this parameterless constructor, so each
    ''' returned entity also opens the table and calls CreateIfNotExists.
    ''' </summary>
    Public Sub New()
        storageAccount = CloudStorageAccount.Parse(My.MySettings.Default.ventas0)
        tableClient = storageAccount.CreateCloudTableClient()
        ContinuationTocken = Nothing
        Table = tableClient.GetTableReference("mensajes")
        Table.CreateIfNotExists()
    End Sub
    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Public Sub update()
        ' An ETag of "*" makes Replace and Delete unconditional, so they overwrite or remove the
        ' stored row whatever its current version.
        ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    Public Sub delete()
        ETag = "*"
        Dim deleteOperation As TableOperation = TableOperation.Delete(Me)
        Table.Execute(deleteOperation)
    End Sub
    ''' <summary>
    ''' Reads the row by its keys first, then chooses Replace or Insert, which costs two round
    ''' trips.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("mensajes")


        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of mensajes)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(retrieveOperation)
        If Not result.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    ''' <summary>
    ''' PartitionKey and RowKey must already be set. The stored values are copied onto this
    ''' instance, and Mensaje reports whether a row was found.
    ''' </summary>
    Public Sub obtenerMensaje()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of mensajes)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(retrieveOperation)
        If Not result.Result Is Nothing Then
            Dim item As mensajes = result.Result
            emisor = item.emisor
            receptor = item.receptor
            xmlMensaje = item.xmlMensaje
            entendido = item.entendido
            mensajeCorto = item.mensajeCorto
            tipo = item.tipo
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro emisor"
        End If
    End Sub
    Public Function obtenerMensajes(ByVal rfc As String, ByVal receptor As String, ByVal limit As Integer) As String
        Try
            Dim cloudTableClient = storageAccount.CreateCloudTableClient()

            Dim safeRfc As String = Replace(rfc, "'", "''")
            Dim safeReceptor As String = Replace(receptor, "'", "''")
            ' The range runs from the receptor prefix to that prefix followed by many "z"
            ' characters. A key like "X->guid" falls inside because "-" sorts before "z". Keys of
            ' other receptors that start with the same text fall inside too.
            Dim sFilter = "(PartitionKey eq '" & safeRfc & "') and (RowKey ge '" & safeReceptor & "')  and (RowKey lt '" & safeReceptor & "zzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzzz')"

            Table = cloudTableClient.GetTableReference("mensajes")
            Dim Query As TableQuery(Of mensajes)

            ' limit is passed to Take as the take count.
            Query = New TableQuery(Of mensajes)().Where(sFilter).Take(limit)

            Dim i As Integer = 0
            Dim Respuesta As String
            Respuesta = ""
            Respuesta = Respuesta & "<mensajes>" & vbCrLf
            For Each msg As mensajes In Table.ExecuteQuery(Query)
                Respuesta = Respuesta & "<mensaje"
                Respuesta = Respuesta & " RFC='" & System.Security.SecurityElement.Escape(msg.PartitionKey) & "'"
                Respuesta = Respuesta & " guidMensaje='" & System.Security.SecurityElement.Escape(msg.RowKey) & "'"
                ' Timestamp is written with its culture-dependent ToString form and is not
                ' escaped.
                Respuesta = Respuesta & " Timestamp='" & msg.Timestamp.ToString & "'"
                Respuesta = Respuesta & " Emisor='" & System.Security.SecurityElement.Escape(msg.emisor) & "'"
                Respuesta = Respuesta & " Receptor='" & System.Security.SecurityElement.Escape(msg.receptor) & "'"
                Respuesta = Respuesta & " mensajecorto='" & System.Security.SecurityElement.Escape(msg.mensajeCorto) & "'"
                Respuesta = Respuesta & " tipo='" & System.Security.SecurityElement.Escape(msg.tipo) & "'"

                Respuesta = Respuesta & " />" & vbCrLf
            Next
            Respuesta = Respuesta & "</mensajes>" & vbCrLf
            Return Respuesta

        Catch ex As Exception
            ' Errors come back as text inside the normal return value, so callers must check for
            ' this prefix.
            Return "Error en POSCloud: " & ex.ToString
        End Try
    End Function

    Public Function getMessages(ByVal filtro As String) As List(Of mensajes)
        Dim cloudTableClient = storageAccount.CreateCloudTableClient()

        Dim Query As TableQuery(Of mensajes)
        Query = New TableQuery(Of mensajes)().Where(filtro)

        Table = cloudTableClient.GetTableReference("mensajes")
        Dim i As Integer = 0
        Dim s As String = ""

        ' Fetches one segment per call. Calling again pages forward, and once the token returns to
        ' Nothing the next call starts from the beginning.
        Dim segment As TableQuerySegment(Of mensajes) = Table.ExecuteQuerySegmented(Query, Me.ContinuationTocken, Nothing, Nothing)

        ' Assign the new continuation token to tell the service where to
        ' continue on the next iteration (or null if it has reached the end).
        Me.ContinuationTocken = segment.ContinuationToken
        Return segment.Results


    End Function
End Class
