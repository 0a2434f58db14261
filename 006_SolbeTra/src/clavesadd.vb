Imports System.Data.SqlClient
Imports System.Data
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Auth

''' <summary>
''' Table entity in the "clavesaddcloud" table, keyed by account (PartitionKey) and article key
''' (RowKey); the keyed constructors open the table, and the instance methods then read or write the
''' row for those keys.
''' </summary>
Public Class clavesadd
    Inherits TableEntity

    ''' <summary>
    ''' Every payload property defaults to "", so an entity built from keys alone carries empty
    ''' strings, not Nothing, in each field.
    ''' </summary>
    Public Property articulo As String = ""
    Public Property cantidad As String = ""
    Public Property precio As String = ""
    Public Property usuario As String = ""
    Public Property usufecha As String = ""
    Public Property usuhora As String = ""
    Public Property dato1 As String = ""
    Public Property dato2 As String = ""

    ''' <summary>
    ''' Only the keyed constructors set storageAccount, Table and tableClient; an instance from the
    ''' parameterless constructor has none of them.
    ''' </summary>
    Private storageAccount As CloudStorageAccount

    ''' <summary>
    ''' Holds the Spanish text of the last rejected or unmatched call; no method clears it, so a
    ''' later successful call leaves the old text in place.
    ''' </summary>
    Public Mensaje As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    ''' <summary>
    ''' When set, galviren.authorizedAccess decides access; when Nothing, access depends only on
    ''' whether a table was opened.
    ''' </summary>
    Public galviren As SolbeTra

    ''' <summary>
    ''' RowKey is uppercased and trimmed, so " ab12 " and "AB12" address the same row.
    ''' </summary>
    Public Sub New(galviren As SolbeTra, claveArticulo As String)
        Me.galviren = galviren
        PartitionKey = galviren.getAccount
        RowKey = claveArticulo.ToUpper.Trim
        ' The connection string comes from gf.keyString for this account, and CreateIfNotExists
        ' makes a storage request on every construction.
        Dim conStr As String = gf.keyString(galviren.getAccount, "3284388892433223434", "ventas1")

        storageAccount = CloudStorageAccount.Parse(conStr)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("clavesaddcloud")
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' The key must equal the literal exactly; otherwise Mensaje is set and the constructor returns
    ''' with no keys and Table Nothing, so insertar, update and insertOrUpdate then report no
    ''' access.
    ''' </summary>
    Public Sub New(key As String, account As String, claveArticulo As String)
        If key <> "YOUR_ACCESS_KEY" Then
            Mensaje = "Error llave erronea"
            Exit Sub
        End If
        PartitionKey = account
        RowKey = claveArticulo.ToUpper.Trim
        Dim conStr As String = gf.keyString(account, "3284388892433223434", "ventas1")
        storageAccount = CloudStorageAccount.Parse(conStr)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("clavesaddcloud")
        Table.CreateIfNotExists()
    End Sub

    ''' <summary>
    ''' Retrieve and TableQuery(Of clavesadd) create instances through this constructor, so these
    ''' instances have no table of their own.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' With a session, access follows galviren.authorizedAccess; without one, it is granted
    ''' whenever a keyed constructor opened the table.
    ''' </summary>
    Private Function accesoAutorizado() As Boolean
        If galviren Is Nothing Then Return Table IsNot Nothing
        Return galviren.authorizedAccess
    End Function
    Public Sub insertar()
        If accesoAutorizado() = False Then
            Mensaje = "Sin acceso a CydaRo"
            Exit Sub
        End If
        ' Insert fails at the service, and Execute throws, if a row with the same PartitionKey and
        ' RowKey already exists.
        Dim operation1 As TableOperation = TableOperation.Insert(Me)
        Table.Execute(operation1)
    End Sub

    Public Sub update()
        If accesoAutorizado() = False Then
            Mensaje = "Sin acceso a CydaRo"
            Exit Sub
        End If
        ' ETag "*" makes Replace unconditional, overwriting the stored row whatever its version;
        ' Replace still throws if the row does not exist.
        ETag = "*"
        Dim operation1 As TableOperation = TableOperation.Replace(Me)
        Table.Execute(operation1)
    End Sub
    Public Sub delete()
        ' The "*" ETag deletes regardless of version; a missing row makes Execute throw.
        ETag = "*"
        Dim operation1 As TableOperation = TableOperation.Delete(Me)
        Table.Execute(operation1)
    End Sub

    Public Sub insertOrUpdate()
        If accesoAutorizado() = False Then
            Mensaje = "Sin acceso a CydaRo"
            Exit Sub
        End If
        ' A point Retrieve chooses update when the row exists and insertar when it does not; both
        ' recheck access before writing.
        Table = tableClient.GetTableReference("clavesaddcloud")
        Dim operation1 As TableOperation = TableOperation.Retrieve(Of clavesadd)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(operation1)
        If result.Result IsNot Nothing Then
            update()
        Else
            insertar()
        End If
    End Sub

    ''' <summary>
    ''' On a hit, copies every payload field from the stored row into this instance; on a miss,
    ''' leaves the fields as they were and sets Mensaje.
    ''' </summary>
    Public Sub getItem()
        Dim operation1 As TableOperation = TableOperation.Retrieve(Of clavesadd)(PartitionKey, RowKey)
        Dim result As TableResult = Table.Execute(operation1)
        If result.Result IsNot Nothing Then
            articulo = CType(result.Result, clavesadd).articulo
            cantidad = CType(result.Result, clavesadd).cantidad
            precio = CType(result.Result, clavesadd).precio
            usuario = CType(result.Result, clavesadd).usuario
            usufecha = CType(result.Result, clavesadd).usufecha
            usuhora = CType(result.Result, clavesadd).usuhora
            dato1 = CType(result.Result, clavesadd).dato1
            dato2 = CType(result.Result, clavesadd).dato2
        Else
            Mensaje = "Clave no encontrada"
        End If
    End Sub

    ''' <summary>
    ''' Shared by both getClavessAdd overloads: each call resumes from this token and stores the
    ''' next one, which is Nothing after the last segment; set it to Nothing to restart.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    ''' <summary>
    ''' Returns one segment of the session account's rows whose RowKey starts with sku followed by
    ''' "===", or Nothing without querying when access is denied; needs storageAccount, so the
    ''' instance must come from a keyed constructor.
    ''' </summary>
    Public Function getClavessAdd(galviren As SolbeTra, sku As String) As List(Of clavesadd)
        If galviren.authorizedAccess() = False Then
            Return Nothing
        End If
        Dim tableClient As CloudTableClient
        Dim query As TableQuery(Of clavesadd)
        Dim queryString As String
        tableClient = storageAccount.CreateCloudTableClient()

        ' Single quotes are doubled for the OData filter. For sku "A1" the range runs from "A1==="
        ' up to, but not including, "A1===" plus the run of Z characters, so "A1===B7" matches
        ' while "A1" alone does not.
        queryString = "PartitionKey eq '" & Replace(galviren.getAccount, "'", "''") & "' " &
            "and RowKey ge '" & Replace(sku, "'", "''") & "===' " &
            "and RowKey lt '" & Replace(sku, "'", "''") & "===ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"

        query = New TableQuery(Of clavesadd)().Where(queryString)
        Table = tableClient.GetTableReference("clavesaddcloud")
        Dim nCount = 0
        Dim strME As String = ""
        ' ExecuteQuerySegmented returns at most one page, so callers loop while ContinuationTocken
        ' is not Nothing to collect every match.
        Dim resultado = Table.ExecuteQuerySegmented(Of clavesadd)(query, ContinuationTocken)
        ContinuationTocken = resultado.ContinuationToken
        Return resultado.Results
    End Function

    ''' <summary>
    ''' Takes the account directly and runs the same prefix query with the shared token; a wrong key
    ''' sets Mensaje and returns Nothing.
    ''' </summary>
    Public Function getClavessAdd(key As String, account As String, sku As String) As List(Of clavesadd)
        If key <> "YOUR_ACCESS_KEY" Then
            Mensaje = "Error llave erronea"
            Return Nothing
        End If
        Dim tableClient As CloudTableClient
        Dim query As TableQuery(Of clavesadd)
        Dim queryString As String
        tableClient = storageAccount.CreateCloudTableClient()

        queryString = "PartitionKey eq '" & Replace(account, "'", "''") & "' " &
            "and RowKey ge '" & Replace(sku, "'", "''") & "===' " &
            "and RowKey lt '" & Replace(sku, "'", "''") & "===ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ'"

        query = New TableQuery(Of clavesadd)().Where(queryString)
        Table = tableClient.GetTableReference("clavesaddcloud")
        Dim nCount = 0
        Dim strME As String = ""
        Dim resultado = Table.ExecuteQuerySegmented(Of clavesadd)(query, ContinuationTocken)
        ContinuationTocken = resultado.ContinuationToken
        Return resultado.Results
    End Function


End Class
