' Turns blob-storage requests into calls on the inherited proxy helpers, one public method per
' server action. Each method builds a query-style parameter string and passes it, with a fixed
' relative endpoint path, to a base helper chosen by the reply shape: PostAsync, GetObjectAsync,
' PostObjectAsync, GetObjectListAsync, GetSecureURIAsync or ExecuteAsync. Overloads that take an
' integer customer number turn it into a container name string and delegate to the string
' overload, so the parameter building lives in one place per action. The class holds no state of
' its own.
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core

Public Class AzureBlobManagerProxy
    Inherits TortenixBaseProxy

    'text
    Public Async Function SavePrivateTextAsync(Text As String, FolderName As String, BlobName As String, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' Each text value is null-coalesced before escaping, so Nothing is sent as an empty value
        ' (for example "&BlobName=") rather than throwing. EscapeDataString keeps separators
        ' inside values from being read as new parameters: a folder "a b/c" becomes "a%20b%2Fc".
        Dim ParamString As String = String.Format("&Text={0}&FolderName={1}&BlobName={2}", Uri.EscapeDataString(If(Text, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        ' The caller's UseMaster flag is passed straight through to the base helper. The text
        ' itself travels inside the parameter string, not as a separate body object.
        Return Await PostAsync("AzureBlobManager/SavePrivateText", ParamString, UseMaster)
    End Function

    Public Async Function SavePublicTextAsync(Text As String, FolderName As String, BlobName As String, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ParamString As String = String.Format("&Text={0}&FolderName={1}&BlobName={2}", Uri.EscapeDataString(If(Text, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        Return Await PostAsync("AzureBlobManager/SavePublicText", ParamString, UseMaster)
    End Function

    ''' <summary>
    ''' The read variants send only folder and blob names and expect a String payload wrapped in the
    ''' typed reply context.
    ''' </summary>
    Public Async Function ReadPrivateTextAsync(FolderName As String, BlobName As String, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ParamString As String = String.Format("&FolderName={0}&BlobName={1}", Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        Return Await GetObjectAsync(Of String)("AzureBlobManager/ReadPrivateText", ParamString, UseMaster)
    End Function

    Public Async Function ReadPublicTextAsync(FolderName As String, BlobName As String, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim ParamString As String = String.Format("&FolderName={0}&BlobName={1}", Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        Return Await GetObjectAsync(Of String)("AzureBlobManager/ReadPublicText", ParamString, UseMaster)
    End Function

    'bytes
    Public Async Function ReadByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum,
                                             CustomerNo As Integer,
                                             FolderName As String,
                                             BlobName As String) _
                                             As Task(Of ServerObjectReplyContext(Of Byte()))

        ' A customer number of 42 becomes the container name "42". The string overload then does
        ' all the encoding.
        Return Await ReadByteArrayAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName)
    End Function

    Public Async Function ReadByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum,
                                   ContainerName As String,
                                   FolderName As String,
                                   BlobName As String) _
                                   As Task(Of ServerObjectReplyContext(Of Byte()))

        ' CStr on an enum value gives its underlying number rather than its member name, so the
        ' account is sent numerically. That matches the CInt form used by the listing and URI
        ' methods.
        Dim ParamString As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}",
                                                  CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        ' UseMaster is fixed to False here. Byte reads do not expose the option to callers.
        Return Await GetObjectAsync(Of Byte())("AzureBlobManager/ReadByteArrayAsync", ParamString, False)
    End Function

    Public Async Function SaveByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum,
                                             CustomerNo As Integer,
                                             FolderName As String,
                                             BlobName As String,
                                             DataByteArray As Byte(),
                                             ContentType As String,
                                             BlobCreateOption As BlobCreateOptionEnum) _
                                             As Task(Of ServerReplyContext)

        ' This overload delegates in the same way as the read overload. The byte array, content
        ' type and create option pass through unchanged.
        Return Await SaveByteArrayAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName,
                                        DataByteArray, ContentType, BlobCreateOption)
    End Function

    Public Async Function SaveByteArrayAsync(AzureStoreAccount As AzureStoreAccountEnum,
                                     ContainerName As String,
                                     FolderName As String,
                                     BlobName As String,
                                     DataByteArray As Byte(),
                                     ContentType As String,
                                     BlobCreateOption As BlobCreateOptionEnum) _
                                     As Task(Of ServerReplyContext)

        ' ContentType is escaped because values such as "text/plain; charset=utf-8" contain '/',
        ' ';' and spaces. BlobCreateOption is an enum sent as its number through CStr, so it needs
        ' no escaping.
        Dim ParamString As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}&ContentType={4}&BlobCreateOption={5}",
                                                  CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")), Uri.EscapeDataString(If(ContentType, "")), CStr(BlobCreateOption))

        ' PostObjectAsync receives the byte array as a separate object argument, so the raw data
        ' never enters the escaped parameter string.
        Return Await PostObjectAsync("AzureBlobManager/SaveByteArrayAsync", ParamString, DataByteArray, False)
    End Function


    'listing
    Public Async Function ListTortenixContainerFolderAsync(AzureStoreAccount As AzureStoreAccountEnum, ContainerName As String, FolderName As String) As Task(Of ServerObjectListReplyContext(Of String))
        ' Listing always asks for the master route. Callers cannot override this, unlike the text
        ' methods.
        Dim UseMaster As Boolean = True
        ' CInt converts the account enum to its number before formatting. A null container or
        ' folder name becomes an empty value.
        Dim FolderPath As String = String.Format("&AzureStoreAccount={0}&ContainerName={1}&FolderName={2}", CInt(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")))
        Return Await GetObjectListAsync(Of String)("AzureBlobManager/ListContainerFolderAsync", FolderPath, UseMaster)
    End Function

    ''security
    Public Async Function GetContainerSecureURIAsync(AzureStoreAccount As AzureStoreAccountEnum,
                                       ContainerName As String,
                                       FolderName As String,
                                       BlobName As String,
                                       Optional LivePeriod As Integer = 60) As Task(Of ServerURIReplyContext)

        ' LivePeriod is formatted as a plain integer and defaults to 60 when omitted. It is passed
        ' through without range checks, so zero or negative values reach the server as given.
        Dim ParamString = String.Format("&AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}&LivePeriod={4}", CInt(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")), LivePeriod)
        ' This call names only the action, not the "AzureBlobManager/" path used elsewhere. The
        ' UseMaster flag is not passed here.
        Return Await GetSecureURIAsync("GetContainerSecureURIAsync", ParamString)
    End Function

    ''delete
    Public Async Function DeleteBlobAsync(AzureStoreAccount As AzureStoreAccountEnum,
                                          CustomerNo As Integer,
                                          FolderName As String,
                                          BlobName As String) As Task(Of ServerReplyContext)

        ' The customer number is converted to a container name exactly as in the read and save
        ' overloads.
        Return Await DeleteBlobAsync(AzureStoreAccount, CustomerNo.ToString(), FolderName, BlobName)
    End Function

    Public Async Function DeleteBlobAsync(AzureStoreAccount As AzureStoreAccountEnum,
                                          ContainerName As String,
                                          FolderName As String,
                                          BlobName As String) As Task(Of ServerReplyContext)

        ' The parameters follow the same layout as ReadByteArrayAsync, so the same account,
        ' container, folder and blob values identify the blob to delete.
        Dim ParamString As String = String.Format("AzureStoreAccount={0}&ContainerName={1}&FolderName={2}&BlobName={3}",
                                                   CStr(AzureStoreAccount), Uri.EscapeDataString(If(ContainerName, "")), Uri.EscapeDataString(If(FolderName, "")), Uri.EscapeDataString(If(BlobName, "")))
        ' ExecuteAsync returns only a ServerReplyContext with no payload, with UseMaster fixed to
        ' False.
        Return Await ExecuteAsync("AzureBlobManager/DeleteBlobAsync", ParamString, False)
    End Function

End Class
