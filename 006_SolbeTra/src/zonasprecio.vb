' Stores price tiers for one account, SKU and zone as a row in the Azure table "zonasprecio",
' keyed by the account as partition key and "sku-zona" as row key. The three-argument constructor
' sets the keys and opens the table, creating it if needed. insertar, update, insertOrUpdate and
' getItem then act on that single row. getItems instead reads one page of rows whose keys share a
' SKU-zone prefix and keeps the continuation token on the instance between calls. Every method
' except getItem returns early when authorizedAccess is False.
Imports ADOR
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Auth
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Table
Public Class zonasprecio
    Inherits TableEntity
    ''' <summary>
    ''' Every stored value is a string and defaults to empty, so unset tiers are written as empty
    ''' strings rather than left out.
    ''' </summary>
    Public Property fechaoperacion() As String = ""
    Public Property price1() As String = ""
    Public Property price2() As String = ""
    Public Property price3() As String = ""
    Public Property price4() As String = ""
    Public Property price5() As String = ""
    Public Property price6() As String = ""
    Public Property price7() As String = ""
    Public Property price8() As String = ""
    Public Property price9() As String = ""
    Public Property price10() As String = ""

    Public Property u1() As String = ""
    Public Property u2() As String = ""
    Public Property u3() As String = ""
    Public Property u4() As String = ""
    Public Property u5() As String = ""
    Public Property u6() As String = ""
    Public Property u7() As String = ""
    Public Property u8() As String = ""
    Public Property u9() As String = ""
    Public Property u10() As String = ""

    Public Property qty2() As String = ""
    Public Property qty3() As String = ""
    Public Property qty4() As String = ""
    Public Property qty5() As String = ""
    Public Property qty6() As String = ""
    Public Property qty7() As String = ""
    Public Property qty8() As String = ""
    Public Property qty9() As String = ""
    Public Property qty10() As String = ""

    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Set only on the access-denied path and by getItem; a successful insert or update leaves it
    ''' unchanged.
    ''' </summary>
    Public Mensaje As String
    Private Table As CloudTable
    Private tableClient As CloudTableClient
    Public galviren As SolbeTra
    ''' <summary>
    ''' Nothing makes getItems start at the first matching row; afterwards it holds the position
    ''' returned by the last page.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    Sub New(ByVal galviren As SolbeTra, ByVal sku As String, ByVal zona As String)
        Me.galviren = galviren
        Me.PartitionKey = galviren.getAccount
        ' For example, sku "A1" and zona "N" give RowKey "A1-N".
        Me.RowKey = sku + "-" + zona
        Dim cnx As String = gf.keyString((galviren.getAccount), "3284388892433223434", "ventas1")
        storageAccount = CloudStorageAccount.Parse(cnx)
        tableClient = storageAccount.CreateCloudTableClient()
        Me.Table = tableClient.GetTableReference("zonasprecio")
        ' Creating the table here means later Execute calls on this instance do not depend on it
        ' already existing.
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' Instances built this way have no table, account or galviren, so every operation on them
    ''' fails.
    ''' </summary>
    Sub New()

    End Sub



    ''' <summary>
    ''' Insert raises a storage exception if a row with the same keys already exists; nothing here
    ''' catches it.
    ''' </summary>
    Public Sub insertar()
        If galviren.authorizedAccess = False Then
            Mensaje = "Sin acceso a CydaRo"
            Return
        End If
        Dim tableins As TableOperation = TableOperation.Insert(Me)
        Table.Execute(tableins)
    End Sub
    Public Sub update()
        If galviren.authorizedAccess = False Then
            Mensaje = "Sin acceso a CydaRo"
            Return
        End If
        ' The "*" ETag makes Replace overwrite whatever version is stored, but Replace still fails
        ' if the row does not exist.
        ETag = "*"
        Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
        Table.Execute(replaceOperation)

    End Sub
    Public Sub insertOrUpdate()
        If galviren.authorizedAccess = False Then
            Mensaje = "Sin acceso a CydaRo"
            Return
        End If
        Table = tableClient.GetTableReference("zonasprecio")
        ' Reading first decides between Replace and Insert; the read and the write are two
        ' separate calls.
        Dim leer As TableOperation = TableOperation.Retrieve(Of zonasprecio)(Me.PartitionKey, Me.RowKey)
        Dim tr As TableResult = Table.Execute(leer)
        If tr.Result IsNot Nothing Then
            Me.update()
        Else
            Me.insertar()
        End If
    End Sub

    ''' <summary>
    ''' Performs no access check. When the row is found, it copies every stored field over this
    ''' instance.
    ''' </summary>
    Public Sub getItem()
        Dim leer As TableOperation = TableOperation.Retrieve(Of zonasprecio)(Me.PartitionKey, Me.RowKey)
        Dim tr As TableResult = Table.Execute(leer)
        If tr.Result IsNot Nothing Then
            Me.fechaoperacion = CType(tr.Result, zonasprecio).fechaoperacion
            Me.price1 = CType(tr.Result, zonasprecio).price1
            Me.price2 = CType(tr.Result, zonasprecio).price2
            Me.price3 = CType(tr.Result, zonasprecio).price3
            Me.price4 = CType(tr.Result, zonasprecio).price4
            Me.price5 = CType(tr.Result, zonasprecio).price5
            Me.price6 = CType(tr.Result, zonasprecio).price6
            Me.price7 = CType(tr.Result, zonasprecio).price7
            Me.price8 = CType(tr.Result, zonasprecio).price8
            Me.price9 = CType(tr.Result, zonasprecio).price9
            Me.price10 = CType(tr.Result, zonasprecio).price10
            Me.u1 = CType(tr.Result, zonasprecio).u1
            Me.u2 = CType(tr.Result, zonasprecio).u2
            Me.u3 = CType(tr.Result, zonasprecio).u3
            Me.u4 = CType(tr.Result, zonasprecio).u4
            Me.u5 = CType(tr.Result, zonasprecio).u5
            Me.u6 = CType(tr.Result, zonasprecio).u6
            Me.u7 = CType(tr.Result, zonasprecio).u7
            Me.u8 = CType(tr.Result, zonasprecio).u8
            Me.u9 = CType(tr.Result, zonasprecio).u9
            Me.u10 = CType(tr.Result, zonasprecio).u10
            Me.qty2 = CType(tr.Result, zonasprecio).qty2
            Me.qty3 = CType(tr.Result, zonasprecio).qty3
            Me.qty4 = CType(tr.Result, zonasprecio).qty4
            Me.qty5 = CType(tr.Result, zonasprecio).qty5
            Me.qty6 = CType(tr.Result, zonasprecio).qty6
            Me.qty7 = CType(tr.Result, zonasprecio).qty7
            Me.qty8 = CType(tr.Result, zonasprecio).qty8
            Me.qty9 = CType(tr.Result, zonasprecio).qty9
            Me.qty10 = CType(tr.Result, zonasprecio).qty10

            Mensaje = "Ok."
        Else
            Mensaje = "Zonaprice no encontrada"
        End If
    End Sub
    ''' <summary>
    ''' The storage account comes from this instance, so it must have been built with the
    ''' three-argument constructor. The partition filter uses the galviren argument, not
    ''' Me.galviren.
    ''' </summary>
    Public Function getItems(ByVal galviren As SolbeTra, ByVal skuZona As String) As List(Of zonasprecio)
        If galviren.authorizedAccess = False Then
            Return Nothing
        End If
        Dim tableClient As CloudTableClient = storageAccount.CreateCloudTableClient()
        ' Doubling single quotes keeps the value a valid OData string literal, e.g. "O'K" becomes
        ' "O''K".
        Dim safeSkuZona As String = Replace(skuZona, "'", "''")
        ' With skuZona "A1", rows from "A1-" up to "A1-" followed by the run of Z's are matched,
        ' which covers keys such as "A1-N".
        Dim filter As String = "PartitionKey eq '" & galviren.getAccount & "' and RowKey ge '" & safeSkuZona & "-' and RowKey lt '" & safeSkuZona & "-ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"
        Dim query As TableQuery(Of zonasprecio) = New TableQuery(Of zonasprecio)().Where(filter)
        Table = tableClient.GetTableReference("zonasprecio")
        Dim page As Integer = 0
        Dim mensajeLocal As String = ""
        ' Returns a single segment only. Callers fetch further pages by calling again until
        ' ContinuationTocken is Nothing.
        Dim res As TableQuerySegment(Of zonasprecio) = Table.ExecuteQuerySegmented(Of zonasprecio)(query, Me.ContinuationTocken)
        Me.ContinuationTocken = res.ContinuationToken
        Return res.Results
    End Function
End Class
