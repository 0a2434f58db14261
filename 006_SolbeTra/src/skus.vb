' Three Azure Table Storage entity classes are defined here, each bound to its own table
' ("seriesfolios", "skus", "skusGlobal"). Each one's storage account is picked from the RFC given
' to a keyed constructor. A keyed constructor sets PartitionKey and RowKey, parses the account and
' creates the table if it is missing. The parameterless constructors are what the storage library
' uses to build query results, and they leave no table attached, so writes and queries only work
' on keyed instances. Queries return one segment as XML text whose last element carries the
' continuation token; sending that text back as ContinuationString resumes at the next segment.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Text

''' <summary>
''' Row tying a serie and folio to a UUID, under two key layouts. The long constructor partitions by
''' UTC day with a time-plus-UUID row key. The four-argument constructor partitions by RFC with
''' serie+folio as the row key. A row is found only with keys built in the same layout it was
''' written with.
''' </summary>
Public Class seriesfolios
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    Public Property uuid As String
    Public Property Folio As String
    Public Property Serie As String
    ''' <summary>
    ''' Mensaje is a public field, not a property, so it is not saved with the row;
    ''' obtenerSerieFolio uses it to report the lookup outcome.
    ''' </summary>
    Public Mensaje As String
    Public ContinuationTockenString As String = ""


    Private Table As CloudTable
    Private tableClient As CloudTableClient

    ''' <summary>
    ''' Of the parameters, only UUID, RFC, folio and serie reach the entity or the account choice.
    ''' </summary>
    Sub New(ByVal UUID As String, ByVal RFC As String, ByVal correo As String, ByVal folio As String, ByVal serie As String, ByVal rfcReceptor As String, ByVal nombreReceptor As String, ByVal fechaTimbrado As String, ByVal PAC As String, ByVal estado As String, ByVal Total As String, ByVal Moneda As String, ByVal TipoDeCambio As String, ByVal tipo As String)
        ' The clock is read once, in UTC, so the day and the RowKey's trailing Z both mean UTC.
        Dim ahora As DateTime = DateTime.UtcNow
        PartitionKey = ahora.ToString("yyyy-MM-dd")
        ' The time part has a fixed width of 28 characters (10 for the date, T, 8 for the time, a
        ' dot, 7 fraction digits, Z). Row keys within a day therefore sort in write order, and the
        ' UUID always starts at index 28.
        RowKey = ahora.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & UUID 'fecha


        Me.uuid = UUID
        Me.Folio = folio
        Me.Serie = serie
        ' The RFC decides which storage account is used; CloudStorageAccount.Parse throws if the
        ' returned text is not a valid connection string, and then no table is bound.
        Dim keys As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(keys)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("seriesfolios")
        ' Every keyed construction sends a create-if-missing request, so the table exists before
        ' insertar, update or a query runs.
        Table.CreateIfNotExists()
    End Sub
    ''' <summary>
    ''' Lookup form: it sets only the keys and uuid, and obtenerSerieFolio then fills Serie and
    ''' Folio from the stored row.
    ''' </summary>
    Sub New(ByVal RFC As String, ByVal serie As String, ByVal folio As String, ByVal uuid As String)
        ' The RFC is kept with its original case here, while skus lowercases it, so callers must
        ' pass the same casing used when the row was written.
        PartitionKey = RFC
        ' Both parts are trimmed before joining, e.g. serie "A " and folio " 15" give the row key
        ' "A15".
        RowKey = serie.Trim + folio.Trim
        Me.uuid = uuid
        Dim keys As String = gf.keyString(RFC, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(keys)

        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("seriesfolios")
        Table.CreateIfNotExists()
    End Sub
    Sub New()

    End Sub

    Public Sub insertar()
        ' Insert fails with a conflict if a row with the same PartitionKey and RowKey already
        ' exists.
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        ' A wildcard ETag makes Replace unconditional: it overwrites whatever is stored, even if
        ' the row changed since it was read, but still fails when no row has these keys.
        ETag = "*"
        Dim replacedOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replacedOperation)
    End Sub

    ''' <summary>
    ''' Insert fails on an existing row and Replace fails on a missing one, so a point read first
    ''' picks the write that fits; the read and the write are separate requests.
    ''' </summary>
    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("seriesfolios")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of seriesfolios)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(retrieveOperation)
        If Not result.Result Is Nothing Then
            update()
        Else
            insertar()
        End If

    End Sub

    ''' <summary>
    ''' Reads the row at the current keys and copies its Serie, Folio and uuid over this instance's
    ''' values; on a miss they stay unchanged and only Mensaje changes.
    ''' </summary>
    Public Sub obtenerSerieFolio()
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of seriesfolios)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(retrieveOperation)
        If Not result.Result Is Nothing Then
            Me.Serie = CType(result.Result, seriesfolios).Serie
            Me.Folio = CType(result.Result, seriesfolios).Folio
            Me.uuid = CType(result.Result, seriesfolios).uuid
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub
    ''' <summary>
    ''' Returns one result segment as a &lt;seriesfolios&gt; document, with a &lt;factura&gt;
    ''' element per row and a trailing ContinuationString element.
    ''' </summary>
    Public Function obtenerseriesfoliosCompleto(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("seriesfolios")
        Dim arch As TableQuery(Of seriesfolios) = New TableQuery(Of seriesfolios)().Where(filtro)
        Dim c = 0
        Dim xml As String = ""
        Dim token As TableContinuationToken = Nothing
        ' In Visual Basic, Nothing compares equal to "", so both a missing and an empty
        ' ContinuationString start from the first row.
        If ContinuationString <> "" Then
            token = DeserializeToken(ContinuationString)
        End If


        Dim r As TableQuerySegment(Of seriesfolios)
        ' An empty or Nothing filter runs an unfiltered query, which returns a segment of the
        ' whole table.
        If String.IsNullOrEmpty(filtro) Then
            r = Table.ExecuteQuerySegmented(Of seriesfolios)(New TableQuery(Of seriesfolios)(), token, Nothing, Nothing)
        Else
            r = Table.ExecuteQuerySegmented(Of seriesfolios)(arch, token, Nothing, Nothing)
        End If

        ' After this line the token is Nothing when this segment was the last one, and otherwise
        ' marks where the next segment begins.
        token = r.ContinuationToken
        xml &= "<seriesfolios>" & vbNewLine

        For Each i In r.Results


            xml &= "<factura"
            ' SecurityElement.Escape also escapes the single quote, which matters because every
            ' attribute value is single-quoted.
            xml &= " PartitionKey='" & System.Security.SecurityElement.Escape(i.PartitionKey) & "'"
            xml &= " RowKey='" & System.Security.SecurityElement.Escape(i.RowKey) & "'"
            xml &= " Timestamp='" & i.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xml &= " serie='" & System.Security.SecurityElement.Escape(i.Serie) & "'"
            xml &= " folio='" & System.Security.SecurityElement.Escape(i.Folio) & "'"
            xml &= " uuid='" & System.Security.SecurityElement.Escape(i.uuid) & "'"

            xml &= " />" & vbNewLine
        Next

        xml &= "<ContinuationString tocken='" & vbNewLine
        ' On the last segment the token is Nothing and the tocken attribute holds only the
        ' newline.
        If Not token Is Nothing Then
            Dim tokenstring As String = SerializeToken(token)
            ' The token's XML is Base64-encoded so it can sit inside an attribute value;
            ' DeserializeToken reverses both steps when the text comes back.
            Dim plainTextBytes = System.Text.Encoding.UTF8.GetBytes(tokenstring)
            Dim base64ContinuationString As String = System.Convert.ToBase64String(plainTextBytes)
            xml &= base64ContinuationString
        End If

        xml &= "'>" & vbNewLine
        xml &= "</ContinuationString>" & vbNewLine
        xml &= "</seriesfolios>" & vbNewLine
        Return xml
    End Function
    ''' <summary>
    ''' Produces the same document as obtenerseriesfoliosCompleto; the only difference is that the
    ''' opening tag is written before the query runs.
    ''' </summary>
    Public Function obtenerseriesfolios(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("seriesfolios")
        Dim arch As TableQuery(Of seriesfolios) = New TableQuery(Of seriesfolios)().Where(filtro)
        Dim c = 0
        Dim xml As String = ""

        xml &= "<seriesfolios>" & vbNewLine


        Dim token As TableContinuationToken = Nothing
        If ContinuationString <> "" Then
            token = DeserializeToken(ContinuationString)
        End If


        Dim r As TableQuerySegment(Of seriesfolios)
        If String.IsNullOrEmpty(filtro) Then
            r = Table.ExecuteQuerySegmented(Of seriesfolios)(New TableQuery(Of seriesfolios)(), token, Nothing, Nothing)
        Else
            r = Table.ExecuteQuerySegmented(Of seriesfolios)(arch, token, Nothing, Nothing)
        End If

        token = r.ContinuationToken


        For Each i In r.Results


            xml &= "<factura"
            xml &= " PartitionKey='" & System.Security.SecurityElement.Escape(i.PartitionKey) & "'"
            xml &= " RowKey='" & System.Security.SecurityElement.Escape(i.RowKey) & "'"
            xml &= " Timestamp='" & i.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            xml &= " serie='" & System.Security.SecurityElement.Escape(i.Serie) & "'"
            xml &= " folio='" & System.Security.SecurityElement.Escape(i.Folio) & "'"
            xml &= " uuid='" & System.Security.SecurityElement.Escape(i.uuid) & "'"

            xml &= " />" & vbNewLine
        Next

        xml &= "<ContinuationString tocken='" & vbNewLine
        If Not token Is Nothing Then
            Dim tokenstring As String = SerializeToken(token)
            Dim plainTextBytes = System.Text.Encoding.UTF8.GetBytes(tokenstring)
            Dim base64ContinuationString As String = System.Convert.ToBase64String(plainTextBytes)
            xml &= base64ContinuationString
        End If

        xml &= "'>" & vbNewLine
        xml &= "</ContinuationString>" & vbNewLine
        xml &= "</seriesfolios>" & vbNewLine
        Return xml
    End Function
    ''' <summary>
    ''' Turns a token into its XML text; a Nothing token gives Nothing.
    ''' </summary>
    Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim tokenstring As String = Nothing
        If token IsNot Nothing Then
            Using ms = New IO.StringWriter()
                Using writer = Xml.XmlWriter.Create(ms)
                    token.WriteXml(writer)
                End Using
                ' The XmlWriter is closed by the inner Using before the StringWriter is read, so
                ' its buffered output is flushed into ms first.
                tokenstring = ms.ToString()
            End Using
        End If
        Return tokenstring
    End Function
    ''' <summary>
    ''' Reverses the query methods' encoding: it decodes Base64 to UTF-8 XML and then reads the
    ''' token from that XML. Empty or whitespace input gives Nothing.
    ''' </summary>
    Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim continuationToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            ' Text that is not valid Base64 makes Convert.FromBase64String throw a
            ' FormatException, which reaches the query's caller.
            Using ms = New IO.StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                continuationToken = New TableContinuationToken()
                Using reader = Xml.XmlReader.Create(ms)
                    continuationToken.ReadXml(reader)
                End Using
            End Using
        End If
        Return continuationToken
    End Function

End Class
''' <summary>
''' Row per taxpayer in the "skus" table: the lowercased RFC is the partition, and the row key is
''' the UTC write time followed by the lowercased GUID.
''' </summary>
Public Class skus
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Defaults to "" so a row built by the two-argument constructor stores an empty zona rather
    ''' than none.
    ''' </summary>
    Public Property zona As String = ""
    Public Mensaje As String

    Private Table As CloudTable
    Private tableClient As CloudTableClient

    Sub New(ByVal RFC As String, ByVal GUID As String)
        ' Lowercasing the RFC means a filter on PartitionKey must use the lowercase form to match.
        PartitionKey = RFC.ToLower
        ' The GUID is lowercased and trimmed, so " ABC " and "abc" produce the same suffix.
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim 'fecha
        Dim keys As String = gf.keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(keys)

        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("skus")
        Table.CreateIfNotExists()
    End Sub

    Sub New(ByVal RFC As String, ByVal GUID As String, ByVal Zona As String)
        PartitionKey = RFC.ToLower
        RowKey = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim 'fecha
        Me.zona = Zona
        Dim keys As String = gf.keyString(RFC, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(keys)

        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("skus")
        Table.CreateIfNotExists()
    End Sub

    Sub New()

    End Sub

    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        ETag = "*"
        Dim replacedOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replacedOperation)
    End Sub

    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("skus")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of skus)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(retrieveOperation)
        If Not result.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    Public Function obtenerskus(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("skus")
        Dim arch As TableQuery(Of skus) = New TableQuery(Of skus)().Where(filtro)
        Dim c = 0
        Dim xml As String = ""

        xml &= "<skus>" & vbNewLine


        ' With no ContinuationString, an empty token object is passed instead of Nothing.
        Dim token As TableContinuationToken = New TableContinuationToken
        If ContinuationString <> "" Then
            token = DeserializeToken(ContinuationString)
        End If


        ' The filter goes through as given, with no separate branch for an empty filter as in
        ' seriesfolios.
        Dim r As TableQuerySegment(Of skus) = Table.ExecuteQuerySegmented(Of skus)(arch, token, Nothing, Nothing)
        token = r.ContinuationToken


        For Each i In r.Results


            xml &= "<sku"
            xml &= " PartitionKey='" & System.Security.SecurityElement.Escape(i.PartitionKey) & "'"
            xml &= " RowKey='" & System.Security.SecurityElement.Escape(i.RowKey) & "'"
            xml &= " Timestamp='" & i.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            ' Escape handles the single quote in zona, as the attribute is single-quoted.
            xml &= " zona='" & System.Security.SecurityElement.Escape(i.zona) & "'"

            xml &= " />" & vbNewLine
        Next

        ' Same trailer format as seriesfolios, so one client routine can read the continuation
        ' text from either document.
        xml &= "<ContinuationString tocken='" & vbNewLine
        If Not token Is Nothing Then
            Dim tokenstring As String = SerializeToken(token)
            Dim plainTextBytes = System.Text.Encoding.UTF8.GetBytes(tokenstring)
            Dim base64ContinuationString As String = System.Convert.ToBase64String(plainTextBytes)
            xml &= base64ContinuationString
        End If


        xml &= "'>" & vbNewLine
        xml &= "</ContinuationString>" & vbNewLine
        xml &= "</skus>" & vbNewLine
        Return xml
    End Function

    Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim tokenstring As String = Nothing
        If token IsNot Nothing Then
            Using ms = New IO.StringWriter()
                Using writer = Xml.XmlWriter.Create(ms)
                    token.WriteXml(writer)
                End Using
                tokenstring = ms.ToString()
            End Using
        End If
        Return tokenstring
    End Function
    Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim continuationToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            Using ms = New IO.StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                continuationToken = New TableContinuationToken()
                Using reader = Xml.XmlReader.Create(ms)
                    continuationToken.ReadXml(reader)
                End Using
            End Using
        End If
        Return continuationToken
    End Function

    ''' <summary>
    ''' Turns any value into a Decimal, using 0 when parsing fails for any reason. For example
    ''' "12.5" gives 12.5 under the current culture, while "abc" or Nothing gives 0.
    ''' </summary>
    Function Val2(ByVal s) As Decimal
        Try
            Return Decimal.Parse(s)
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
''' <summary>
''' Cross-taxpayer SKU log in "skusGlobal": rows are keyed by UTC day and write time, and the RFC is
''' stored as a property.
''' </summary>
Public Class skusGlobal
    Inherits TableEntity
    Private storageAccount As CloudStorageAccount
    Public Property rfc As String

    Public Mensaje As String

    Private Table As CloudTable
    Private tableClient As CloudTableClient

    Sub New(ByVal GUID As String, ByVal rfc As String)
        ' Rows are partitioned by the UTC day and the taxpayer is only a property. A filter on
        ' rfc alone therefore has to read every partition.
        Dim ahora As DateTime = DateTime.UtcNow
        PartitionKey = ahora.ToString("yyyy-MM-dd")
        ' As in seriesfolios, the first 28 characters are the timestamp, so rows within a day sort
        ' by write time; the lowercased, trimmed GUID follows.
        RowKey = ahora.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & GUID.ToLower.Trim 'fecha
        Me.rfc = rfc
        ' The account is still chosen from the RFC, so each taxpayer's "skusGlobal" table lives in
        ' the account picked for that RFC.
        Dim keys As String = gf.keyString(rfc, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(keys)

        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("skusGlobal")
        Table.CreateIfNotExists()
    End Sub

    Sub New()

    End Sub

    Public Sub insertar()
        Dim insertOperation As TableOperation = TableOperation.Insert(Me)
        Table.Execute(insertOperation)
    End Sub

    Public Sub update()
        ETag = "*"
        Dim replacedOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replacedOperation)
    End Sub

    Public Sub insertOrUpdate()
        Table = tableClient.GetTableReference("skusGlobal")
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of skus)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(retrieveOperation)
        If Not result.Result Is Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    ''' <summary>
    ''' Returns one segment as a &lt;skus&gt; document with an rfc attribute per row, using the same
    ''' continuation trailer as the other classes.
    ''' </summary>
    Public Function obtenerskus(filtro As String, ContinuationString As String) As String
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("skusGlobal")
        Dim arch As TableQuery(Of skusGlobal) = New TableQuery(Of skusGlobal)().Where(filtro)
        Dim c = 0
        Dim xml As String = ""

        xml &= "<skus>" & vbNewLine


        ' With no ContinuationString, an empty token object is passed instead of Nothing.
        Dim token As TableContinuationToken = New TableContinuationToken
        If ContinuationString <> "" Then
            token = DeserializeToken(ContinuationString)
        End If


        Dim r As TableQuerySegment(Of skusGlobal) = Table.ExecuteQuerySegmented(Of skusGlobal)(arch, token, Nothing, Nothing)
        token = r.ContinuationToken


        For Each i In r.Results


            xml &= "<sku"
            xml &= " PartitionKey='" & System.Security.SecurityElement.Escape(i.PartitionKey) & "'"
            xml &= " RowKey='" & System.Security.SecurityElement.Escape(i.RowKey) & "'"
            xml &= " Timestamp='" & i.Timestamp.ToString("yyyy-MM-ddTHH:mm:ss.fffffffZ") & "'"
            ' The rfc property is written out escaped, so a filter on rfc can be checked against
            ' the returned rows.
            xml &= " rfc='" & System.Security.SecurityElement.Escape(i.rfc) & "'"

            xml &= " />" & vbNewLine
        Next

        xml &= "<ContinuationString tocken='" & vbNewLine
        ' A Nothing token after the query means no more segments, and the tocken attribute is left
        ' empty.
        If Not token Is Nothing Then
            Dim tokenstring As String = SerializeToken(token)
            Dim plainTextBytes = System.Text.Encoding.UTF8.GetBytes(tokenstring)
            Dim base64ContinuationString As String = System.Convert.ToBase64String(plainTextBytes)
            xml &= base64ContinuationString
        End If


        xml &= "'>" & vbNewLine
        xml &= "</ContinuationString>" & vbNewLine
        xml &= "</skus>" & vbNewLine
        Return xml
    End Function

    ''' <summary>
    ''' Same XML serialization as in the other classes, so a token from any of them decodes the same
    ''' way.
    ''' </summary>
    Shared Function SerializeToken(ByVal token As TableContinuationToken) As String
        Dim tokenstring As String = Nothing
        If token IsNot Nothing Then
            Using ms = New IO.StringWriter()
                Using writer = Xml.XmlWriter.Create(ms)
                    token.WriteXml(writer)
                End Using
                tokenstring = ms.ToString()
            End Using
        End If
        Return tokenstring
    End Function
    ''' <summary>
    ''' Empty or whitespace input gives Nothing; otherwise the text must be Base64 of the token's
    ''' UTF-8 XML, as the query methods produce it.
    ''' </summary>
    Shared Function DeserializeToken(ByVal token As String) As TableContinuationToken
        Dim continuationToken As TableContinuationToken = Nothing
        If Not String.IsNullOrWhiteSpace(token) Then
            Using ms = New IO.StringReader(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(token)))
                continuationToken = New TableContinuationToken()
                Using reader = Xml.XmlReader.Create(ms)
                    continuationToken.ReadXml(reader)
                End Using
            End Using
        End If
        Return continuationToken
    End Function
End Class
