' Sends pupil changes to the server and fetches pupil data for syncing and for finding siblings.
' Each method hands its work to generic helpers of the base proxy, keyed by the "Pupil" resource
' path. The update methods call AcceptAllChanges on a model only after the server reply reports
' success. The list update sends only models that are added, modified or deleted. The single-model
' sync update wraps its model in a one-item list and reuses the list sync method.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Updates the provided pupil model on the server
    ''' </summary>
    Public Async Function UpdatePupilModelAsync(ByVal PupilModel As PupilModel) As Task(Of ServerReplyContext)

        Dim Retval As ServerReplyContext = Await UpdateModelAsync("Pupil", PupilModel).ConfigureAwait(False)

        ' On a failed reply the model is left as it was, so its pending changes are still tracked.
        If Retval.Success Then PupilModel.AcceptAllChanges()

        Return Retval

    End Function


    ''' <summary>
    ''' Updates the provided list of pupils to the server
    ''' </summary>
    ''' <param name="PupilModels">List of pupils to update</param>
    Public Async Function UpdatePupilModelListAsync(ByVal PupilModels As List(Of PupilModel)) As Task(Of ServerReplyContext)

        ' An empty list returns a new default reply without contacting the server.
        If PupilModels.Count <= 0 Then Return New ServerReplyContext

        ' The filtered list can be empty, for example when no model has changed, and it is still
        ' passed to UpdateModelListAsync.
        Dim ModifiedPupilModels = PupilModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

        Dim Retval As ServerReplyContext = Await UpdateModelListAsync("Pupil", ModifiedPupilModels).ConfigureAwait(False)

        If Retval.Success Then
            ' Only the models actually sent have their changes accepted; unchanged models in the
            ' input are never touched.
            For Each PupilModel In ModifiedPupilModels
                PupilModel.AcceptAllChanges()
            Next
        End If

        Return Retval

    End Function


    ''' <summary>
    ''' Gets a list of pupil models, for syncing
    ''' </summary>
    Public Async Function GetPupilToSyncAsync(ByVal LastSyncDateTime As DateTime,
                                              ByVal Offset As Integer,
                                              ByVal Take As Integer,
                                              ByVal CustomerID As Guid,
                                              ByVal Owner As Guid,
                                              ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of PupilModel))

        ' All paging and filter arguments pass through unchanged to the generic sync fetch for the
        ' "Pupil" resource.
        Dim Retval = Await GetToSyncAsync(Of PupilModel)("Pupil",
                                                         LastSyncDateTime,
                                                         Offset,
                                                         Take,
                                                         CustomerID,
                                                         Owner,
                                                         SyncSplitMode).ConfigureAwait(False)

        Return Retval

    End Function


    Public Async Function FindSiblingsAcrossResourcesAsync(ByVal PupilID As Guid,
                                                           ByVal Debtor As Guid,
                                                           ByVal StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossResourcesModel))

        ' StartDate is converted to UTC and written with milliseconds and a trailing Z. The quoted
        ' literal separators keep the date text the same under every culture.
        Dim Params As String = String.Format("PupilID={0}&Debtor={1}&StartDate={2}",
                                             PupilID,
                                             Debtor,
                                             StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        Return Await GetModelListAsync(Of Pupil_FindSiblingsAcrossResourcesModel)("Pupil/FindSiblingsAcrossResources", Params).ConfigureAwait(False)

    End Function


    ''' <summary>
    ''' Updates an existing pupil model to the sync tables
    ''' </summary>
    Public Async Function UpdatePupilToSyncAsync(ByVal RecordInSync As Boolean, ByVal PupilModel As PupilModel) As Task(Of ServerReplyContext)

        ' A single model becomes a one-element list, so single and batch sync updates share one
        ' code path.
        Dim Retval As ServerReplyContext = Await UpdatePupilListToSyncAsync(RecordInSync, New List(Of PupilModel) From {PupilModel})

        Return Retval

    End Function

End Class
