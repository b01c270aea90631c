' Copies one stored file, identified by folder and ID, from a per-customer container in one
' storage account into the container of the same name in another. The source blob name is built by
' mapping the media type, or else the given extension, onto a file suffix, while the target keeps
' the path without an extension. A read-only shared access signature lets the target account pull
' the source through a server-side copy, which is awaited and then checked. Problems are collected
' in ErrorList rather than thrown, so a caller can run this over many blobs and report afterwards.
Imports Azure.Storage.Blobs
Imports Azure.Storage.Blobs.Models
Imports Azure.Storage.Sas
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.ClientHelper
Imports Tortenix.Xperios.Client.DocumentGeneration
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Data.Common
Imports System.IO
Imports System.Text.Json
Imports XperiosModelProxy.DataProxy

Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel

#Region "PRIVATE METHODS"

    ''' <summary>
    ''' Returns without error when the target already exists or the source is missing, so a repeat
    ''' run copies only what is still absent. Only unknown types, failed copies and exceptions add
    ''' to ErrorList.
    ''' </summary>
    Private Async Function ProcessTransferBlobAsync(ID As Guid, BlobFolder As String, MediaType As String, Optional FileExtension As String = "") As Task
        ' The customer number names the container in both accounts, so each customer's files keep
        ' a container of the same name after the copy.
        Dim ContainerName As String = XperiosViewModel.CurrentCustomerModel.CustomerNo
        Try
            Dim BlobConnectionString As String = $"DefaultEndpointsProtocol=https;AccountName={"tortenixcustomerprivate"};AccountKey={"<OLD_STORAGE_ACCOUNT_KEY>"}"
            Dim OldBlobServiceClient As New BlobServiceClient(BlobConnectionString)
            Dim OldBlobContainerClient As BlobContainerClient = OldBlobServiceClient.GetBlobContainerClient(ContainerName)
            ' For example, folder "Docs" and an ID give "Docs\<lowercase guid>". This path without
            ' an extension is the target name, while BlobName gains the suffix used to find the
            ' source.
            Dim BlobFilePath As String = $"{BlobFolder}\{ID.ToString.ToLower()}"
            Dim BlobName As String = BlobFilePath

            ' Trimming and lowering lets "IMAGE/PNG " and ".png" both reach the "image/png"/"png"
            ' case below.
            Dim NormalizedMediaType As String = If(String.IsNullOrWhiteSpace(MediaType), "", MediaType.Trim.ToLower)
            If NormalizedMediaType.StartsWith(".") Then
                NormalizedMediaType = NormalizedMediaType.Substring(1) ' Remove leading dot
            End If

            Dim Extension As String = If(String.IsNullOrWhiteSpace(FileExtension), "", FileExtension.Trim.ToLower)
            If Extension.StartsWith(".") Then
                Extension = Extension.Substring(1) ' Remove leading dot
            End If

            ' A recognised media type takes precedence over FileExtension. The extension is used
            ' only when the type is empty or matches no case.
            If String.IsNullOrWhiteSpace(NormalizedMediaType) = False Then
                Select Case NormalizedMediaType
                    Case "image/png", "png"
                        BlobName &= ".png"
                    Case "image/jpeg", "jpg", "jpeg"
                        BlobName &= ".jpg"
                    Case "application/vnd.openxmlformats-officedocument.wordprocessingml.document", "docx", "application/vnd.openxmlformats-officedocument.word"
                        BlobName &= ".docx"
                    Case "doc", "application/msword"
                        BlobName &= ".doc"
                    Case "application/pdf", "pdf"
                        BlobName &= ".pdf"
                    Case "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet", ".xlsx", "xlsx", "application/vnd.openxmlformats-officedocument.spre"
                        BlobName &= ".xlsx"
                    Case "application/rtf", "rtf"
                        BlobName &= ".rtf"
                    Case "application/sib", "sib"
                        BlobName &= ".sib"
                    Case "application/msg", "msg"
                        BlobName &= ".msg"
                    Case "application/eml", "eml"
                        BlobName &= ".eml"
                    Case "audio/wav", "wav"
                        BlobName &= ".wav"
                    Case "video/quicktime", "mov"
                        BlobName &= ".mov"
                    Case "audio/mid", "mid"
                        BlobName &= ".mid"
                    Case "audio/cda", "cda"
                        BlobName &= ".cda"
                    Case "audio/m4a", "m4a"
                        BlobName &= ".m4a"
                    Case "video/mp4", "mp4"
                        BlobName &= ".mp4"
                    Case "application/zip", "zip"
                        BlobName &= ".zip"
                    Case "audio/mpeg", "mp3"
                        BlobName &= ".mp3"
                    Case "application/octet-stream", "bin"
                        BlobName &= ".bin"
                    Case "audio/wma", "wma"
                        BlobName &= ".wma"
                    Case "application/vnd.oasis.opendocument.text", "odt"
                        BlobName &= ".odt"
                    Case "html", "text/html", "application/xhtml+xml", "application/xml", "text/xml", "htm", "pages"
                        BlobName &= ".html"
                    Case "mscz", "application/x-musescore"
                        BlobName &= ".mscz"
                    Case Else
                        ' With neither a known type nor an extension, the source name can't be
                        ' formed, so the blob is logged and skipped.
                        If String.IsNullOrWhiteSpace(Extension) Then
                            ErrorList.Add($"Unknown Attachment Type: {MediaType} ({BlobFolder}/{ID})")
                            Exit Function
                        Else
                            BlobName &= $".{Extension}"
                        End If
                End Select
            Else
                If String.IsNullOrWhiteSpace(Extension) Then
                    ErrorList.Add($"Unknown Attachment Type: {MediaType} ({BlobFolder}/{ID})")
                    Exit Function
                Else
                    BlobName &= $".{Extension}"
                End If
            End If

            Dim NewBlobConnectionString As String = $"DefaultEndpointsProtocol=https;AccountName={"tortenixclientprivate"};AccountKey={"<NEW_STORAGE_ACCOUNT_KEY>"}"
            Dim NewBlobServiceClient As New BlobServiceClient(NewBlobConnectionString)
            Dim NewBlobContainerClient As BlobContainerClient = NewBlobServiceClient.GetBlobContainerClient(ContainerName)

            ' The container is created on first use, so the copy can succeed for a customer with
            ' nothing copied yet.
            If (Await NewBlobContainerClient.ExistsAsync).Value = False Then
                Await NewBlobContainerClient.CreateAsync
            End If
            ' === Transfer Old Blob To New Blob ===
            Dim NewBlobClient As BlobClient = NewBlobContainerClient.GetBlobClient(BlobFilePath)
            ' This checks the path without an extension, which is the same name the copy writes
            ' to.
            If Await NewBlobClient.ExistsAsync Then
                Exit Function
            End If
            Dim OldBlobClient As BlobClient = OldBlobContainerClient.GetBlobClient(BlobName)
            ' A missing source returns quietly, with no ErrorList entry.
            If (Await OldBlobClient.ExistsAsync).Value = False Then
                Exit Function
            End If
            Dim BlobProperties = Await OldBlobClient.GetPropertiesAsync()
            Dim sourceContentType = BlobProperties.Value.ContentType
            Dim sourceLength = BlobProperties.Value.ContentLength

            ' Create SAS token for secure read access
            Dim sasBuilder As New BlobSasBuilder With {
                .BlobContainerName = ContainerName,
                .BlobName = BlobName,
                .Resource = "b",
                .StartsOn = DateTimeOffset.MinValue,
                .ExpiresOn = DateTimeOffset.UtcNow.AddMinutes(60)
            }

            ' Set permissions - Read only for source
            sasBuilder.SetPermissions(BlobSasPermissions.Read)

            ' The signature is signed with the source account's shared key, because the target
            ' account reads the source through the URI alone.
            Dim credential As New Azure.Storage.StorageSharedKeyCredential("tortenixcustomerprivate",
                                                                           "<OLD_STORAGE_ACCOUNT_KEY>")

            ' Generate SAS token and create URI with SAS
            Dim sasToken = sasBuilder.ToSasQueryParameters(credential).ToString()

            ' Create the secure URI with SAS token
            Dim uriBuilder As New UriBuilder With {
                .Scheme = "https",
                .Host = $"{"tortenixcustomerprivate"}.blob.core.windows.net",
                .Path = $"{ContainerName}/{BlobName.Replace("\", "%5C")}",
                .Query = sasToken
            }

            ' The backslash in the blob name is escaped as %5C in the path, so the URI addresses a
            ' name containing a literal backslash rather than a nested path.
            Dim secureBlobUri = uriBuilder.Uri

            ' The copy runs on the service side. WaitForCompletionAsync polls until it finishes,
            ' after which the target's properties show the outcome.
            Dim CopyOperation As CopyFromUriOperation = Await NewBlobClient.StartCopyFromUriAsync(secureBlobUri)
            Await CopyOperation.WaitForCompletionAsync()

            Dim TargetBlobProperties = Await NewBlobClient.GetPropertiesAsync()
            ' A finished wait does not mean a successful copy, so the status is read back and any
            ' failure description is recorded.
            If TargetBlobProperties.Value.CopyStatus <> CopyStatus.Success Then
                ErrorList.Add($"Failed to copy blob {ID}: {TargetBlobProperties.Value.CopyStatusDescription}")
                Exit Function
            End If

        Catch ex As Exception
            ' Any exception, not only a connection failure, ends here, is recorded in ErrorList
            ' and is not rethrown, so the caller goes on with the next blob.
            Dim Failure As String = $"Failed to transfer blob {ID}: {ex.Message}"
            ErrorList.Add(Failure)
            ' Besides being logged in ErrorList, the failure is shown to the user.
            DisplayErrorMessage("Transfer Blob", Failure, True)
        End Try

    End Function

#End Region

End Class
