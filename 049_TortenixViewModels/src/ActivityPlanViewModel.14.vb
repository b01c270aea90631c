' Sends the current activity plan to a sync store and fills the lookup lists that the plan's
' fields are picked from. UpdateLKData checks the state of ItemModel to choose between sending a
' full copy of the plan's fields and sending only its ActivityPlan key for deletion. LoadLookups
' fetches five lookup sets one after another through their proxies, wraps each returned model in a
' view model, and raises change notices so bound lists and display names refresh. The
' LookupsLoaded flag makes later calls to LoadLookups return at once.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel


#Region "Methods"

    ''' <summary>
    ''' The caller supplies the proxy. An added or modified item is sent in full, a deleted item is
    ''' removed by key, and an item in neither state leads to no proxy call.
    ''' </summary>
    Public Async Function UpdateLKData(ActivityPlanProxy As ActivityPlanProxy) As Task

        If Me.ItemModel.WasAddedOrModified() Then

            ' The sync model is a field-by-field snapshot of this view model's current values, so
            ' a field added to the plan reaches the sync store only if it is also copied here.
            Dim syncActivityPlanModel1 As syncActivityPlanModel = New syncActivityPlanModel()
            syncActivityPlanModel1.ActivityPlan = Me.ActivityPlan
            syncActivityPlanModel1.ActivityPlanDsc = Me.ActivityPlanDsc
            syncActivityPlanModel1.ActivityPlanType = Me.ActivityPlanType
            syncActivityPlanModel1.ServiceType = Me.ServiceType
            syncActivityPlanModel1.Debtor = Me.Debtor
            syncActivityPlanModel1.VenueID = Me.VenueID
            syncActivityPlanModel1.StartDate = Me.StartDate
            syncActivityPlanModel1.EndDate = Me.EndDate
            syncActivityPlanModel1.Activity = Me.Activity
            syncActivityPlanModel1.PupilID = Me.PupilID
            syncActivityPlanModel1.GroupID = Me.GroupID
            syncActivityPlanModel1.ProgressPupils = Me.ProgressPupils
            syncActivityPlanModel1.LinkedToTerms = Me.LinkedToTerms
            syncActivityPlanModel1.IgnoreBankHolidays = Me.IgnoreBankHolidays
            Await ActivityPlanProxy.UpdateActivityPlanToSyncAsync(True, syncActivityPlanModel1, False)
        ElseIf Me.ItemModel.WasDeleted() Then
            ' Only the ActivityPlan key is passed, so no other field is needed to delete the plan.
            Await ActivityPlanProxy.DeleteActivityPlanToSyncAsync(True, Me.ActivityPlan, False)
        End If
    End Function


#End Region

#Region "LookupTable"

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Me.LookupsLoaded = True Then Return True

        ' The flag is set before the first await. A second call made while loading is still
        ' running therefore returns True without waiting for the lists. If a proxy call throws,
        ' the flag stays set and later calls will not retry.
        Me.LookupsLoaded = True

        Dim ServiceTypeProxy As New ServiceTypeProxy
        ' ConfigureAwait(False) lets the rest of this method, including the RaisePropertyChanged
        ' calls, resume on a thread-pool thread instead of the caller's context.
        Dim ServiceTypeLKModel = Await ServiceTypeProxy.ServiceTypeLookupAsync("", False).ConfigureAwait(False)
        Dim ServiceTypeViewModelList = New List(Of LKServiceTypeViewModel)
        ' On failure the list becomes an empty one rather than staying Nothing, so bindings see
        ' zero entries and the remaining lookups still run.
        If ServiceTypeLKModel.Success Then
            For Each cp In ServiceTypeLKModel.ModelList
                Dim newViewModel1 = New LKServiceTypeViewModel
                newViewModel1.LKServiceTypeModel = cp
                ServiceTypeViewModelList.Add(newViewModel1)
            Next
            Me.ServiceTypeLK = ServiceTypeViewModelList
        Else
            Me.ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If
        ' Notifies the available-list and display-name properties, which are read from
        ' ServiceTypeLK.
        Me.RaisePropertyChanged("AvailableServiceTypeLK")
        Me.RaisePropertyChanged("ServiceType_DisplayName")
        Me.RaisePropertyChanged("ServiceType_DisplayName")


        ' Activities follow the same fetch, wrap and notify pattern as the service types, and run
        ' only after the service type lookup has finished.
        Dim ActivityProxy As New ActivityProxy
        Dim ActivityLKModel = Await ActivityProxy.ActivityLookupAsync("", False).ConfigureAwait(False)
        Dim ActivityViewModelList = New List(Of LKActivityViewModel)
        If ActivityLKModel.Success Then
            For Each cp In ActivityLKModel.ModelList
                Dim newViewModel1 = New LKActivityViewModel
                newViewModel1.LKActivityModel = cp
                ActivityViewModelList.Add(newViewModel1)
            Next
            Me.ActivityLK = ActivityViewModelList
        Else
            Me.ActivityLK = New List(Of LKActivityViewModel)
        End If
        Me.RaisePropertyChanged("AvailableActivityLK")
        Me.RaisePropertyChanged("Activity_DisplayName")
        Me.RaisePropertyChanged("Activity_DisplayName")

        ' Groups use the same pattern; the notices raised here refresh the group list and its
        ' display names.
        Dim GroupProxy As New GroupProxy
        Dim GroupLKModel = Await GroupProxy.GroupLookupAsync("", False).ConfigureAwait(False)
        Dim GroupViewModelList = New List(Of LKGroupViewModel)
        If GroupLKModel.Success Then
            For Each cp In GroupLKModel.ModelList
                Dim newViewModel1 = New LKGroupViewModel
                newViewModel1.LKGroupModel = cp
                GroupViewModelList.Add(newViewModel1)
            Next
            Me.GroupLK = GroupViewModelList
        Else
            Me.GroupLK = New List(Of LKGroupViewModel)
        End If
        Me.RaisePropertyChanged("AvailableGroupLK")
        Me.RaisePropertyChanged("Group_DisplayName")
        Me.RaisePropertyChanged("GroupID_DisplayName")

        ' Academic years use the same pattern, although no field copied in UpdateLKData refers to
        ' them.
        Dim AcademicYearProxy As New AcademicYearProxy
        Dim AcademicYearLKModel = Await AcademicYearProxy.AcademicYearLookupAsync("", False).ConfigureAwait(False)
        Dim AcademicYearViewModelList = New List(Of LKAcademicYearViewModel)
        If AcademicYearLKModel.Success Then
            For Each cp In AcademicYearLKModel.ModelList
                Dim newViewModel1 = New LKAcademicYearViewModel
                newViewModel1.LKAcademicYearModel = cp
                AcademicYearViewModelList.Add(newViewModel1)
            Next
            Me.AcademicYearLK = AcademicYearViewModelList
        Else
            Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        Me.RaisePropertyChanged("AvailableAcademicYearLK")
        Me.RaisePropertyChanged("AcademicYear_DisplayName")
        Me.RaisePropertyChanged("AcademicYear_DisplayName")

        ' Activity rates are the last lookup, so their list is filled only after the four lookups
        ' above have completed.
        Dim ActivityRateProxy As New ActivityRateProxy
        Dim ActivityRateLKModel = Await ActivityRateProxy.ActivityRateLookupAsync("", False).ConfigureAwait(False)
        Dim ActivityRateViewModelList = New List(Of LKActivityRateViewModel)
        If ActivityRateLKModel.Success Then
            For Each cp In ActivityRateLKModel.ModelList
                Dim newViewModel1 = New LKActivityRateViewModel
                newViewModel1.LKActivityRateModel = cp
                ActivityRateViewModelList.Add(newViewModel1)
            Next
            Me.ActivityRateLK = ActivityRateViewModelList
        Else
            Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        Me.RaisePropertyChanged("AvailableActivityRateLK")
        Me.RaisePropertyChanged("ActivityRate_DisplayName")
        Me.RaisePropertyChanged("ActivityRate_DisplayName")
        ' Returns True whether or not each lookup succeeded, so a failure shows only as an empty
        ' list.
        Return True
    End Function

#End Region

End Class
