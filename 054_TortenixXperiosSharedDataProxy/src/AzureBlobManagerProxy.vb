' Gives client code one entry point for blob storage, split across two paths. Most methods only
' build an escaped query string and hand it to an inherited request helper, which sends it to an
' "AzureBlobManager" server route; the server then does the storage work. BlobExistsAsync,
' DownloadFileAsync and both SaveFileAsync overloads instead ask the server for a storage
' connection string through GetConnectionStringAsync and then talk to Azure Blob Storage directly
' with the Azure SDK. SaveFileToBlobAsync joins the two paths: it reads a local file into memory
' and sends it through the server-side SaveByteArrayAsync. Every method returns a reply context,
' and the direct-storage methods catch failures and record them with SetError instead of throwing.
Imports System.IO
Imports System.Net.Http
Imports System.Threading
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.DataModels
Imports Tortenix.Core.Extensions
Imports Tortenix.Core.Network
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ViewModels

''' <summary>
''' The only state this proxy changes is the inherited UseMasterDatabase flag, which
''' GetConnectionStringAsync sets for a single request.
''' </summary>
Public Class AzureBlobManagerProxy
    Inherits TortenixBaseProxy


    Public Async Function SaveByteArrayAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal CustomerNo As Integer, ByVal FolderName As String, ByVal BlobName As String, ByVal DataByteArray As Byte(), ByVal ContentType As String, ByVal BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)
        ' Turns the customer number into the container name, e.g. 1042 becomes "1042". The
        ' direct-storage methods build their container the same way with CStr(CustomerNo), so both
        ' paths reach the same container for a customer.
        Return Await SaveByteArrayAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName, DataByteArray, ContentType, BlobCreateOption)
    End Function


    Public Async Function SaveByteArrayAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal ContainerName As String, ByVal FolderName As String, ByVal BlobName As String, ByVal DataByteArray As Byte(), ByVal ContentType As String, ByVal BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)
        ' Each text value is first coalesced to "", because Uri.EscapeDataString throws on
        ' Nothing. Escaping stops spaces or ampersands from splitting the query, e.g. "Q1 & Q2" is
        ' sent as "Q1%20%26%20Q2".
        Dim RequestUrl As String = $"AzureStoreAccount={CStr(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}&BlobName={Uri.EscapeDataString(If(BlobName, ""))}&ContentType={Uri.EscapeDataString(If(ContentType, ""))}&BlobCreateOption={CStr(BlobCreateOption)}"

        ' Only names and options go in the query string; the bytes themselves travel as the POST
        ' body.
        Return Await PostObjectAsync("AzureBlobManager/SaveByteArray", RequestUrl, DataByteArray)
    End Function


    Public Async Function ListTortenixContainerAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal ContainerName As String, Optional ByVal FolderName As String = "") As Task(Of ServerObjectListReplyContext(Of String))
        ' The account goes out as its numeric value through CInt. If the caller leaves out
        ' FolderName, an empty FolderName= value is still sent.
        Dim RequestUrl As String = $"&AzureStoreAccount={CInt(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}"

        Return Await GetObjectListAsync(Of String)("AzureBlobManager/ListTortenixContainer", RequestUrl)
    End Function


    Public Async Function ListTortenixContainerURIAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal ContainerName As String, Optional ByVal FolderName As String = "") As Task(Of ServerObjectListReplyContext(Of String))
        ' The query matches ListTortenixContainerAsync exactly; only the server route differs.
        Dim RequestUrl As String = $"&AzureStoreAccount={CInt(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}"

        Return Await GetObjectListAsync(Of String)("AzureBlobManager/ListTortenixContainerURI", RequestUrl)
    End Function


    Public Async Function GetContainerSecureURIAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal ContainerName As String, ByVal FolderName As String, ByVal BlobName As String, Optional ByVal LivePeriod As Integer = 60) As Task(Of ServerURIReplyContext)
        ' LivePeriod is passed through unchanged with a default of 60, and the server decides how
        ' it is read.
        Dim RequestUrl As String = $"&AzureStoreAccount={CInt(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}&BlobName={Uri.EscapeDataString(If(BlobName, ""))}&LivePeriod={LivePeriod}"

        ' Unlike the other routes, this name has no "AzureBlobManager/" prefix and is passed to
        ' GetSecureURIAsync as written.
        Return Await GetSecureURIAsync("GetContainerSecureURI", RequestUrl)
    End Function


    Public Async Function DeleteBlobAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal CustomerNo As Integer, ByVal FolderName As String, ByVal BlobName As String) As Task(Of ServerReplyContext)
        ' Uses the same customer-number-to-container mapping as the SaveByteArrayAsync overload.
        Return Await DeleteBlobAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName)
    End Function

    Public Async Function DeleteBlobAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal ContainerName As String, ByVal FolderName As String, ByVal BlobName As String) As Task(Of ServerReplyContext)
        Dim RequestUrl As String = $"AzureStoreAccount={CStr(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}&BlobName={Uri.EscapeDataString(If(BlobName, ""))}"

        ' ExecuteAsync is used here because deleting returns no payload, only a reply status.
        Return Await ExecuteAsync("AzureBlobManager/DeleteBlob", RequestUrl)
    End Function

    Public Async Function GetTortenixManifestAsync(ByVal DistributionType As DistributionTypeEnum) As Task(Of ServerObjectReplyContext(Of String))
        ' Interpolating the enum directly calls its ToString, so the member's name is sent. The
        ' other methods send the account enum through CStr or CInt instead.
        Dim RequestUrl As String = $"&DistributionType={DistributionType}"
        Return Await GetObjectAsync(Of String)("AzureBlobManager/GetTortenixManifest", RequestUrl)
    End Function

    Public Async Function GetConnectionStringAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum) As Task(Of ServerObjectReplyContext(Of String))
        Dim RequestUrl As String = $"AzureStoreAccount={CStr(AzureStoreAccount)}"
        ' UseMasterDatabase is inherited state read when the request is built, so it has to be set
        ' before the await. It is cleared straight afterwards so that later requests from this
        ' proxy go out with it False again.
        UseMasterDatabase = True
        Dim ReplyContext As ServerObjectReplyContext(Of String) = Await GetObjectAsync(Of String)("AzureBlobManager/GetConnectionString", RequestUrl)
        UseMasterDatabase = False
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns the blob's ContentLength when it exists and 0 when it doesn't, so 0 alone can't tell
    ''' a missing blob from an empty one. Every call first costs a server round trip to fetch the
    ''' connection string.
    ''' </summary>
    Public Async Function BlobExistsAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal CustomerNo As Integer, ByVal FolderName As String, ByVal BlobName As String) As Task(Of ServerObjectReplyContext(Of Long))
        Dim ReplyContext As New ServerObjectReplyContext(Of Long)
        Dim ConnectionStringReplyContext As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)
        Try
            Dim BlobContainerClient As New BlobContainerClient(ConnectionStringReplyContext.ReplyObject, CStr(CustomerNo))
            ' Path.Combine with an empty FolderName gives only the blob name, e.g. ("", "a.pdf")
            ' gives "a.pdf". A Nothing FolderName makes Path.Combine throw, and the Catch below
            ' records that.
            Dim BlobClient As BlobClient = BlobContainerClient.GetBlobClient(Path.Combine(FolderName, BlobName))

            ' Existence and size take two separate storage requests: ExistsAsync first, then
            ' GetPropertiesAsync for the length.
            If (Await BlobClient.ExistsAsync()) Then
                Dim BlobProperties As BlobProperties = (Await BlobClient.GetPropertiesAsync()).Value
                ReplyContext.ReplyObject = BlobProperties.ContentLength
            Else
                ReplyContext.ReplyObject = 0
            End If
        Catch ex As Exception
            ReplyContext.SetError("Save File", ex)
        End Try
        Return ReplyContext
    End Function


    '####################################################################################################################################################################################################################################################################################
    'Download File
    '####################################################################################################################################################################################################################################################################################
    Public Async Function DownloadFileAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal CustomerNo As Integer, ByVal FolderName As String, ByVal BlobName As String, ByVal DestinationPath As String, ByVal CancellationToken As CancellationToken, Optional ByVal progressHandler As System.Progress(Of Long) = Nothing) As Task(Of ServerReplyContext)
        ' The connection-string reply becomes the result of this method, so download errors are
        ' added to that same reply object and returned with it.
        Dim ReplyContext As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)
        Try
            Dim BlobContainerClient As New BlobContainerClient(ReplyContext.ReplyObject, CStr(CustomerNo))
            Dim BlobClient As BlobClient = BlobContainerClient.GetBlobClient(Path.Combine(FolderName, BlobName))
            ' The progress handler may be Nothing. When it is given, the SDK reports transferred
            ' byte counts to it during the download.
            Dim options = New BlobDownloadToOptions() With {
                .ProgressHandler = progressHandler,
                .Conditions = Nothing
            }
            ' Writes the blob to DestinationPath. The token is passed on, so a cancellation
            ' surfaces as an exception and ends up in the Catch.
            Dim DownloadFileReply As Azure.Response = Await BlobClient.DownloadToAsync(DestinationPath, options, CancellationToken)
            ' Only HTTP 206 counts as success; any other status that comes back without an
            ' exception is recorded as "Download Failed".
            If DownloadFileReply.Status <> 206 Then
                ReplyContext.SetError("Download File", New Exception("Download Failed"))
            End If
        Catch ex As Exception
            ReplyContext.SetError("Save File", ex)
        End Try
        Return ReplyContext
    End Function

    '####################################################################################################################################################################################################################################################################################
    'Save File
    '####################################################################################################################################################################################################################################################################################
    Public Async Function SaveFileAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal CustomerNo As Integer, ByVal FolderName As String, ByVal FilePath As String, ByVal CancellationToken As CancellationToken, Optional ByVal progressHandler As System.Progress(Of Long) = Nothing) As Task(Of ServerReplyContext)
        ' As with the download, the reply that carried the connection string is the one returned,
        ' errors included.
        Dim ReplyContext As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)
        Try
            Dim BlobContainerClient As New BlobContainerClient(ReplyContext.ReplyObject, CStr(CustomerNo))
            ' Creates the customer's container on its first upload; when it already exists this
            ' call leaves it as it is.
            Await BlobContainerClient.CreateIfNotExistsAsync()
            ' The blob name is the local file name placed under the folder, e.g. FolderName "Docs"
            ' and FilePath "C:\tmp\report.pdf" give Path.Combine("Docs", "report.pdf").
            Dim BlobClient As BlobClient = BlobContainerClient.GetBlobClient(Path.Combine(FolderName, Path.GetFileName(FilePath)))
            Dim options = New BlobUploadOptions() With {
                .ProgressHandler = progressHandler,
                .Conditions = Nothing
            }
            ' This overload sets no HTTP headers, so no content type is stored with the blob.
            Dim UploadResponse As Azure.Response(Of BlobContentInfo) = Await BlobClient.UploadAsync(FilePath, options, CancellationToken)
            ' Only HTTP 201 Created counts as a successful upload.
            If (UploadResponse.GetRawResponse.Status <> 201) Then
                ReplyContext.SetError("Save File", New Exception("Upload Failed"))
            End If
        Catch ex As Exception
            ReplyContext.SetError("Save File", ex)
        End Try
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Uploads a local file under a blob name of the caller's choosing (the contact activity
    ''' attachments are stored under their own ID); the content type comes from the local file.
    ''' </summary>
    Public Async Function SaveFileAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal CustomerNo As Integer, ByVal FolderName As String, ByVal BlobName As String, ByVal FilePath As String, ByVal CancellationToken As CancellationToken, Optional ByVal progressHandler As System.Progress(Of Long) = Nothing) As Task(Of ServerReplyContext)
        ' Works like the overload above, with two differences: the caller picks the blob name, and
        ' a content type is set.
        Dim ReplyContext As ServerObjectReplyContext(Of String) = Await GetConnectionStringAsync(AzureStoreAccount)
        Try
            Dim BlobContainerClient As New BlobContainerClient(ReplyContext.ReplyObject, CStr(CustomerNo))
            Await BlobContainerClient.CreateIfNotExistsAsync()
            Dim BlobClient As BlobClient = BlobContainerClient.GetBlobClient(Path.Combine(FolderName, BlobName))
            Dim options = New BlobUploadOptions() With {
                .ProgressHandler = progressHandler,
                .Conditions = Nothing,
                .HttpHeaders = New BlobHttpHeaders() With {.ContentType = MimeTypeMap.GetExtensionMimeType(Path.GetExtension(FilePath))}
            }
            Dim UploadResponse As Azure.Response(Of BlobContentInfo) = Await BlobClient.UploadAsync(FilePath, options, CancellationToken)
            ' As in the other overload, any status other than 201 is recorded as an upload
            ' failure.
            If (UploadResponse.GetRawResponse.Status <> 201) Then
                ReplyContext.SetError("Save File", New Exception("Upload Failed"))
            End If
        Catch ex As Exception
            ReplyContext.SetError("Save File", ex)
        End Try
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Reads the whole local file into memory and uploads it through the server-side
    ''' SaveByteArrayAsync, not directly to storage, so no connection string is fetched here.
    ''' </summary>
    Public Async Function SaveFileToBlobAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal FileName As String, ByVal ContainerName As String, ByVal FolderName As String, ByVal BlobName As String, ByVal BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        Dim Buffer() As Byte
        Try
            'Get file data
            Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Using br As New BinaryReader(fs)
            Dim fileInfo As New FileInfo(FileName)
            Dim lngLen As Long = fileInfo.Length
            ' CInt throws OverflowException for files longer than Integer.MaxValue bytes, and the
            ' Catch records it. Below that size, ReadBytes returns the file's bytes in one array.
            Buffer = br.ReadBytes(CInt(lngLen))
            fs.Close()
            fs.Dispose()
            br.Close()
            End Using
            End Using

            ' The content type is taken from the extension of the local FileName, not from
            ' BlobName.
            Dim ContentType As String = MimeTypeMap.GetExtensionMimeType(Path.GetExtension(FileName))
            ' On success the server's reply takes the place of the local ReplyContext, so any
            ' errors the caller sees come from the upload itself.
            ReplyContext = Await SaveByteArrayAsync(AzureStoreAccount, ContainerName, FolderName, BlobName, Buffer, ContentType, BlobCreateOption)
        Catch ex As Exception
            ' Only reading the file, choosing the content type, or a thrown upload call ends up
            ' here; the error is recorded on the context held at that moment.
            ReplyContext.SetError("Save File", ex, "SavePrivateFileToBlob", "")
        End Try
        Return ReplyContext
    End Function

    Public Async Function SaveTextAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal Text As String,
                                        ByVal ContainerName As String, ByVal FolderName As String,
                                        ByVal BlobName As String, ByVal ContentType As String,
                                        ByVal BlobCreateOption As BlobCreateOptionEnum) As Task(Of ServerReplyContext)
        Dim RequestUrl As String = $"AzureStoreAccount={CStr(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}&BlobName={Uri.EscapeDataString(If(BlobName, ""))}&ContentType={Uri.EscapeDataString(If(ContentType, ""))}&BlobCreateOption={CStr(BlobCreateOption)}"

        ' The text goes as the POST body, and the query carries the same fields as
        ' SaveByteArrayAsync.
        Return Await PostObjectAsync("AzureBlobManager/SaveText", RequestUrl, Text)
    End Function

    Public Async Function ReadTextAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal ContainerName As String, ByVal FolderName As String, ByVal BlobName As String) As Task(Of ServerObjectReplyContext(Of String))
        Dim RequestUrl As String = $"AzureStoreAccount={CStr(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}&BlobName={Uri.EscapeDataString(If(BlobName, ""))}"
        ' Addresses the blob by container, folder and name, like the delete and byte-array reads,
        ' and gets its text back as the reply object.
        Return Await GetObjectAsync(Of String)("AzureBlobManager/ReadText", RequestUrl)
    End Function

    Public Async Function ReadByteArrayAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal CustomerNo As Integer, ByVal FolderName As String, ByVal BlobName As String) As Task(Of ServerObjectReplyContext(Of Byte()))
        ' Uses the customer-number-as-container convention, then delegates to the string overload
        ' below.
        Return Await ReadByteArrayAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName)
    End Function

    Public Async Function ReadByteArrayAsync(ByVal AzureStoreAccount As AzureStoreAccountEnum, ByVal ContainerName As String, ByVal FolderName As String, ByVal BlobName As String) As Task(Of ServerObjectReplyContext(Of Byte()))
        Dim RequestUrl As String = $"AzureStoreAccount={CStr(AzureStoreAccount)}&ContainerName={Uri.EscapeDataString(If(ContainerName, ""))}&FolderName={Uri.EscapeDataString(If(FolderName, ""))}&BlobName={Uri.EscapeDataString(If(BlobName, ""))}"
        ' The blob's bytes come back as the reply object, with nothing local to decode.
        Return Await GetObjectAsync(Of Byte())("AzureBlobManager/ReadByteArray", RequestUrl)
    End Function

End Class
