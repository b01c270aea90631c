' Wraps server calls for tuition-invite records: the four lookups each send a single key filter to
' a matching "TuitionInvite/..." route through the inherited GetModelListAsync. The two update
' methods send one model, or the changed part of a list, through the inherited update calls. Only
' after a successful reply do they call AcceptAllChanges, which clears each sent model's change
' markers.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' 学费邀请数据代理
''' </summary>
Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy

#Region "GetModelList"

    ''' <summary>
    ''' (异步)通过所属科目主键索引模型列表
    ''' </summary>
    Public Async Function GetTuitionInviteModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        ' The filter goes as one string: the key, "=", then the Guid. All four lookups use this
        ' same shape.
        Dim args As String = $"Subject={Subject}"
        ' The route's last segment and the filter key must name the same field.
        ' ConfigureAwait(False) lets the method resume off the caller's context.
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListBySubject", args).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' (异步)通过所属学费补贴主键索引模型列表
    ''' </summary>
    Public Async Function GetTuitionInviteModelListByTuitionSubsidyAsync(TuitionSubsidy As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim args As String = $"TuitionSubsidy={TuitionSubsidy}"
        ' Same pattern as the subject lookup, keyed by tuition subsidy.
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByTuitionSubsidy", args).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' (异步)通过所属聘用补贴主键索引模型列表
    ''' </summary>
    Public Async Function GetTuitionInviteModelListByHireSubsidyAsync(HireSubsidy As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim args As String = $"HireSubsidy={HireSubsidy}"
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByHireSubsidy", args).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' (异步)通过所属学费申请主键索引模型列表
    ''' </summary>
    Public Async Function GetTuitionInviteModelListByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim args As String = $"TuitionApplicant={TuitionApplicant}"
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByTuitionApplicant", args).ConfigureAwait(False)
    End Function
#End Region

#Region "UpdateModel"

    ''' <summary>
    ''' (异步)更新数据模型
    ''' </summary>
    Public Async Function UpdateTuitionInviteModelAsync(TuitionInviteModel As TuitionInviteModel) As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await UpdateModelAsync("TuitionInvite", TuitionInviteModel).ConfigureAwait(False)
        ' On failure the model keeps its change markers, so the same model can be sent again.
        If reply.Success Then
            TuitionInviteModel.AcceptAllChanges()
        End If
        Return reply
    End Function
    ''' <summary>
    ''' (异步)更新数据模型列表
    ''' </summary>
    Public Async Function UpdateTuitionInviteModelListAsync(TuitionInviteModels As List(Of TuitionInviteModel)) As Task(Of ServerReplyContext)
        ' An empty input list makes no server call and falls through to the fresh reply below.
        If (TuitionInviteModels.Count > 0) Then
            ' Only changed rows go out: from 5 models with 2 modified and 1 deleted, 3 are sent.
            ' If none changed, an empty list is still sent.
            Dim tempTuitionInviteModels As List(Of TuitionInviteModel) = TuitionInviteModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim reply As ServerReplyContext = Await UpdateModelListAsync("TuitionInvite", tempTuitionInviteModels).ConfigureAwait(False)
            If reply.Success Then
                ' Only the sent models are marked accepted; unchanged ones had nothing to clear.
                For Each tempTuitionInviteModel In tempTuitionInviteModels
                    tempTuitionInviteModel.AcceptAllChanges()
                Next
            End If
            Return reply
        End If
        Return New ServerReplyContext
    End Function

#End Region

End Class
