' Saves an SLA request change through its proxy, with user-code hooks before and after, then
' pushes the saved values or the deletion to sync, and loads the activity lookup list once per
' view model. SaveDataAsync sets the order: before-hook, proxy update, after-hook, clearing
' Modified, then UpdateLKDataAsync with the same proxy.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class SLARequestChangeViewModel

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Response As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        ' Any failed step returns its own response at once, so the later steps, including clearing
        ' Modified, are skipped.
        If Response.Success = False Then
            Return Response
        End If
        Dim SLARequestChangeProxy As SLARequestChangeProxy = New SLARequestChangeProxy(Me.UseMaster, False)
        Response = Await SLARequestChangeProxy.UpdateSLARequestChangeModelAsync(Me.ItemModel)
        If Response.Success = False Then
            Return Response
        End If
        Response = Await Me.AfterUpdateUserCodeAsync()
        If Response.Success = False Then
            Return Response
        End If
        ' Reached only when all three steps succeeded, and the response returned is the
        ' after-hook's.
        Me.Modified = False
        Await Me.UpdateLKDataAsync(SLARequestChangeProxy)
        Return Response
    End Function
#Region "Update Related LK Data"

    Public Async Function UpdateLKDataAsync(SLARequestChangeProxy As SLARequestChangeProxy) As Task
        ' An added or modified record sends a fresh model copied from this view model's
        ' properties, a deleted one sends only the SLARequestChange key, and a record that is
        ' neither sends nothing.
        If Me.ItemModel.WasAddedOrModified Then
            Dim SendLKModel As SLARequestChangeModel = New SLARequestChangeModel With {
                .SLARequestChange = Me.SLARequestChange,
                .RequestDate = Me.RequestDate,
                .ContactID = Me.ContactID,
                .SchoolID = Me.SchoolID,
                .ActivityPlan = Me.ActivityPlan,
                .Activity = Me.Activity,
                .RequiredWeekStart = Me.RequiredWeekStart,
                .RequiredDayNo = Me.RequiredDayNo,
                .RequiredTime = Me.RequiredTime,
                .RequiredDuration = Me.RequiredDuration,
                .Actioned = Me.Actioned,
                .Notes = Me.Notes
            }
            Await SLARequestChangeProxy.UpdateSLARequestChangeToSyncAsync(True, SendLKModel)
        ElseIf Me.ItemModel.WasDeleted Then
            Await SLARequestChangeProxy.DeleteSLARequestChangeToSyncAsync(True, Me.SLARequestChange)
        End If
    End Function


#End Region
#Region "Lookup Management"
    ''' <summary>
    ''' Each model object may have many LK data. Ie Country, State etc. This function is to load all LK data into the viewModel.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Me.LookupsLoaded = False Then
            ' Set before the awaits, so a repeat call skips the load even if this one fails, and a
            ' failed lookup leaves ActivityLK empty and is not retried.
            Me.LookupsLoaded = True

            'Activity
            Dim ActivityPlanProxy As ActivityProxy = New ActivityProxy(Me.UseMaster, False)
            Dim ActivityPlanLookupData = Await ActivityPlanProxy.ActivityLookupAsync("").ConfigureAwait(False)
            Dim ActivityPlanLK As New List(Of LKActivityViewModel)
            If ActivityPlanLookupData.Success = True Then
                For Each Lookup As LKActivityModel In ActivityPlanLookupData.ModelList
                    ActivityPlanLK.Add(New LKActivityViewModel With {.LKActivityModel = Lookup})
                Next
                Me.ActivityLK = ActivityPlanLK
            Else
                Me.ActivityLK = New List(Of LKActivityViewModel)
            End If
            ' Both notifications fire whether or not the lookup succeeded.
            Me.RaisePropertyChanged("AvailableActivityLK")
            Me.RaisePropertyChanged("Activity_DisplayName")
        End If
        ' Runs on every call, whether or not lookups were loaded this time.
        Await Me.LoadLookupsCompletedAsync()
        Return True
    End Function
#End Region
#Region "Ensure Lookup Loaded Function"
#End Region
End Class
