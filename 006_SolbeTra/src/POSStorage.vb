' Wraps an Azure blob container that stores text files, choosing which storage account holds the
' container from one character of the container name. The constructor normalizes the name, finds
' the character after a known prefix, picks the matching account through keyString, and then
' creates the container with public access off. Every later call to upload, Delete or
' downloadString works on blobs in that container, so a POSStorage must be constructed before use.
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.File
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage.Queue

Public Class POSStorage
    Private storageAccount As CloudStorageAccount
    ''' <summary>
    ''' The container reference that the constructor sets and that every blob method uses.
    ''' </summary>
    Private Blob As CloudBlobContainer
    Sub New(account As String, ContainerName As String)
        ' Blob container names accept only lowercase letters, digits and hyphens, so the name is
        ' trimmed, lowercased and "&" becomes "0-0".
        ContainerName = ContainerName.Trim.ToLower.Replace("&", "0-0")
        ' The index is not where the prefix was found: it is the prefix length, so it points at
        ' the first character after the prefix only when the prefix starts the name.
        Dim index = ContainerName.ToLower.IndexOf("ventas-")
        If index = -1 Then index = 0 Else index = 7
        If index = 0 Then
            ' "ventaspendientes-" has no "ventas-" inside it, so it is only matched here.
            index = ContainerName.ToLower.IndexOf("ventaspendientes-")
            If index = -1 Then index = 0 Else index = 17
        End If
        If index = 0 Then
            index = ContainerName.ToLower.IndexOf("pedidos-")
            If index = -1 Then index = 0 Else index = 8
        End If
        If index = 0 Then
            index = ContainerName.ToLower.IndexOf("cobranza-")
            If index = -1 Then index = 0 Else index = 9
        End If
        If index = 0 Then
            index = ContainerName.ToLower.IndexOf("skus-")
            If index = -1 Then index = 0 Else index = 5
        End If
        If index = 0 Then
            index = ContainerName.ToLower.IndexOf("tabla-")
            If index = -1 Then index = 0 Else index = 6
        End If

        ' For example, "Pedidos-Acme" becomes "pedidos-acme", the index is 8, "A" is read, and the
        ' account is "ventas1". With no prefix, the first character decides.
        Select Case ContainerName.Substring(index, 1).ToUpper
            Case "0", "A", "B", "C"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas1"))
            Case "1", "D", "E", "F"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas2"))
            Case "2", "G", "H", "I"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas3"))
            Case "3", "J", "K", "L"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas4"))
            Case "4", "M", "N", "O"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas5"))
            Case "5", "P", "Q", "R"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas6"))
            Case "6", "S", "T", "U"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas7"))
            Case "7", "V", "W", "X"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas8"))
            Case "8", "Y", "Z"
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas9"))
            ' Digit "9", a hyphen or any other character shares the "ventas9" account with "8",
            ' "Y" and "Z".
            Case Else
                storageAccount = CloudStorageAccount.Parse(keyString(account, "3284388892433223434", "ventas9"))
        End Select


        Dim blobClient As CloudBlobClient = storageAccount.CreateCloudBlobClient()
        Blob = blobClient.GetContainerReference(ContainerName)


        ' Running this on each construction keeps the container present and private even if it
        ' already existed.
        Blob.CreateIfNotExists()

        Dim Permissions As BlobContainerPermissions = New BlobContainerPermissions
        Permissions.PublicAccess = BlobContainerPublicAccessType.Off

        Blob.SetPermissions(Permissions)

    End Sub
    Public Sub upload(fileName As String, Data As String)
        Dim fileStorage As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        ' The string is stored as UTF-8 bytes and replaces any blob that has the same name.
        Dim ms As New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(Data))
        fileStorage.UploadFromStream(ms)
    End Sub
    Public Sub Delete(fileName As String)
        Dim fileStorage As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        fileStorage.Delete()
    End Sub
    Public Function downloadString(fileName As String) As String
        Dim fileStorage As CloudBlockBlob = Blob.GetBlockBlobReference(fileName)
        Dim ms As New IO.MemoryStream
        fileStorage.DownloadToStream(ms)
        ' DownloadToStream leaves the stream at its end, so it is rewound before reading.
        ms.Position = 0

        ' StreamReader detects a UTF-8 byte order mark and otherwise reads UTF-8, which matches
        ' what upload writes.
        Dim sr As New IO.StreamReader(ms)
        Return sr.ReadToEnd

    End Function

End Class
