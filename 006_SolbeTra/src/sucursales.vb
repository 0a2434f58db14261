Imports System.Security.Claims
Imports System.Collections.Generic
Imports System.Linq
Imports Microsoft.Azure.ActiveDirectory.GraphClient
Imports Microsoft.IdentityModel.Clients.ActiveDirectory
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Queue
Imports Microsoft.WindowsAzure.Storage.Table
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Drawing.Imaging  'libreria de manejo de imagenes
Imports System.Web
Imports System.Web.UI.WebControls

Imports System.Xml.Serialization
Imports Cassandra
Imports Newtonsoft.Json
Imports RestSharp
Imports System.Security.Cryptography

Public Class sucursales
    Inherits TableEntity
    Public Property basedatos As String = ""
    Public Property descripcion As String = ""
    Public Property dispositivo As String = ""
    Public Property driver As String = ""
    Public Property formato As String = ""
    Public Property ip As String = ""
    Public Property latitud As String = ""
    Public Property longitud As String = ""
    Public Property marca As String = ""
    Public Property passworddb As String = ""
    Public Property puerto As Integer = 0
    Public Property region As String = ""
    Public Property usuariodb As String = ""
    Public Property cerrado As String = ""
    Public Property zona As String = ""


    ''' <summary>
    ''' These three fields are set only by the three-argument constructor, and every data method
    ''' goes through Table, so an instance built with the empty constructor cannot insert, update or
    ''' query until it has been replaced by one built with keys.
    ''' </summary>
    Dim storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Holds the paging position between calls to obtenersucursales; it starts as Nothing, which
    ''' makes the first call read from the beginning.
    ''' </summary>
    Public ContinuationTocken As TableContinuationToken = Nothing
    ''' <summary>
    ''' Receives the outcome text of obtenersucursal ("Ok." or not found) and the "Access denied"
    ''' text from obtenersucursales, since those methods do not return a status string.
    ''' </summary>
    Public Mensaje As String
    Dim Table As CloudTable
    Dim tableClient As CloudTableClient
    Public Sub New(ByVal galviren As SolbeTra, ByVal PartitionKey As String, ByVal GUID As String)
        Me.PartitionKey = PartitionKey
        Me.RowKey = GUID


        ' keyString produces the storage connection string from the caller's account; the table is
        ' then created on first use, and every construction makes this existence call to the
        ' service.
        Dim azurekey = keyString(galviren.getAccount, "3284388892433223434", "ventas0")
        storageAccount = CloudStorageAccount.Parse(azurekey)
        tableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient.GetTableReference("sucursales")
        Table.CreateIfNotExists()

    End Sub

    ''' <summary>
    ''' Parameterless constructor needed by the storage client, which builds instances this way when
    ''' it materializes retrieved rows and query results.
    ''' </summary>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' Reports every outcome as text instead of throwing; Insert fails when a row with the same
    ''' PartitionKey and RowKey already exists, and that failure comes back as "Error: " plus the
    ''' service message.
    ''' </summary>
    Function insertar(ByVal GalviRen As SolbeTra) As String
        If GalviRen.authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            Dim insertOperation As TableOperation = TableOperation.Insert(Me)
            Table.Execute(insertOperation)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try

    End Function
    Function update(ByVal GalviRen As SolbeTra) As String
        If GalviRen.authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            ' The "*" ETag makes Replace unconditional, so the stored row is overwritten even if
            ' it changed since it was read; Replace still fails when no row with these keys
            ' exists.
            Me.ETag = "*"
            Dim replaceOperation As TableOperation = TableOperation.Replace(Me)
            Table.Execute(replaceOperation)
            Return "Ok."
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Reads the row by its keys and then picks Replace or Insert; the chosen branch repeats the
    ''' access check, and if the row appears or disappears between the read and the write, that call
    ''' returns its "Error: " text.
    ''' </summary>
    Function insertOrUpdate(ByVal GalviRen As SolbeTra) As String
        If GalviRen.authorizedAccess() = False Then
            Return "Access denied"
        End If
        Try
            Table = tableClient.GetTableReference("sucursales")
            Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of sucursales)(Me.PartitionKey, Me.RowKey)
            Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)
            Dim res As String = ""
            If retrievedResult.Result IsNot Nothing Then
                res = update(GalviRen)
            Else

                res = insertar(GalviRen)
            End If
            Return res
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Has no access check and no Try, so a storage failure propagates to the caller; on a hit
    ''' every stored property is copied into this instance, and on a miss the properties keep their
    ''' current values.
    ''' </summary>
    Sub obtenersucursal()


        Dim retrieveOperation As TableOperation = TableOperation.Retrieve(Of sucursales)(Me.PartitionKey, Me.RowKey)
        Dim retrievedResult As TableResult = Table.Execute(retrieveOperation)

        If retrievedResult.Result IsNot Nothing Then
            Dim ret As sucursales = DirectCast(retrievedResult.Result, sucursales)
            basedatos = ret.basedatos
            descripcion = ret.descripcion
            dispositivo = ret.dispositivo
            driver = ret.driver
            formato = ret.formato
            ip = ret.ip
            latitud = ret.latitud
            longitud = ret.longitud
            marca = ret.marca
            passworddb = ret.passworddb
            puerto = ret.puerto
            region = ret.region
            usuariodb = ret.usuariodb
            cerrado = ret.cerrado
            zona = ret.zona
            Mensaje = "Ok."
        Else
            Mensaje = "No se encontro registro"

        End If


    End Sub
    ''' <summary>
    ''' Returns Nothing on denial; otherwise it returns one page of rows in the caller's account
    ''' partition, further limited to rows changed after timeStamp when one is given. timeStamp is
    ''' placed inside an OData datetime literal, so it must already be in that textual form.
    ''' </summary>
    Function obtenersucursales(ByVal galviren As SolbeTra, ByVal timeStamp As String) As List(Of sucursales)
        If galviren.authorizedAccess() = False Then
            Me.Mensaje = "Access denied"
            Return Nothing
        End If

        Dim filter As String = ""
        If String.IsNullOrEmpty(timeStamp) Then
            filter = "PartitionKey eq '" & galviren.getAccount() & "'"
        Else
            filter = "PartitionKey eq '" & galviren.getAccount() & "' and Timestamp gt datetime'" & timeStamp & "'"
        End If

        Dim exquery = New TableQuery(Of sucursales)().Where(filter)

        Dim tableClient2 As CloudTableClient = storageAccount.CreateCloudTableClient()
        Table = tableClient2.GetTableReference("sucursales")


        Dim totalCount As Integer = 0
        Dim res As String = ""


        ' Only one segment is read per call; the returned token is kept so the next call continues
        ' after this page, and when it comes back Nothing there are no more pages. A page can be
        ' empty while a token is still returned.
        Dim queryResults As TableQuerySegment(Of sucursales) = Table.ExecuteQuerySegmented(exquery, ContinuationTocken)
        ContinuationTocken = queryResults.ContinuationToken

        Return queryResults.Results
    End Function
End Class
