Imports Microsoft.WindowsAzure
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.IO
''' <summary>
''' Wraps one blob container. The constructor passes the result of gf.keyString to
''' CloudStorageAccount.Parse, gets or creates the named container and turns public access off. The
''' instance methods then read and write blobs in that container by name: text as UTF-8 and binary
''' as byte arrays, both through memory streams. ListOfBlobs instead builds its own account from a
''' name and key and lists a container without using the instance fields.
''' </summary>
Public Class storageTool
    Dim storageAccount As CloudStorageAccount
    ''' <summary>
    ''' Set once in the constructor, and used by every per-file method.
    ''' </summary>
    Dim Blob As CloudBlobContainer

    Public Sub New(account As String, ContainerName As String)
        Dim sKey As String = gf.keyString(account, "3284388892433223434", "ventas1")
        ' Parse throws if the string is not a valid storage connection string, so no instance is
        ' created in that case.
        storageAccount = CloudStorageAccount.Parse(sKey)
        Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient
        Blob = blobClient.GetContainerReference(ContainerName)
        ' CreateIfNotExists leaves an existing container in place. SetPermissions then sets public
        ' access to Off on every construction, replacing any earlier setting.
        Blob.CreateIfNotExists()
        Dim perms As New Microsoft.WindowsAzure.Storage.Blob.BlobContainerPermissions
        perms.PublicAccess = BlobContainerPublicAccessType.Off
        Blob.SetPermissions(perms)
    End Sub

    ''' <summary>
    ''' GetBytes adds no byte order mark, and the upload replaces any blob with the same name.
    ''' </summary>
    Public Sub upload(fileName As String, Data As String)
        Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        Dim fileStream As MemoryStream = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(Data))
        blockBlob.UploadFromStream(fileStream)
    End Sub


    ''' <summary>
    ''' The stream is rewound before reading. StreamReader decodes as UTF-8 unless a byte order mark
    ''' says otherwise, which matches upload. A missing blob makes DownloadToStream throw.
    ''' </summary>
    Public Function downloadString(fileName As String) As String
        Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        Dim ms As New System.IO.MemoryStream
        blockBlob.DownloadToStream(ms)
        ms.Position = 0
        Dim sr As New StreamReader(ms)
        Return sr.ReadToEnd
    End Function

    ''' <summary>
    ''' ToArray copies the whole stream regardless of Position, so the bytes come back exactly as
    ''' stored.
    ''' </summary>
    Public Function download(fileName As String) As Byte()
        Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        Dim ms As New System.IO.MemoryStream
        blockBlob.DownloadToStream(ms)
        ms.Position = 0
        Dim sr As New StreamReader(ms)
        Return ms.ToArray
    End Function

    ''' <summary>
    ''' Stores the bytes unchanged and replaces any blob with the same name.
    ''' </summary>
    Public Sub uploadBytes(fileName As String, Data As Byte())
        Dim blockBlob As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        Dim fileStream As MemoryStream = New MemoryStream(Data)
        blockBlob.UploadFromStream(fileStream)
    End Sub


    ''' <summary>
    ''' GetBlockBlobReference only builds a reference locally; Exists is the call that asks the
    ''' service.
    ''' </summary>
    Public Function Exists(fileName As String) As Boolean
        Dim blob1 As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        Return blob1.Exists()
    End Function

    Public Function ListOfBlobs(AccountName As String, AccountKey As String, ContainerName As String) As System.Collections.Generic.IEnumerable(Of Microsoft.WindowsAzure.Storage.Blob.IListBlobItem)

        ' The HTTPS connection string is built from the name and key given, independent of the
        ' constructor's account.
        Dim storageAccount As CloudStorageAccount = CloudStorageAccount.Parse("DefaultEndpointsProtocol=https;AccountName=" & AccountName & ";AccountKey=" & AccountKey)
        ' Create a blob client for interacting with the blob service.
        Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
        Dim container As CloudBlobContainer = blobClient.GetContainerReference(ContainerName)
        ' With default arguments, ListBlobs returns only the top level, and names containing "/"
        ' appear as directory entries.
        Return container.ListBlobs()
    End Function


End Class
