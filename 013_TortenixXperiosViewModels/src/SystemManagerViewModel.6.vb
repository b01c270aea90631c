' Holds maintenance routines that copy image and document blobs in storage. One routine loads the
' group default images into an in-memory dictionary keyed by lowercased name. It then lists the
' blobs already under the current customer's Media/Group folder and uploads one picture for each
' group whose GroupID is not among them. The other two routines feed event evidence records or an
' email attachment into ProcessTransferBlobAsync, with a folder name, media type and file
' extension for each.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Collections.ObjectModel
Imports System.Net.Http
Imports System.Text.Json
Imports System.Text.RegularExpressions
Imports VelneNor.SDKCore.Types.Enums.ResourceManager

Partial Public Class SystemManagerViewModel
    Inherits DialogViewModel


#Region "Methods"
    ''' <summary>
    ''' Gives every group without a picture one stock picture from the group default images: the first whose name
    ''' shares a keyword with the group description, otherwise a random one.
    ''' </summary>
    Private Async Function UpdateGroupImageAsync() As Task
        Me.ProgressMessage = "Updating Group Images..."
        Me.InfoList = New ObservableCollection(Of String)
        Me.ErrorList = New ObservableCollection(Of String)

        ' Lowercased default image name mapped to its image bytes; it is filled before any group
        ' is examined.
        Dim lkImageDict As New Dictionary(Of String, Byte())

        Using lProxy As New AzureBlobManagerProxy()
            Using dftProxy As New DefaultImageProxy(True, False)
                ' If this lookup fails, the routine reports the error and returns before any group
                ' is touched.
                Dim lserverDefaultImageReply = Await dftProxy.GetDefaultImageModelListByDefaultImageTypeAsync(DefaultImageTypeEnum.Group)
                If lserverDefaultImageReply.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Get Default Images", lserverDefaultImageReply.ErrorContext)
                    Return
                End If
                For Each dfImage In lserverDefaultImageReply.ModelList
                    ' Duplicate names are compared after lowercasing, and the first one read wins.
                    ' An image whose read fails is skipped without a message.
                    If lkImageDict.ContainsKey(dfImage.DefaultImageName.ToLower) Then Continue For
                    Dim lserverImageResponse = Await lProxy.ReadByteArrayAsync(AzureStoreAccountEnum.API, "100001", "Media/DefaultImage", dfImage.DefaultImage.ToString)
                    If lserverImageResponse.Success = False Then Continue For
                    lkImageDict.Add(dfImage.DefaultImageName.ToLower, lserverImageResponse.ReplyObject)
                Next
            End Using

            ' The random fallback below indexes into this dictionary, so it needs at least one
            ' loaded image.
            If lkImageDict.Count = 0 Then
                BaseViewModel.DisplayErrorMessage("Get Default Images", "No default images found to assign to groups", True)
                Return
            End If

            Dim lServerExistingImageReply = Await lProxy.ListTortenixContainerAsync(AzureStoreAccountEnum.API, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Media/Group")
            If lServerExistingImageReply.Success = False Then
                BaseViewModel.DisplayErrorMessage("Get Existing Group Images", lServerExistingImageReply.ErrorContext)
                Return
            End If

            ' Names of the blobs already stored for the customer's groups, used to skip those
            ' groups.
            Dim lExistingCodeList = lServerExistingImageReply.ObjectList

            Using grpProxy As New GroupProxy

                Dim lResourceGroupListResponse = Await grpProxy.GroupLookupAsync("")
                If lResourceGroupListResponse.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Update Group Images", lResourceGroupListResponse.ErrorContext)
                    Return
                End If

                For Each grp In lResourceGroupListResponse.ModelList

                    ' Existing pictures are never replaced; only groups with no blob named after
                    ' their GroupID go on.
                    If lExistingCodeList.Contains(String.Format("{0}", grp.GroupID)) Then Continue For

                    Me.InfoList.Add(String.Format("Processing {0}...", grp.GroupDsc))

                    Dim lAssignedImagebyte As Byte() = Nothing
                    ' The image keys were lowercased when loaded, but GroupDsc is passed here as
                    ' it stands.
                    Dim lResourceGroupWordList = ImageManagerViewModel.SplitKeywords(grp.GroupDsc)
                    For Each img In lkImageDict
                        Dim lImageWordList = ImageManagerViewModel.SplitKeywords(img.Key)
                        ' The first dictionary entry that shares any word with the description is
                        ' chosen. An image listed later that matches more words is not considered.
                        Dim lMatchWordList = lResourceGroupWordList.Intersect(lImageWordList)
                        If lMatchWordList.Any Then
                            lAssignedImagebyte = img.Value
                            Exit For
                        End If
                    Next

                    If lAssignedImagebyte Is Nothing Then
                        Dim lrnd As New Random
                        ' The index comes from Next(Count), so it falls between 0 and Count - 1.
                        ' With 3 images it is 0, 1 or 2.
                        lAssignedImagebyte = lkImageDict.Values.ElementAt(lrnd.Next(lkImageDict.Count))
                    End If

                    ' The blob is named after the GroupID; groups that already have one
                    ' were skipped above.
                    Dim SaveResp = Await lProxy.SaveByteArrayAsync(AzureStoreAccountEnum.API, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Media/Group", String.Format("{0}", grp.GroupID), lAssignedImagebyte, "image/jpeg", BlobCreateOptionEnum.Overwrite)
                    ' A failed upload is reported and the loop moves on to the next group.
                    If SaveResp.Success = False Then BaseViewModel.DisplayErrorMessage("Upload ResourceGroup Image", SaveResp.ErrorContext.Message, True)

                Next

            End Using

            BaseViewModel.DisplayMessage("Assign Images to Resource Groups", "Process Completed")

        End Using

    End Function


    ''' <summary>
    ''' Pages through event evidence records 10000 at a time and sends each record that has a media
    ''' type to ProcessTransferBlobAsync under ApplicationEvidence.
    ''' </summary>
    Private Async Function TransferBlobsAsync() As Task
        Me.ProgressMessage = "Transfer Images..."
        Me.InfoList = New ObservableCollection(Of String)
        Me.ErrorList = New ObservableCollection(Of String)

        Using evtProxy As New EventEvidenceProxy

            Dim lstartindex As Long = 0
            Dim lPagesize As Long = 10000
            Dim lProgressTotalRecords As Long = 0

            ' The loop ends only when a page comes back empty and sets lPagesize to 0. A failed
            ' request returns from the method instead.
            Do Until lPagesize <= 0

                Dim lModelList = Await evtProxy.GetEventEvidenceModelListAsync(False, lstartindex, lPagesize)
                If lModelList.Success = False Then
                    BaseViewModel.DisplayErrorMessage("Update Event Evidence", lModelList.ErrorContext)
                    Return
                End If

                ' An empty page means every record has been read.
                If lModelList.ModelList.Count <= 0 Then
                    lPagesize = 0
                    Exit Do
                End If


                lProgressTotalRecords += lModelList.ModelList.Count
                ' For example, a first page of 10000 records shows "1 to 10000" and a second full
                ' page shows "10001 to 20000". The progress unit is sized by the full page count,
                ' so records skipped by the MediaType filter do not advance it.
                Using lProgressBar As New UnitOfScreenUpdate(Me, $"Transfering ApplicationEvidence Blobs {lstartindex + 1} to {lProgressTotalRecords}", lModelList.ModelList.Count, 2)

                    ' The start index moves past the whole page, including records the filter
                    ' skips, so the next request begins after this page.
                    lstartindex += lModelList.ModelList.Count
                    For Each lModel In lModelList.ModelList.Where(Function(x) x.MediaType <> "")
                        ' Each transfer is awaited before the next one starts, so blobs are moved
                        ' one at a time.
                        Await Me.ProcessTransferBlobAsync(lModel.EventEvidence, "ApplicationEvidence", lModel.MediaType, lModel.FileExtension)
                        lProgressBar.IncrementProgress()
                    Next

                End Using

            Loop

        End Using


        BaseViewModel.DisplayMessage("Transfer Blobs", "Process Completed")


    End Function


    ''' <summary>
    ''' Sends an email attachment through the same transfer as event evidence. It goes under the
    ''' Attachments folder with its AttachmentType and an empty extension.
    ''' </summary>
    Private Async Function ProcessTransferEmailAttachmentAsync(ContactActivityAttachmentModel As ContactActivityAttachmentModel) As Task

        Await Me.ProcessTransferBlobAsync(ContactActivityAttachmentModel.ContactActivityAttachment, "Attachments", ContactActivityAttachmentModel.AttachmentType, "")

    End Function


#End Region

End Class
