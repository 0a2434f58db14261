' Reads invoice records from Azure Table Storage into an entity whose string properties mirror the
' stored columns. An instance built with an rfc value connects to a storage account.
' obtenerFacturas or obtenerFacturas32 then query the Facturas33 or FacturasNew table one segment
' at a time, keeping the continuation token on the instance for the next call. obtenerFactura
' reads a single row by this instance's PartitionKey and RowKey from whichever table the last
' query selected, copies its fields onto itself and reports the outcome in Mensaje.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Public Class descargaFactura
    Inherits TableEntity
    ''' <summary>
    ''' Assigned only by the rfc constructor, so an instance made with the parameterless constructor
    ''' has no account and cannot run either query method.
    ''' </summary>
    Dim storageAccount As CloudStorageAccount
    Dim _Correo As String
    Property Correo As String
        Get
            Return _Correo
        End Get
        Set(value As String)
            _Correo = value
        End Set
    End Property
    Dim _Folio As String
    Property Folio As String
        Get
            Return _Folio
        End Get
        Set(value As String)
            _Folio = value
        End Set
    End Property
    Dim _Serie As String
    Property Serie As String
        Get
            Return _Serie
        End Get
        Set(value As String)
            _Serie = value
        End Set
    End Property
    Dim _rfcReceptor As String
    Property rfcReceptor As String
        Get
            Return _rfcReceptor
        End Get
        Set(value As String)
            _rfcReceptor = value
        End Set
    End Property
    Dim _NombreReceptor As String
    Property NombreReceptor As String
        Get
            Return _NombreReceptor
        End Get
        Set(value As String)
            _NombreReceptor = value
        End Set
    End Property
    Dim _fechaTimbrado As String
    Property fechaTimbrado As String
        Get
            Return _fechaTimbrado
        End Get
        Set(value As String)
            _fechaTimbrado = value
        End Set
    End Property
    Dim _PAC As String
    Property PAC As String
        Get
            Return _PAC
        End Get
        Set(value As String)
            _PAC = value
        End Set
    End Property
    Dim _Estado As String
    Property Estado As String
        Get
            Return _Estado
        End Get
        Set(value As String)
            _Estado = value
        End Set
    End Property
    Dim _tipo As String
    Property tipo As String
        Get
            Return _tipo
        End Get
        Set(value As String)
            _tipo = value
        End Set
    End Property
    Dim _importe As String
    Property importe As String
        Get
            Return _importe
        End Get
        Set(value As String)
            _importe = value
        End Set
    End Property
    Dim _impuesto As String
    Property impuesto As String
        Get
            Return _impuesto
        End Get
        Set(value As String)
            _impuesto = value
        End Set
    End Property
    Dim _total As String
    Property total As String
        Get
            Return _total
        End Get
        Set(value As String)
            _total = value
        End Set
    End Property
    Dim _moneda As String
    Property moneda As String
        Get
            Return _moneda
        End Get
        Set(value As String)
            _moneda = value
        End Set
    End Property
    Dim _tipoDeCambio As String
    Property tipoDeCambio As String
        Get
            Return _tipoDeCambio
        End Get
        Set(value As String)
            _tipoDeCambio = value
        End Set
    End Property
    Dim _correoenviado As String
    Property correoenviado As String
        Get
            Return _correoenviado
        End Get
        Set(value As String)
            _correoenviado = value
        End Set
    End Property
    ''' <summary>
    ''' Set only by obtenerFactura: "Ok." when the row was found, otherwise the not-found text.
    ''' </summary>
    Public Mensaje As String
    ''' <summary>
    ''' Both query methods read and overwrite this one field. Nothing asks the service for the first
    ''' segment, and the service returns Nothing once the last segment has been read.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    ''' <summary>
    ''' Assigned only inside obtenerFacturas and obtenerFacturas32, so one of them must run on this
    ''' instance before obtenerFactura, which reads from this table.
    ''' </summary>
    Private Table As CloudTable
    Private tableClient As CloudTableClient

    ''' <summary>
    ''' The rfc is trimmed and upper-cased before gf.keyString builds the text, which
    ''' CloudStorageAccount.Parse must accept as a storage connection string or the constructor
    ''' throws.
    ''' </summary>
    Sub New(ByVal rfc As String)
        Dim keyString As String = gf.keyString(rfc.Trim.ToUpper, "3284388892433223434", "zaldatra")
        storageAccount = CloudStorageAccount.Parse(keyString)
        tableClient = storageAccount.CreateCloudTableClient()
    End Sub

    ''' <summary>
    ''' TableQuery(Of descargaFactura) needs a parameterless constructor to create one instance per
    ''' returned row, and this is it.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub obtenerFactura()
        ' Retrieves by the PartitionKey and RowKey already set on this instance, materialised as
        ' Facturas33 rather than as this class.
        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of Facturas33)(Me.PartitionKey, Me.RowKey)
        Dim result As TableResult = Table.Execute(retrieveOperation)
        ' The storage client leaves Result as Nothing when no row has these keys.
        If Not result.Result Is Nothing Then
            ' Each column is copied one by one. On the not-found branch none are touched, so
            ' properties keep whatever values they held before.
            Correo = DirectCast(result.Result, Facturas33).Correo
            Folio = DirectCast(result.Result, Facturas33).Folio
            Serie = DirectCast(result.Result, Facturas33).Serie
            rfcReceptor = DirectCast(result.Result, Facturas33).rfcReceptor
            NombreReceptor = DirectCast(result.Result, Facturas33).NombreReceptor
            fechaTimbrado = DirectCast(result.Result, Facturas33).fechaTimbrado
            PAC = DirectCast(result.Result, Facturas33).PAC
            Estado = DirectCast(result.Result, Facturas33).Estado
            tipo = DirectCast(result.Result, Facturas33).tipo
            importe = DirectCast(result.Result, Facturas33).importe
            impuesto = DirectCast(result.Result, Facturas33).impuesto
            total = DirectCast(result.Result, Facturas33).total
            moneda = DirectCast(result.Result, Facturas33).moneda
            tipoDeCambio = DirectCast(result.Result, Facturas33).tipoDeCambio
            correoenviado = DirectCast(result.Result, Facturas33).correoenviado
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro factura"
        End If
    End Sub
    ''' <summary>
    ''' filtro is an OData filter string such as "PartitionKey eq 'X'". An empty filter returns the
    ''' table's rows unfiltered.
    ''' </summary>
    Public Function obtenerFacturas(ByVal filtro As String) As List(Of descargaFactura)
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("Facturas33")
        Dim query As TableQuery(Of descargaFactura) = New TableQuery(Of descargaFactura)().Where(filtro)
        Dim total As Integer = 0
        Dim xsql As String = ""
        ' Returns only one segment, which the service caps at 1000 entities and which can be empty
        ' while a token is still returned. Callers loop until ContinuationTocken is Nothing to get
        ' every match.
        Dim segment As TableQuerySegment(Of descargaFactura) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = segment.ContinuationToken
        Return segment.Results
    End Function
    ''' <summary>
    ''' Same paging as obtenerFacturas, but against the FacturasNew table, sharing the same stored
    ''' continuation token.
    ''' </summary>
    Public Function obtenerFacturas32(ByVal filtro As String) As List(Of descargaFactura)
        Dim tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("FacturasNew")
        Dim query As TableQuery(Of descargaFactura) = New TableQuery(Of descargaFactura)().Where(filtro)
        Dim total As Integer = 0
        Dim xsql As String = ""
        Dim segment As TableQuerySegment(Of descargaFactura) = Table.ExecuteQuerySegmented(query, ContinuationTocken)
        ContinuationTocken = segment.ContinuationToken
        Return segment.Results
    End Function
End Class
