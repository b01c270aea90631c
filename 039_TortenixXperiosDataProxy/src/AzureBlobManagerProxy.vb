' Gives client code access to Azure blob storage in two ways. Most methods build a percent-escaped
' argument string and pass it to the inherited GetObjectAsync, PostObjectAsync, ExecuteAsync,
' GetObjectListAsync or GetSecureURIAsync, which call server routes. BlobExistsAsync,
' DownloadFileAsync and the SaveFileAsync overloads first fetch a storage connection string
' through GetConnectionStringAsync, then call Azure directly with the Azure.Storage.Blobs SDK.
' Overloads that take an Integer CustomerNo turn it into the container name and delegate to the
' String versions. In the SDK methods, exceptions raised inside the Try are caught and recorded on
' the returned reply with SetError.
Imports System.IO
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports Azure
Imports Tortenix.Xperios.Core.DataEnums

Public Class AzureBlobManagerProxy
    Inherits TortenixBaseProxy

    Public Async Function ReadByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, FolderName As String, BlobName As String) As Task(Of ServerObjectReplyContext(Of Byte()))
        ' Null names become empty strings before escaping, and each value is percent-encoded so
        ' that separators inside a name cannot split the query; for example, a blob name "my
        ' docs&x" is sent as "my%20docs%26x". CStr on the enum sends its numeric value.
        Dim FunctionArgs As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}", CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        Return Await Me.GetObjectAsync(Of Byte())("AzureBlobManager/ReadByteArray", FunctionArgs)
    End Function

    ''' <summary>
    ''' The customer number becomes the container name as text, so 1042 targets container "1042".
    ''' </summary>
    Public Async Function SaveByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum, CustomerNo As Integer, FolderName As String, BlobName As String, DataByteArray As Byte(), ContentType As String, BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)
        Return Await SaveByteArrayAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName, DataByteArray, ContentType, BlobCreateOption)
    End Function
    Public Async Function SaveByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, FolderName As String, BlobName As String, DataByteArray As Byte(), ContentType As String, BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)
        ' The bytes go as the request body; only the names, content type and create option travel
        ' in the argument string.
        Dim FunctionArgs As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}&ContentType={4}&BlobCreateOption={5}", CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")), Uri.EscapeDataString(If(ContentType, "")), CStr(BlobCreateOption))
        Return Await Me.PostObjectAsync("AzureBlobManager/SaveByteArray", FunctionArgs, DataByteArray)
    End Function

    Public Async Function ListTortenixContainerAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, Optional FolderName As String = "") As Task(Of ServerObjectListReplyContext(Of String))
        ' CInt gives the same numeric form of the enum as CStr does in the other methods. An
        ' omitted FolderName is sent as an empty value.
        Dim FunctionArgs As String = String.Format("&AzureStoreAccount={0}&ContainerName={1}&FolderName={2}", CInt(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")))
        Return Await Me.GetObjectListAsync(Of String)("AzureBlobManager/ListTortenixContainer", FunctionArgs)
    End Function

    Public Async Function ListTortenixContainerURIAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, Optional FolderName As String = "") As Task(Of ServerObjectListReplyContext(Of String))
        ' Uses the same arguments as ListTortenixContainerAsync but calls a route that returns URI
        ' strings.
        Dim FunctionArgs As String = String.Format("&AzureStoreAccount={0}&ContainerName={1}&FolderName={2}", CInt(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")))
        Return Await Me.GetObjectListAsync(Of String)("AzureBlobManager/ListTortenixContainerURI", FunctionArgs)
    End Function

    Public Async Function GetContainerSecureURIAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, FolderName As String, BlobName As String, Optional LivePeriod As Integer = 60) As Task(Of ServerURIReplyContext)
        ' LivePeriod is passed through unchanged as an integer and defaults to 60.
        Dim FunctionArgs As String = String.Format("&AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}&LivePeriod={4}", CInt(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")), LivePeriod)
        Return Await Me.GetSecureURIAsync("GetContainerSecureURI", FunctionArgs)
    End Function

    Public Async Function DeleteBlobAsync(AzureStoreAccount As AzureStoreAccountEnum, CustomerNo As Integer, FolderName As String, BlobName As String) As Task(Of ServerReplyContext)
        ' Delegates with the customer number as the container name, e.g. 1042 becomes "1042".
        Return Await DeleteBlobAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName)
    End Function

    Public Async Function DeleteBlobAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, FolderName As String, BlobName As String) As Task(Of ServerReplyContext)
        Dim FunctionArgs As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}", CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        Return Await Me.ExecuteAsync("AzureBlobManager/DeleteBlob", FunctionArgs)
    End Function

    Public Async Function GetTortenixManifestAsync(DistributionType As DistributionTypeEnum) As Task(Of ServerObjectReplyContext(Of String))
        ' String.Format calls the enum's ToString, so DistributionType is sent by member name, not
        ' by number as the storage account is elsewhere.
        Dim FunctionArgs As String = String.Format("&DistributionType={0}", DistributionType)
        Return Await Me.GetObjectAsync(Of String)("AzureBlobManager/GetTortenixManifest", FunctionArgs)
    End Function

    Public Async Function GetConnectionStringAsync(AzureStoreAccount As AzureStoreAccountEnum) As Task(Of ServerObjectReplyContext(Of String))
        Dim Result As ServerObjectReplyContext(Of String)

        Dim FunctionArgs As String = String.Format("AzureStoreAccount={0}", CStr(AzureStoreAccount))
        ' UseMasterDatabase is instance state, so any request the same proxy sends while this call
        ' is pending is also affected. The flag is cleared only after the awaited reply arrives.
        Me.UseMasterDatabase = True

        Result = Await Me.GetObjectAsync(Of String)(
            "AzureBlobManager/GetConnectionString",
            FunctionArgs
        )

        Me.UseMasterDatabase = False

        Return Result
    End Function

    Public Async Function BlobExistsAsync(AzureStoreAccount As AzureStoreAccountEnum, CustomerNo As Integer, FolderName As String, BlobName As String) As Task(Of ServerObjectReplyContext(Of Long))

        ' Returns the blob's size in bytes, or 0 when it is absent; an existing empty blob also
        ' returns 0.
        Dim CloudStorageClient As BlobClient

        Dim PublicResult As New ServerObjectReplyContext(Of Long)
        ' The lookup runs outside the Try, so an exception thrown by it reaches the caller instead
        ' of being recorded on PublicResult.
        Dim ConnectionStringResult As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)

        Try

            Dim BlobContainerClient As New BlobContainerClient(ConnectionStringResult.ReplyObject, CustomerNo)
            ' Path.Combine inserts the platform separator; on Windows, "invoices" and "a.pdf" give
            ' "invoices\a.pdf", and an empty FolderName leaves just "a.pdf".
            CloudStorageClient = BlobContainerClient.GetBlobClient(Path.Combine(FolderName, BlobName))
            ' The existence check comes first, so GetPropertiesAsync is only requested for a blob
            ' that is there.
            If Await CloudStorageClient.ExistsAsync() Then

                Dim Properties As BlobProperties = (Await CloudStorageClient.GetPropertiesAsync()).Value
                PublicResult.ReplyObject = Properties.ContentLength

            Else

                PublicResult.ReplyObject = 0

            End If

        Catch Ex As Exception
            PublicResult.SetError("Save File", Ex)
        End Try

        Return PublicResult

    End Function


    ''' <summary>
    ''' Downloads the blob straight from Azure to DestinationPath, with optional progress reporting
    ''' and cancellation.
    ''' </summary>
    Public Async Function DownloadFileAsync(AzureStoreAccount As AzureStoreAccountEnum, CustomerNo As Integer, FolderName As String, BlobName As String, DestinationPath As String, CancellationToken As CancellationToken, Optional progressHandler As Progress(Of Long) = Nothing) As Task(Of ServerReplyContext)

        Dim ConnectionStringResult As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)
        ' The connection-string reply itself serves as the result, so errors recorded below are
        ' added to that same object.
        Dim PublicResult As ServerObjectReplyContext(Of String) = ConnectionStringResult

        Try

            Dim BlobClient As BlobClient = New BlobContainerClient(ConnectionStringResult.ReplyObject, CustomerNo).GetBlobClient(Path.Combine(FolderName, BlobName))
            ' The caller's progress handler goes straight to the SDK; Nothing means no progress
            ' reports, and no access conditions are applied.
            Dim downloadOptions As BlobDownloadToOptions = New BlobDownloadToOptions() With {
                .ProgressHandler = progressHandler,
                .Conditions = Nothing
            }
            ' Cancelling the token ends the transfer with an exception, which the Catch records on
            ' PublicResult.
            Dim Response As Response = Await BlobClient.DownloadToAsync(DestinationPath, downloadOptions, CancellationToken)
            ' Only a 206 status counts as success here; any other status records "Download Failed"
            ' and returns at once.
            If Response.Status <> 206 Then

                PublicResult.SetError("Download File",
                    New Exception("Download Failed")
                )
                Return PublicResult

            End If

        Catch Ex As Exception
            PublicResult.SetError("Save File", Ex)
        End Try

        Return PublicResult

    End Function

    ''' <summary>
    ''' Uploads a local file, naming the blob after the file itself and setting no content type.
    ''' </summary>
    Public Async Function SaveFileAsync(AzureStoreAccount As AzureStoreAccountEnum, CustomerNo As Integer, FolderName As String, FilePath As String, CancellationToken As CancellationToken, Optional progressHandler As Progress(Of Long) = Nothing) As Task(Of ServerReplyContext)

        Dim CloudStorageClient As BlobContainerClient

        Dim ConnectionStringResult As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)
        Dim PublicResult As ServerObjectReplyContext(Of String) = ConnectionStringResult

        Try

            CloudStorageClient = New BlobContainerClient(ConnectionStringResult.ReplyObject, CustomerNo)
            ' Creates the container if needed, because an upload into a container that does not
            ' exist fails; an existing container is left unchanged.
            Dim ContainerInfo As Response(Of BlobContainerInfo) = Await CloudStorageClient.CreateIfNotExistsAsync()

            ' Only the file name part of FilePath is kept, so "C:\exports\report.pdf" with folder
            ' "monthly" becomes "monthly\report.pdf" on Windows.
            Dim CloudBlockBlob As BlobClient = CloudStorageClient.GetBlobClient(Path.Combine(FolderName, Path.GetFileName(FilePath)))
            Dim uploadOptions As BlobUploadOptions = New BlobUploadOptions() With {
                .ProgressHandler = progressHandler,
                .Conditions = Nothing
            }
            Dim Response As Response(Of BlobContentInfo) = Await CloudBlockBlob.UploadAsync(FilePath, uploadOptions, CancellationToken)

            ' A successful upload answers 201 Created; any other status is recorded as "Upload
            ' Failed".
            If Response.GetRawResponse().Status <> 201 Then

                PublicResult.SetError("Save File",
                    New Exception("Upload Failed")
                )
                Return PublicResult

            End If

        Catch Ex As Exception
            PublicResult.SetError("Save File", Ex)
        End Try

        Return PublicResult

    End Function

    ''' <summary>
    ''' Like the other SaveFileAsync overload, but the caller picks the blob name and the content
    ''' type is derived from the local file's extension.
    ''' </summary>
    Public Async Function SaveFileAsync(AzureStoreAccount As AzureStoreAccountEnum, CustomerNo As Integer, FolderName As String, BlobName As String, FilePath As String, CancellationToken As CancellationToken, Optional progressHandler As Progress(Of Long) = Nothing) As Task(Of ServerReplyContext)

        Dim CloudStorageClient As BlobContainerClient

        Dim ConnectionStringResult As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)
        Dim PublicResult As ServerObjectReplyContext(Of String) = ConnectionStringResult

        Try

            CloudStorageClient = New BlobContainerClient(ConnectionStringResult.ReplyObject, CustomerNo)
            Dim ContainerInfo As Response(Of BlobContainerInfo) = Await CloudStorageClient.CreateIfNotExistsAsync()

            Dim CloudBlockBlob As BlobClient = CloudStorageClient.GetBlobClient(Path.Combine(FolderName, BlobName))
            ' Path.GetExtension keeps the dot, so "C:\exports\report.pdf" passes ".pdf" to the
            ' lookup.
            Dim HttpHeader As New BlobHttpHeaders() With {.ContentType = MimeTypeMap.GetExtensionMimeType(Path.GetExtension(FilePath))}
            Dim uploadOptions As BlobUploadOptions = New BlobUploadOptions() With {
                .ProgressHandler = progressHandler,
                .Conditions = Nothing,
                .HttpHeaders = HttpHeader
            }
            Dim Response As Response(Of BlobContentInfo) = Await CloudBlockBlob.UploadAsync(FilePath, uploadOptions, CancellationToken)

            ' As in the other upload overload, only 201 counts as success.
            If Response.GetRawResponse().Status <> 201 Then

                PublicResult.SetError("Save File",
                    New Exception("Upload Failed")
                )
                Return PublicResult

            End If

        Catch Ex As Exception
            PublicResult.SetError("Save File", Ex)
        End Try

        Return PublicResult

    End Function

    ''' <summary>
    ''' Reads the whole local file into memory and sends it through the server route
    ''' SaveByteArrayAsync instead of uploading with the SDK.
    ''' </summary>
    Public Async Function SaveFileToBlobAsync(AzureStoreAccount As AzureStoreAccountEnum, FileName As String, ContainerName As String, FolderName As String, BlobName As String, BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)

        Dim PublicServerReply As New ServerReplyContext
        Dim DataByteArray() As Byte
        Dim ContentType As String

        Try

            Using CurrentFileStream As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
            Using CurrentFileReader As New IO.BinaryReader(CurrentFileStream)
            ' The length comes from FileInfo, so ReadBytes asks for the whole file in one call.
            Dim CurrentFileLength As Long = New IO.FileInfo(FileName).Length

            DataByteArray = CurrentFileReader.ReadBytes(CurrentFileLength)
            CurrentFileStream.Close()
            CurrentFileStream.Dispose()
            CurrentFileReader.Close()
            End Using
            End Using
            ' The content type is chosen from the local file's extension, not from BlobName.
            ContentType = MimeTypeMap.GetExtensionMimeType(IO.Path.GetExtension(FileName))

            ' The reply from the server call replaces the initial one, so server-side errors
            ' arrive in it. A local failure, such as a missing file, is recorded on the initial
            ' reply instead.
            PublicServerReply = Await SaveByteArrayAsync(AzureStoreAccount, ContainerName, FolderName, BlobName, DataByteArray, ContentType, BlobCreateOption)

        Catch Ex As Exception
            PublicServerReply.SetError("Save File", Ex, "SavePrivateFileToBlob")
        End Try

        Return PublicServerReply

    End Function

    ''' <summary>
    ''' Sends the text as the request body, with the same argument layout as SaveByteArrayAsync.
    ''' </summary>
    Public Async Function SaveTextAsync(AzureStoreAccount As AzureStoreAccountEnum, Text As String, ContainerName As String, FolderName As String, BlobName As String, ContentType As String, BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)

        Dim FunctionArgs As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}&ContentType={4}&BlobCreateOption={5}", CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")), Uri.EscapeDataString(If(ContentType, "")), CStr(BlobCreateOption))
        Return Await Me.PostObjectAsync("AzureBlobManager/SaveText", FunctionArgs, Text)

    End Function

    Public Async Function ReadTextAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, FolderName As String, BlobName As String) As Task(Of ServerObjectReplyContext(Of String))

        ' Arguments are escaped exactly as in ReadByteArrayAsync; only the route and the reply
        ' type differ.
        Dim FunctionArgs As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}", CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        Return Await Me.GetObjectAsync(Of String)("AzureBlobManager/ReadText", FunctionArgs)

    End Function

    Public Async Function ReadByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum, CustomerNo As Integer, FolderName As String, BlobName As String) As Task(Of ServerObjectReplyContext(Of Byte()))
        ' The customer number becomes the container name before delegating to the String overload.
        Return Await ReadByteArrayAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName)
    End Function

End Class
