' Client-side calls for prospectus items: each method forwards to a generic helper of the base
' proxy with a route under ProspectusItem, awaiting without resuming on the caller's context.
' Queries pass a filter Guid and a dependants mask as query text. Updates send models and, only
' when the server reports success, accept their local changes so they read as unchanged
' afterwards.
Imports Tortenix.Xperios.Core
Imports System.Linq
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

    Public Async Function GetProspectusItemModelListByTeacherIDAsync(TeacherID As Guid, ProspectusItemDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        ' The Guid is written in its default hyphenated form, giving for example
        ' TeacherID={guid}&ProspectusItemDependantsMask=3 for a mask of 3.
        Return Await GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByTeacherID", String.Format("TeacherID={0}&ProspectusItemDependantsMask={1}", TeacherID, ProspectusItemDependantsMask)).ConfigureAwait(False)
    End Function

    Public Async Function GetProspectusItemModelListByVATCodeAsync(VATCode As Guid, ProspectusItemDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Return Await GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByVATCode", String.Format("VATCode={0}&ProspectusItemDependantsMask={1}", VATCode, ProspectusItemDependantsMask)).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据服务类型查询项目
    ''' </summary>
    Public Async Function GetProspectusItemModelListByServiceTypeAsync(ServiceType As Guid, ProspectusItemDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
        Return Await GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelListByServiceType", String.Format("ServiceType={0}&ProspectusItemDependantsMask={1}", ServiceType, ProspectusItemDependantsMask)).ConfigureAwait(False)
    End Function

    Public Async Function UpdateProspectusItemModelAsync(ProspectusItemModel As ProspectusItemModel) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateModelAsync(Of ProspectusItemModel)("ProspectusItem", ProspectusItemModel).ConfigureAwait(False)
        ' On failure the model keeps its pending changes, so the same call can be made again.
        If Reply.Success Then ProspectusItemModel.AcceptAllChanges()
        Return Reply
    End Function

    Public Async Function UpdateProspectusItemModelListAsync(ProspectusItemModels As List(Of ProspectusItemModel)) As Task(Of ServerReplyContext)
        If ProspectusItemModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; a non-empty list whose items are
            ' all unchanged still reaches the server, as an empty list.
            Dim ValidProspectusItemModelList As List(Of ProspectusItemModel) = ProspectusItemModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()

            Dim Reply As ServerReplyContext = Await UpdateModelListAsync(Of ProspectusItemModel)("ProspectusItem", ValidProspectusItemModelList).ConfigureAwait(False)
            If Reply.Success Then
                ' Changes are accepted only on the models that were sent, and only after the whole
                ' batch succeeds.
                For Each Model As ProspectusItemModel In ValidProspectusItemModelList
                    Model.AcceptAllChanges()
                Next
            End If
            Return Reply
        Else
            ' An empty input makes no server call and returns a freshly constructed reply context.
            Return New ServerReplyContext
        End If
    End Function

    Public Async Function GetProspectusItemToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ProspectusItemModel))
        ' The sync date, paging values, customer, owner and split mode are passed through
        ' unchanged to the shared sync helper.
        Return Await GetToSyncAsync(Of ProspectusItemModel)("ProspectusItem", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
End Class
