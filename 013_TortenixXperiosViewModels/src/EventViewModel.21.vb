' Loads an event and its related data into the view model and reacts when the user switches
' activity tabs. The ID overload stores the ID and then calls the mask-only overload. That
' overload checks whether an update is needed, loads lookups, and fetches the EventModel through
' EventProxy. It then loads linked tables, runs AfterGetItemAsync and clears Modified.
' GetLookupItemAsync fills LKViewModel only while it is Nothing.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The ID must be set first because the overload reads Me.ID for the proxy request.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)

    End Function

    ''' <summary>
    ''' Called when the active activity tab index is changed.
    ''' </summary>
    Public Async Function ActivityTabIndexChangedAsync() As Task

        ' Any other tab index skips loading but still reaches the flag reset and toolbar refresh
        ' below.
        Select Case Me.ActivitySelectedTabIndex

            Case 0 ' Activity Planner

                'only change mode if current mode set to "NONE"
                If Me.ActivityPlanViewModelCollection.ActivityPlanMode = ActivityPlanViewModelCollection.ActivityPlanModeEnum.None Then
                    Me.ActivityPlanViewModelCollection.ActivityPlanMode = ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode
                End If

                ' A failed lookup load shows an error but does not stop the handler, so the list
                ' is still refreshed.
                Dim dReply As ServerReplyContext = Await Me.ActivityPlanViewModelCollection.GetActivityPlanLookupsForEventAsync(Me.EventID)
                If Not dReply.Success Then
                    Me.DisplayErrorMessage("Load Activities", dReply.ErrorContext, True)
                End If

                Me.ActivityPlanViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.MakeLastItemCurrent)

            Case 1 ' Diary

                Dim dReply As ServerReplyContext = Await Me.ActivityPlanViewModelCollection.DiaryPreLoadAsync

                If Not dReply.Success Then
                    Me.DisplayErrorMessage("Load Diary", dReply.ErrorContext, True)
                    ' Unlike the planner case, a diary failure returns early and leaves the pupil
                    ' flag and toolbar unchanged.
                    Return
                End If

        End Select

        Me.PupilActivityViewModelCollection.OnPupilActivityListTab = False
        Me.ToolbarCoordinator.RefreshToolbarOnce()

    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, an empty reply is returned and the current model is kept.
        If Not Await Me.UpdateRequiredAsync Then Return New ServerReplyContext

        ' Load Lookups
        Me.LookupsLoaded = Await Me.LoadLookupsAsync


        ' Get Model
        Me.BeforeGetItem()
        Dim reply As ServerModelReplyContext(Of EventModel) = Await New EventProxy(Me.UseMaster, False).GetEventModelAsync(
            Me.ID, Me.IncludeDependantsMask)

        If reply.Success Then
            ' A successful call with no model is turned into a failure, so callers get a not-found
            ' error that includes the ID.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("Event with ID {0} not found", ID))
                Return reply.ToServerReplyContext
            End If

            Me.ItemModel = reply.Model

            'Load linked tables where nescessary
            Await Me.LoadLinkedTablesAsync()
            Await Me.AfterGetItemAsync
            ' Modified is cleared only after all loading steps, so the loaded item starts
            ' unmodified.
            MyBase.Modified = False
        End If

        Return reply.ToServerReplyContext

    End Function


    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        If LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using proxy As New EventProxy(Me.UseMaster, False)
            Dim reply As ServerLKModelReplyContext(Of LKEventModel) = Await proxy.EventLookupItemAsync(Me.ID)

            If reply.Success Then
                LKViewModel = New LKEventViewModel() With {.LKEventModel = reply.Model}
                Await Me.LoadLookupsAsync
            End If

            ' On failure LKViewModel stays Nothing, so a later call tries the fetch again.
            Return reply

        End Using

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext

        ' Extras load only when the EventExtraModel bit is set in the mask. For example, a mask of
        ' 0 skips them.
        If (IncludeDependantsMask And EventDependantEnum.EventExtraModel) Then
            Await Me.EventExtraViewModelCollection.LoadDependantListAsync(Me.ItemModel.EventExtraModels)
            Me.EventExtraViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.DoNotChangeCurrentRecord)
        End If

        reply = Await Task.FromResult(New ServerReplyContext)

        Return reply

    End Function

End Class
