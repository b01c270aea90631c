Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy

#Region "Cache Object Access Methods"

    ''' <summary>
    ''' Update one list of ActivityPlanModel and mark them to be in "in sync" state
    ''' </summary>
    ''' <param name="ActivityPlanModels">The list to update</param>
    ''' <returns>The updating result</returns>
    Public Async Function UpdateActivityPlanModelListAsync(ActivityPlanModels As List(Of ActivityPlanModel)) As Task(Of ServerReplyContext)
        ' The list must not be Nothing. An empty list returns a new reply without contacting the
        ' server.
        If ActivityPlanModels.Count > 0 Then
            ' Only models with pending adds, edits or deletes are sent. This may leave an empty
            ' list, which is still passed on.
            Dim toBeSaved = ActivityPlanModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
            Dim result = Await UpdateModelListAsync("ActivityPlan", toBeSaved).ConfigureAwait(False)
            If result.Success Then
                For Each proj As ActivityPlanModel In toBeSaved
                    ' Changes are accepted only after a successful save. A failed save leaves the
                    ' models marked as changed, so they are sent again next time.
                    proj.AcceptAllChanges()
                Next
            End If
            Return result
        End If

        Return New ServerReplyContext
    End Function


#Region "Offline synchornization only methods"
    ''' <summary>
    ''' Retrieve all activity plan with the LastUpdateTime later than LastSyncDateTime in database. Exclude all with the IsLocal flag true.
    ''' </summary>
    ''' <param name="SyncSplitMode">Determine how a syn result can be split into smaller set to avoid single large data transfer</param>
    ''' <returns>A list of activity plan records</returns>
    Public Async Function GetActivityPlanToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid,
                                                     Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ActivityPlanModel))
        Return Await GetToSyncAsync(Of ActivityPlanModel)("ActivityPlan", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Update one ActivityPlanModel from the device.
    ''' </summary>
    ''' <param name="ActivityPlanModel">The ActivityPlanModel to update</param>
    ''' <returns>The updating result</returns>
    Public Async Function UpdateActivityPlanToSyncAsync(RecordInSync As Boolean, ActivityPlanModel As ActivityPlanModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list and passes RecordInSync through unchanged.
        Return Await UpdateActivityPlanListToSyncAsync(RecordInSync, New List(Of ActivityPlanModel) From {ActivityPlanModel})
    End Function

#End Region

#End Region


End Class
