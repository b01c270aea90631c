' Copies files from legacy storage into the current blob storage through AzureBlobManagerProxy,
' and starts two server-side batch runs. Issue attachments are read from a legacy Azure account
' through a short-lived read-only SAS URL. Media files and the footer are downloaded over plain
' HTTP from a legacy site path keyed by CurrentCustomerModel.CustomerNo. A download that fails is
' logged to InfoList and skipped, and a failed save is reported through DisplayErrorMessage.
Imports System.Net.Http
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.DepartmentEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Collections
Imports Tortenix.Xperios.ViewModels.PickersViewModel
Imports System.IO

Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel
#Region "TransferSection"

    ''' <summary>
    ''' Copies one issue attachment from the legacy account to the PortalContent account, using the
    ''' same container and blob name and keeping its content type. Nothing happens if the source
    ''' blob is absent. Any exception, whether from the download or the save, is shown as this
    ''' connection message and swallowed.
    ''' </summary>
    Private Async Function ProcessTransferAttachmentAsync(ByVal ID As Guid) As Task
        Try
            Dim ContainerName = "100001"

            Dim BlobService = New Azure.Storage.Blobs.BlobServiceClient($"DefaultEndpointsProtocol=https;AccountName={"legacystorage"};AccountKey={"<storage-account-key>"}")
            Dim Container = BlobService.GetBlobContainerClient(ContainerName)

            ' The GUID is lower-cased here and again in the save below, so the source and target
            ' blob names match exactly.
            Dim BlobName = $"IssueAttachments\{ID.ToString.ToLower}"

            Dim Blob = Container.GetBlobClient(BlobName)
            ' The existence check makes a missing attachment a silent no-op instead of a failed
            ' download.
            If Await Blob.ExistsAsync Then

                Dim ContentType As String

                'Use properties request to capture content type
                Dim props = Await Blob.GetPropertiesAsync()
                ' The ContentType captured here is passed to SaveByteArrayAsync, so the copy keeps
                ' the original MIME type.
                With props.Value
                    ContentType = .ContentType
                    Dim FileSize = .ContentLength
                End With

                ' Generate a temporary SAS URI for read access
                ' Create Sas builder specifically for these blobs
                Dim BuilderPic As New Azure.Storage.Sas.BlobSasBuilder() With {
                    .BlobContainerName = ContainerName,
                    .BlobName = BlobName,
                    .Resource = "b",
                    .StartsOn = DateTimeOffset.UtcNow,
                    .ExpiresOn = DateTimeOffset.UtcNow.AddMinutes(60) ' Expire in 60 minutes
                }

                ' Read permission plus Resource "b" limits the token to reading this single blob
                ' for the 60-minute window.
                BuilderPic.SetPermissions(Azure.Storage.Sas.BlobSasPermissions.Read) ' Allow read access

                Dim PicCred = New Azure.Storage.StorageSharedKeyCredential("legacystorage", "<storage-account-key>")

                Dim UrlBuilder = New UriBuilder() With {
                    .Scheme = "https",    ' Specify the URI
                    .Host = $"{"legacystorage"}.blob.core.windows.net",
                    .Path = $"{ContainerName}/{BlobName}",
                    .Query = BuilderPic.ToSasQueryParameters(PicCred).ToString() ' Add the SAS token to the query string
                }
                Dim TempUrl = UrlBuilder.Uri.ToString

                ' get the image from the things, and save it down
                Using client As New HttpClient
                    ' The whole blob is held in memory before it is uploaded.
                    Dim ByteArray = Await client.GetByteArrayAsync(TempUrl)

                    'Now save the file down
                    Using Manager As New AzureBlobManagerProxy
                        ' Overwrite lets a rerun of the transfer replace a copy that already
                        ' exists.
                        Dim NewReply = Await Manager.SaveByteArrayAsync(AzureStoreAccountEnum.PortalContent,
                                                                        "100001",
                                                                        "IssueAttachments",
                                                                        ID.ToString.ToLower,
                                                                        ByteArray,
                                                                        ContentType,
                                                                        BlobCreateOptionEnum.Overwrite)
                        If Not NewReply.Success Then
                            DisplayErrorMessage("Upload Header", NewReply.ErrorContext.Message, True)
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception

            DisplayErrorMessage("Transfer Attachment", "Failed to connect to the old blob storage. Please check the connection string and try again.", True)
            Return
        End Try

    End Function

    ''' <summary>
    ''' Copies one media file from the legacy path {CustomerNo}/Media/{Folder}/{ID} into container
    ''' CustomerNo, folder "Media/{Folder}", under the same name. For example, Folder "Activities"
    ''' and ID "x.jpg" become Media/Activities/x.jpg.
    ''' </summary>
    Private Async Function ProcessTransferAsync(ByVal Folder As String, ByVal ID As String) As Task
        Dim TempUrl = $"https://legacy-customer.example/{CurrentCustomerModel.CustomerNo}/Media/{Folder}/{ID}"

        Dim ByteArray As Byte() = Nothing


        ' Any download failure, such as a missing file or a network error, is recorded in InfoList
        ' and ends the method without saving. This lets repeated calls carry on past missing
        ' items.
        Try
            Using client As New HttpClient
                ByteArray = Await client.GetByteArrayAsync(TempUrl)
            End Using
        Catch ex As Exception
            InfoList.Add($"No image found for {ID} ({TempUrl})")
            Return
        End Try


        'Now save the file down
        Using Manager As New AzureBlobManagerProxy
            ' The content type is always image/jpeg, whatever the file is. NoOverwrite is
            ' requested here, unlike the Overwrite used for attachments.
            Dim NewReply = Await Manager.SaveByteArrayAsync(AzureStoreAccountEnum.ContainerPublicAccess,
                                                            CurrentCustomerModel.CustomerNo,
                                                            $"Media/{Folder}",
                                                            $"{ID}",
                                                            ByteArray,
                                                            "image/jpeg", BlobCreateOptionEnum.NoOverwrite)
            If Not NewReply.Success Then
                DisplayErrorMessage("Upload Activity Image", NewReply.ErrorContext.Message, True)
            End If
        End Using

    End Function

    ''' <summary>
    ''' Follows the media transfer pattern for the customer's single footer page, storing it as
    ''' Portal/Footer.HTML.
    ''' </summary>
    Private Async Function ProcessTransferFooterAsync() As Task
        Dim CustomURI = $"https://legacy-customer.example/{CurrentCustomerModel.CustomerNo}/Portal/Footer.HTML"
        Dim ByteArray As Byte() = Nothing

        Try
            Using client As New HttpClient
                ByteArray = Await client.GetByteArrayAsync(CustomURI)
            End Using
        Catch ex As Exception
            InfoList.Add($"No image found for Footer ({CustomURI})")
            Return
        End Try


        'Now save the file down
        Using Manager As New AzureBlobManagerProxy
            ' The footer is stored with content type text/html and the NoOverwrite option.
            Dim NewReply = Await Manager.SaveByteArrayAsync(AzureStoreAccountEnum.ContainerPublicAccess,
                                                            CurrentCustomerModel.CustomerNo,
                                                            "Portal",
                                                            "Footer.HTML",
                                                            ByteArray,
                                                            "text/html",
                                                            BlobCreateOptionEnum.NoOverwrite)
            If Not NewReply.Success Then
                DisplayErrorMessage("Upload Footer", NewReply.ErrorContext.Message, True)
            End If
        End Using
    End Function

    ''' <summary>
    ''' All the work runs behind TuitionApplicantProxy. This method only reports completion or the
    ''' returned error context.
    ''' </summary>
    Private Async Function ProcessTuitionOfferRemindersAsync() As Task
        Using Proxy As New TuitionApplicantProxy
            Dim Reply = Await Proxy.ProcessTuitionOfferRemindersAsync()
            If Reply.Success Then
                DisplayMessage("Process Tuition Offer Reminders", "Process Complete")
            Else
                DisplayErrorMessage("Process Tuition Offer Reminders", Reply.ErrorContext, True, Nothing)
            End If
        End Using
    End Function

    Private Async Function ProcessParentInvoiceRaiseAsync() As Task
        Using Proxy As New DebtorProxy
            ' Bootstrapper.InTestMode is passed through, so the invoice run is told whether the
            ' client is in test mode.
            Dim Reply = Await Proxy.RaiseIndividualInvoicesAsync(Bootstrapper.InTestMode)
            If Reply.Success Then
                DisplayMessage("Process Non School Invoices", "Process Complete")
            Else
                DisplayErrorMessage("Process Non School Invoices", Reply.ErrorContext, True, Nothing)
            End If
        End Using

    End Function

#End Region

End Class
