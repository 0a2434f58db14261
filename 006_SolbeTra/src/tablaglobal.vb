Imports System.IO
Imports System.Linq
Imports System.Text
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Xml
Imports Microsoft.VisualBasic

''' <summary>
''' Storage entity for the "tablaGlobal" table, with the same single tipo column as tabla, but its
''' keys come from the current UTC time instead of a caller RFC.
''' </summary>
Public Class tablaGlobal
    Inherits TableEntity

    Dim storageAccount As CloudStorageAccount
    Public Mensaje As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    Property tipo As String = ""
    Public Sub New(ByVal GUID As String)            'Constructor
        ' The time is captured once so that PartitionKey and RowKey describe the same instant; two
        ' separate reads of UtcNow could fall on different days around midnight.
        Dim ahora As DateTime = DateTime.UtcNow
        ' One partition per UTC day, so a filter on a single day's PartitionKey reads from one
        ' partition.
        Me.PartitionKey = ahora.ToString("yyyy-MM-dd")
        ' The zero-padded fixed-width timestamp makes rows within a day sort by creation time; the
        ' lowercased GUID suffix separates rows created in the same tick.
        Me.RowKey = ahora.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim

        Dim azureKey = keyString("", "3284388892433223434", "ventas0")

        storageAccount = CloudStorageAccount.Parse(azureKey)
        tableClient = storageAccount.CreateCloudTableClient()

        ' The table is created on first use, so constructing an instance always makes a call to
        ' the storage service.
        Table = tableClient.GetTableReference("tablaGlobal")
        Table.CreateIfNotExists()

    End Sub

    Public Sub New()            'Constructor

    End Sub


    ''' <summary>
    ''' No access check; an Insert on existing keys or a Replace on missing keys throws to the
    ''' caller.
    ''' </summary>
    Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub
    Sub update()
        Me.ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)
    End Sub
    ''' <summary>
    ''' Picks update or insertar from whether a row with these keys already exists.
    ''' </summary>
    Sub insertOrUpdate()
        Table = tableClient.GetTableReference("tablaGlobal")

        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of skus)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)

        If retrievedResult.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    ''' <summary>
    ''' Same paging contract as tabla.registros: filtro is a raw OData filter, and
    ''' ContinuationString is empty or the base64 value from a previous response.
    ''' </summary>
    Function registros(ByVal filtro As String, ContinuationString As String) As String

        Dim exquery = New TableQuery(Of tablaGlobal)().Where(filtro)
        Dim tableClient2 As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient2.GetTableReference("tablaGlobal")

        Dim totalCount As Integer = 0
        Dim res As String = ""

        res &= "<tablas>" & vbCrLf

        Dim tocken = New TableContinuationToken()
        If ContinuationString <> "" Then
            tocken = DeserializeToken(ContinuationString)
        End If

        Dim queryResults As TableQuerySegment(Of tablaGlobal) = Table.ExecuteQuerySegmented(exquery, tocken)
        tocken = queryResults.ContinuationToken

        For Each reg In queryResults.Results

            res &= "<tabla"
            res &= " PartitionKey='" & System.Security.SecurityElement.Escape(reg.PartitionKey) & "'"
            res &= " RowKey='" & System.Security.SecurityElement.Escape(reg.RowKey) & "'"
            res &= " Timestamp='" & reg.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            ' The attribute here is lowercase tipo, while tabla.registros writes Tipo, so a
            ' consumer that reads both outputs has to accept both names.
            res &= " tipo='" & System.Security.SecurityElement.Escape(reg.tipo) & "'"

            res &= " />" & vbCrLf

        Next

        ' The token goes into the attribute after a leading line break, which base64 decoding
        ' skips; it is left empty once the query has no more pages.
        res &= "<ContinuationString tocken='" & vbCrLf
        If tocken IsNot Nothing Then
            Dim str = SerializeToken(tocken)
            Dim requiredContinuationtocken As Byte() = Encoding.UTF8.GetBytes(str)
            res &= Convert.ToBase64String(requiredContinuationtocken)

        End If
        res &= "'>" & vbCrLf

        res &= "</ContinuationString>" & vbCrLf
        res &= "</tablas>" & vbCrLf

        Return res
    End Function

    Public Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim tokenString As String = Nothing
        If token IsNot Nothing Then
            Using stringWriter = New StringWriter()
                Using xmlWriter = System.Xml.XmlWriter.Create(stringWriter)
                    token.WriteXml(xmlWriter)
                End Using
                tokenString = stringWriter.ToString()
            End Using
        End If
        Return tokenString
    End Function
    ''' <summary>
    ''' Must stay paired with SerializeToken and the base64 step in registros; blank input returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim tableContinuationToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            Using stringReader = New StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                tableContinuationToken = New TableContinuationToken()
                Using xmlReader = System.Xml.XmlReader.Create(stringReader)
                    tableContinuationToken.ReadXml(xmlReader)
                End Using
            End Using
        End If
        Return tableContinuationToken
    End Function
End Class
