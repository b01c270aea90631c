' Uploads an issue event's selected files and clipboard pastes to Azure blob storage under the
' customer's "IssueAttachments" area, builds one attachment record per stored blob, then saves all
' records in a single batch call. Regular files are uploaded first, then pasted items. A failed
' blob save shows an error and stops the loop it occurs in, but records built before the failure
' are still sent to the batch save. Two date-range properties restart the statistics calculation
' in the background when they change after custom-range statistics were already calculated.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection

#Region "Objects"
#End Region 'Objects


#Region "Methods"

    ''' <summary>
    ''' Does nothing when both lists are empty; otherwise it assigns the event a fresh attachment
    ''' collection, and every record built below is created against that collection, which
    ''' UpdateListAsync saves at the end.
    ''' </summary>
    Private Async Function CreateEventAttachmentsAsync(ByVal IssueEventViewModel As IssueEventViewModel, ByVal UploadFileList As ObservableCollection(Of String), ByVal PasteList As ObservableCollection(Of ClipboardContent)) As Task
        If UploadFileList.Count > 0 OrElse PasteList.Count > 0 Then
            IssueEventViewModel.IssueEventAttachmentViewModelCollection = New IssueEventAttachmentViewModelCollection(OperationMode, RootViewModel, IssueEventViewModel)

            ' When UseMaster is True, blobs go under this fixed customer number; otherwise they go
            ' under the current customer's number.
            Dim CustomerNo As String = "100001"
            If UseMaster = False Then
                CustomerNo = XperiosViewModel.CurrentCustomerModel.CustomerNo
            End If
            Dim proxy As New AzureBlobManagerProxy()
            'STEP 1: SAVE NEW FILES TO AZURE BLOB
            For Each replacementFile In UploadFileList
                Dim fileName As String = replacementFile
                ' The blob is named after this new GUID, so the same ID links the stored blob to
                ' its record; FailIfExists makes a name collision fail rather than overwrite.
                Dim newAttachmentID As Guid = Guid.NewGuid
                Dim saveResponse = Await proxy.SaveFileToBlobAsync(AzureStoreAccountEnum.Document, fileName, CustomerNo, "IssueAttachments", newAttachmentID.ToString, BlobCreateOptionEnum.FailIfExists)

                If saveResponse.Success = False Then
                    'Error Message
                    BaseViewModel.DisplayErrorMessage("Save Issue", saveResponse.ErrorContext, True, Nothing)
                    ' Stops the remaining file uploads, but records already built for earlier
                    ' files are still saved by the batch call at the end.
                    Exit For
                Else
                    'Create new Attachment
                    Dim newAttachmentModel As New IssueEventAttachmentModel
                    newAttachmentModel.AttachmentID = newAttachmentID
                    newAttachmentModel.AttachmentName = fileName
                    newAttachmentModel.IssueEventID = IssueEventViewModel.ItemModel.IssueEventID
                    ' The media type comes from the extension of the path as given, for example
                    ' "notes.pdf" gives ".pdf" for the lookup.
                    newAttachmentModel.MediaType = MimeTypeMap.GetExtensionMimeType(IO.Path.GetExtension(fileName))
                    Dim newAttachmentVM As New IssueEventAttachmentViewModel(IssueEventViewModel.IssueEventAttachmentViewModelCollection, True, newAttachmentModel, Nothing, False)
                End If
            Next

            'Step 2: SAVE NEW PASTED ITEM TO AZURE BLOB
            For Each replacementItem In PasteList
                ' One ID is shared by the blob and record of an image or text paste; file lists
                ' ignore it and create an ID per file.
                Dim newAttachmentID As Guid = Guid.NewGuid

                'Ignore Oledata for now
                Dim MimeType As String = ""
                Dim BlobName As String = ""
                ' Only images, text formats and file lists upload anything. Any other type is
                ' skipped and gets no record.
                Select Case replacementItem.ClipboardObjectType
                    Case ClipboardContent.ClipboardObjectTypeEnum.Image
                        ' Every pasted image gets this fixed media type, and its record is named
                        ' "Image".
                        MimeType = "image/JPEG"
                        BlobName = "Image"
                        Dim saveResponse = Await proxy.SaveByteArrayAsync(AzureStoreAccountEnum.Document, CustomerNo, "IssueAttachments", newAttachmentID.ToString, replacementItem.ImageByteArray, MimeType, BlobCreateOptionEnum.FailIfExists)
                        If saveResponse.Success = False Then
                            'Error Message
                            BaseViewModel.DisplayErrorMessage("Save Issue", saveResponse.ErrorContext, True, Nothing)
                            ' Exit For leaves the PasteList loop, not just the Select Case, so
                            ' later pasted items are not uploaded.
                            Exit For
                        End If
                    Case ClipboardContent.ClipboardObjectTypeEnum.TextHTML, ClipboardContent.ClipboardObjectTypeEnum.TextRTF, ClipboardContent.ClipboardObjectTypeEnum.TextCSV, ClipboardContent.ClipboardObjectTypeEnum.TextPlain, ClipboardContent.ClipboardObjectTypeEnum.TextUnicode, ClipboardContent.ClipboardObjectTypeEnum.TextXml
                        ' The suffix chosen below is appended to this prefix, for example TextCSV
                        ' gives "application/CSV"; every text record is named "Text".
                        MimeType = "application/"
                        BlobName = "Text"
                        Select Case replacementItem.ClipboardObjectType
                            Case ClipboardContent.ClipboardObjectTypeEnum.TextCSV
                                MimeType &= "CSV"
                            Case ClipboardContent.ClipboardObjectTypeEnum.TextHTML
                                MimeType &= "HTML"
                            Case ClipboardContent.ClipboardObjectTypeEnum.TextPlain
                                MimeType &= "TEXT"
                            Case ClipboardContent.ClipboardObjectTypeEnum.TextRTF
                                MimeType &= "RTF"
                            Case ClipboardContent.ClipboardObjectTypeEnum.TextUnicode
                                MimeType &= "UNICODETEXT"
                            Case ClipboardContent.ClipboardObjectTypeEnum.TextXml
                                MimeType &= "XML"
                        End Select
                        Dim saveResponse = Await proxy.SaveTextAsync(AzureStoreAccountEnum.Document, replacementItem.Text, CustomerNo, "IssueAttachments", newAttachmentID.ToString, MimeType, BlobCreateOptionEnum.FailIfExists)
                        If saveResponse.Success = False Then
                            'Error Message
                            BaseViewModel.DisplayErrorMessage("Save Issue", saveResponse.ErrorContext, True, Nothing)
                            Exit For
                        End If
                    Case ClipboardContent.ClipboardObjectTypeEnum.FileList
                        ' Handled below, one record per file.
                    Case Else
                        ' Skips the item entirely, so no blob and no record are created for it.
                        Continue For
                End Select

                'objects may have multiple files
                If replacementItem.ClipboardObjectType = ClipboardContent.ClipboardObjectTypeEnum.FileList Then
                    ' Each file in the list is saved under its own attachment ID and gets its
                    ' own record.
                    For Each file In replacementItem.FileList
                        Dim fileAttachmentID As Guid = Guid.NewGuid
                        ' The file path as listed becomes the attachment name, and its extension
                        ' sets the media type.
                        BlobName = file
                        MimeType = MimeTypeMap.GetExtensionMimeType(IO.Path.GetExtension(file))
                        Dim saveResponse = Await proxy.SaveFileToBlobAsync(AzureStoreAccountEnum.Document, file, CustomerNo, "IssueAttachments", fileAttachmentID.ToString, BlobCreateOptionEnum.FailIfExists)
                        If saveResponse.Success = False Then
                            'Error Message
                            BaseViewModel.DisplayErrorMessage("Save Issue", saveResponse.ErrorContext, True, Nothing)
                            ' This leaves only the file-list loop; files saved before it keep
                            ' their records.
                            Exit For
                        End If
                        ' Built only after this file's blob was saved, so every file record has a
                        ' stored blob.
                        Dim fileAttachmentModel As New IssueEventAttachmentModel
                        fileAttachmentModel.AttachmentID = fileAttachmentID
                        fileAttachmentModel.AttachmentName = BlobName
                        fileAttachmentModel.IssueEventID = IssueEventViewModel.ItemModel.IssueEventID
                        fileAttachmentModel.MediaType = MimeType
                        Dim fileAttachmentVM As New IssueEventAttachmentViewModel(IssueEventViewModel.IssueEventAttachmentViewModelCollection, True, fileAttachmentModel, Nothing, False)
                    Next
                    ' Prevents falling through to the single-record code below, which would add a
                    ' record under the unused shared ID with no blob. Control also arrives here
                    ' after a failed file save, so the next pasted item is still processed.
                    Continue For
                End If

                ' Reached only for image and text pastes whose upload succeeded.
                Dim newAttachmentModel As New IssueEventAttachmentModel
                newAttachmentModel.AttachmentID = newAttachmentID
                newAttachmentModel.AttachmentName = BlobName
                newAttachmentModel.IssueEventID = IssueEventViewModel.ItemModel.IssueEventID
                newAttachmentModel.MediaType = MimeType
                Dim newAttachmentVM As New IssueEventAttachmentViewModel(IssueEventViewModel.IssueEventAttachmentViewModelCollection, True, newAttachmentModel, Nothing, False)
            Next
            'Save new files & replaced files to server
            Dim saveUploadResponse = Await IssueEventViewModel.IssueEventAttachmentViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateModelAndClientAccessTable)
            ' The batch save runs even after an upload error, so records for blobs stored before
            ' the failure still persist; a failure of the batch itself is reported under its own
            ' title.
            If saveUploadResponse.Success = False Then
                'Error Message
                BaseViewModel.DisplayErrorMessage("Save Issue Event Attachment", saveUploadResponse.ErrorContext, True, Nothing)
            End If
        End If
    End Function

#End Region 'Methods

#Region "CustomDateRange"
    ''' <summary>
    ''' A change is acted on only when ChangePropertyValue reports that the value differs. If
    ''' custom-range statistics were already calculated, StatisticsCalculated is cleared first, and
    ''' the calculation is then started on a worker thread without being awaited, so the setter
    ''' returns at once.
    ''' </summary>
    Public Property CustomDateRangeStart As Date
        Get
            Return m_CustomDateRangeStart
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_CustomDateRangeStart, value, "") Then
                RaisePropertyChanged("CustomDateRangeStart")
                If CDR_CStatsCalculated Then
                    StatisticsCalculated = False
                    Task.Run(Async Function()
                                 Await CalculatedStatisticsAsync()
                             End Function)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mirrors CustomDateRangeStart: moving either end of the range after statistics were
    ''' calculated triggers the same background recalculation.
    ''' </summary>
    Public Property CustomDateRangeEnd As Date
        Get
            Return m_CustomDateRangeEnd
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_CustomDateRangeEnd, value, "") Then
                RaisePropertyChanged("CustomDateRangeEnd")
                If CDR_CStatsCalculated Then
                    StatisticsCalculated = False
                    Task.Run(Async Function()
                                 Await CalculatedStatisticsAsync()
                             End Function)
                End If
            End If
        End Set
    End Property
#End Region

End Class
