' Exposes post-media reads and writes by building query strings or passing models to the inherited
' base proxy request methods and returning their reply contexts unchanged. Update methods call
' AcceptAllChanges on models only after a successful reply, which resets their change tracking.
Imports System.Text.Json
Imports Microsoft.Identity.Client
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.Models.ZendevioEnums
Public Class ZendevioPostMediaProxy
    Inherits ZendevioBaseProxy

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the choice in the inherited flag; the parameterless constructor leaves that flag at
    ''' its default.
    ''' </summary>
    Public Sub New(UseUnauthorisedAPIService As Boolean)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    End Sub

    Public Async Function GetZendevioPostMediaListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioPostMediaModel))
        ' Booleans format as True or False, so IncludeArchive True, Offset 20, Take 10 gives
        ' "IncludeArchive=True&Offset=20&Take=10".
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ZendevioPostMediaModel)("ZendevioPostMedia/GetZendevioPostMediaList", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioPostMediaAsync(ZendevioPostMedia As Guid) As Task(Of ServerModelReplyContext(Of ZendevioPostMediaModel))
        Dim Params As String = String.Format("ZendevioPostMedia={0}", ZendevioPostMedia)
        Return Await GetAsync(Of ZendevioPostMediaModel)("ZendevioPostMedia", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetZendevioPostMediaByZendevioPostAsync(ZendevioPost As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostMediaModel))
        Dim Params As String = String.Format("ZendevioPost={0}", ZendevioPost)
        Return Await GetListAsync(Of ZendevioPostMediaModel)("ZendevioPostMedia/GetZendevioPostMediaByZendevioPost", Params).ConfigureAwait(False)
    End Function

    Public Async Function UpdateZendevioPostMediaAsync(ZendevioPostMediaModel As ZendevioPostMediaModel) As Task(Of ServerReplyContext)
        Dim Reply = Await UpdateAsync(Of ZendevioPostMediaModel)("ZendevioPostMedia", ZendevioPostMediaModel).ConfigureAwait(False)
        ' Changes are accepted only on success, so a failed update leaves the model still marked
        ' as changed for a later retry.
        If Reply.Success Then ZendevioPostMediaModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Async Function UpdateZendevioPostMediaListAsync(ZendevioPostMediaModels As List(Of ZendevioPostMediaModel)) As Task(Of ServerReplyContext)
        If ZendevioPostMediaModels.Count > 0 Then
            ' Unchanged models are filtered out; if none changed, an empty list is still sent.
            Dim ChangedModels As List(Of ZendevioPostMediaModel) = ZendevioPostMediaModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply As ServerReplyContext = Await UpdateListAsync(Of ZendevioPostMediaModel)("ZendevioPostMedia", ChangedModels).ConfigureAwait(False)
            If Reply.Success Then
                ' Only the models that were sent are accepted, not the whole input list.
                For Each Model As ZendevioPostMediaModel In ChangedModels
                    Model.AcceptAllChanges()
                Next
            End If
            Return Reply
        End If
        ' An empty input list makes no request and returns a fresh reply context.
        Return New ServerReplyContext
    End Function

    Public Async Function GetMediaItemMediaDataAsync(ImageID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of Byte()))
        ' The Guid's default ToString gives the hyphenated form used as the blob name.
        Dim Params As String = $"FolderName=Media&BlobName={ImageID.ToString}"
        Return Await GetObjectAsync(Of Byte())("AzureBlobManager/ReadPublicDataByteArray", Params)
    End Function

End Class
