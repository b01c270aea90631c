' Loads and saves the portal's header image and footer HTML as blobs in the media store under the
' current customer's number. GetPortalMediaDataAsync reads both into the view model and clears
' their change flags. AfterUpdateUserCodeAsync calls UpdateMediaDataAsync, which writes back only
' the parts whose flags are set. The header is written first, and the footer is written only if
' the reply so far reports success.
Imports System.Text

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ParameterPortalViewModel

    ''' <summary>
    ''' Runs the blob writes after the user update, and its reply carries the result of the last
    ''' write.
    ''' </summary>
    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await UpdateMediaDataAsync()
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim Command As String = CStr(Param)
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function

    Private Async Function GetPortalMediaDataAsync() As Task
        Dim Manager As New AzureBlobManagerProxy

        ' When no header logo exists, the blob is not read and the image is cleared.
        If HeaderLogoExists Then
            Dim ReplyObject As ServerObjectReplyContext(Of Byte()) = Await Manager.ReadByteArrayAsync(DataEnums.AzureStoreAccountEnum.MediaStore, _
                                                                                                      CurrentCustomerModel.CustomerNo, _
                                                                                                      "Media/Portal", "Header")
            If ReplyObject.Success Then
                HeaderMediaData = ReplyObject.ReplyObject
                ' ResultInformation is taken as the content type, which UpdateMediaDataAsync
                ' passes back when it saves the header.
                HeaderContentType = ReplyObject.ResultInformation
            Else
                DisplayErrorMessage("Get Header Logo", ReplyObject.ErrorContext, True, Nothing)
            End If
        Else
            HeaderMediaData = Nothing
        End If

        ' Cleared even when the read fails, so the next update neither deletes nor rewrites the
        ' stored header.
        HeaderMediaHasChanged = False

        Dim FooterObject As ServerObjectReplyContext(Of Byte()) = Await Manager.ReadByteArrayAsync(DataEnums.AzureStoreAccountEnum.MediaStore, _
                                                                                                   CurrentCustomerModel.CustomerNo, _
                                                                                                   "Portal", "Footer.HTML")
        ' A failed footer read shows no error and leaves FooterHTML and its flag as they were.
        If FooterObject.Success Then
            ' An empty reply maps to an empty footer, the same state in which UpdateMediaDataAsync
            ' deletes the blob.
            If FooterObject.ReplyObject Is Nothing Then
                FooterHTML = ""
            Else
                FooterHTML = Encoding.UTF8.GetString(FooterObject.ReplyObject)
            End If

            FooterHTMLModified = False
        End If

        ' Marks the freshly loaded data as unchanged, so the load itself does not count as an
        ' edit.
        ItemModel.AcceptAllChanges()
        Modified = False
    End Function

    Private Async Function UpdateMediaDataAsync() As Task(Of ServerReplyContext)
        Dim OperationReply As New ServerReplyContext

        If HeaderMediaHasChanged Then
            Dim Manager As New AzureBlobManagerProxy

            ' Nothing means the header was removed, so the blob is deleted rather than saved
            ' empty.
            If HeaderMediaData Is Nothing Then
                OperationReply = Await Manager.DeleteBlobAsync(DataEnums.AzureStoreAccountEnum.MediaStore, CurrentCustomerModel.CustomerNo, "Media/Portal", "Header")
            Else
                OperationReply = Await Manager.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.MediaStore, _
                                                                  CurrentCustomerModel.CustomerNo, "Media/Portal", "Header", _
                                                                  HeaderMediaData, HeaderContentType, Tortenix.Xperios.Core.DataEnums.BlobCreateOptionEnum.OverWrite)
            End If
        End If

        ' A failed header write skips the footer, so the returned reply shows that failure.
        If FooterHTMLModified AndAlso OperationReply.Success Then
            Dim Manager As New AzureBlobManagerProxy

            If FooterHTML = "" Then
                OperationReply = Await Manager.DeleteBlobAsync(DataEnums.AzureStoreAccountEnum.MediaStore, _
                                                               CurrentCustomerModel.CustomerNo, _
                                                               "Portal", "Footer.HTML")
            Else
                ' UTF-8 here matches the decoding on read and the charset in the content type.
                Dim HTMLByteArray As Byte() = Encoding.UTF8.GetBytes(FooterHTML)
                OperationReply = Await Manager.SaveByteArrayAsync(DataEnums.AzureStoreAccountEnum.MediaStore, _
                                                                  CurrentCustomerModel.CustomerNo, _
                                                                  "Portal", "Footer.HTML", _
                                                                  HTMLByteArray, "text/html; charset=utf-8", _
                                                                  Tortenix.Xperios.Core.DataEnums.BlobCreateOptionEnum.OverWrite)
            End If
        End If

        ' If neither part changed, this is the freshly created reply.
        Return OperationReply
    End Function

End Class
