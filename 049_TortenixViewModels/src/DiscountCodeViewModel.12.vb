' Fills the discount code record card's six lookup lists (service type, activity section, activity
' level, audition, exam session and event) by calling each lookup proxy and wrapping every
' returned model in its matching lookup view model. Each block follows the same path: await the
' proxy, build a list on success or use an empty list on failure, store it in the matching LK
' property, then raise change notifications so bound controls refresh. The shared LookupsLoaded
' flag stops the body from running again while it stays set. Requests are awaited one after
' another, so each proxy call starts only after the previous reply arrives.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class DiscountCodeViewModel
    Inherits _
        RecordCardBaseViewModel(Of DiscountCodeModel)


#Region "Public Methods"

    ''' <summary>
    ''' Overrides the base record card's lookup loading and returns True on both paths shown,
    ''' including when a reply reports failure.
    ''' </summary>
    Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then Return True

        ' The flag is set before the first await, so a second call made while this load is still
        ' awaiting returns True at once instead of starting a second set of proxy requests.
        LookupsLoaded = True

        Dim ServiceTypeProxyItem As ServiceTypeProxy
        Dim ServiceTypeReply As ServerLKModelListReplyContext(Of LKServiceTypeModel)
        Dim ServiceTypeList As List(Of LKServiceTypeViewModel)


        ServiceTypeProxyItem = New ServiceTypeProxy

        ' ConfigureAwait(False) means the code after this await, including the property change
        ' notifications, is not guaranteed to resume on the caller's synchronization context.
        ServiceTypeReply = Await ServiceTypeProxyItem.ServiceTypeLookupAsync("", False).ConfigureAwait(False)

        ServiceTypeList = New List(Of LKServiceTypeViewModel)
        ' Only a successful reply is converted; each model becomes one view model, so a reply with
        ' 5 models yields a list of 5 in the same order.
        If ServiceTypeReply.Success Then
            For Each LKModel In ServiceTypeReply.ModelList
                Dim LKVM As LKServiceTypeViewModel

                LKVM = New LKServiceTypeViewModel

                LKVM.LKServiceTypeModel = LKModel

                ServiceTypeList.Add(LKVM)
            Next

            ServiceTypeLK = ServiceTypeList
        Else
            ' On failure the property gets a new empty list rather than keeping its previous
            ' value, so bindings see zero entries instead of stale or null data.
            ServiceTypeLK = New List(Of LKServiceTypeViewModel)
        End If

        ' The available list and the display name are notified after the LK property is assigned,
        ' so listeners read the new list when they refresh.
        RaisePropertyChanged("AvailableServiceTypeLK")

        RaisePropertyChanged("ServiceType_DisplayName")

        RaisePropertyChanged("ServiceType_DisplayName")

        Dim ActivitySectionProxyItem As ActivitySectionProxy
        Dim ActivitySectionReply As ServerLKModelListReplyContext(Of LKActivitySectionModel)
        Dim ActivitySectionList As List(Of LKActivitySectionViewModel)


        ActivitySectionProxyItem = New ActivitySectionProxy

        ' Activity sections are requested only after the service type block finishes, following
        ' the same convert-or-empty pattern.
        ActivitySectionReply = Await ActivitySectionProxyItem.ActivitySectionLookupAsync("", False).ConfigureAwait(False)

        ActivitySectionList = New List(Of LKActivitySectionViewModel)
        If ActivitySectionReply.Success Then
            For Each LKModel In ActivitySectionReply.ModelList
                Dim LKVM As LKActivitySectionViewModel

                LKVM = New LKActivitySectionViewModel

                LKVM.LKActivitySectionModel = LKModel

                ActivitySectionList.Add(LKVM)
            Next

            ActivitySectionLK = ActivitySectionList
        Else
            ActivitySectionLK = New List(Of LKActivitySectionViewModel)
        End If

        RaisePropertyChanged("AvailableActivitySectionLK")

        RaisePropertyChanged("ActivitySection_DisplayName")

        RaisePropertyChanged("ActivitySection_DisplayName")

        Dim ActivityLevelProxyItem As ActivityLevelProxy
        Dim ActivityLevelReply As ServerLKModelListReplyContext(Of LKActivityLevelModel)
        Dim ActivityLevelList As List(Of LKActivityLevelViewModel)


        ActivityLevelProxyItem = New ActivityLevelProxy

        ' Activity levels load third, and their result lands in ActivityLevelLK the same way.
        ActivityLevelReply = Await ActivityLevelProxyItem.ActivityLevelLookupAsync("", False).ConfigureAwait(False)

        ActivityLevelList = New List(Of LKActivityLevelViewModel)
        If ActivityLevelReply.Success Then
            For Each LKModel In ActivityLevelReply.ModelList
                Dim LKVM As LKActivityLevelViewModel

                LKVM = New LKActivityLevelViewModel

                LKVM.LKActivityLevelModel = LKModel

                ActivityLevelList.Add(LKVM)
            Next

            ActivityLevelLK = ActivityLevelList
        Else
            ActivityLevelLK = New List(Of LKActivityLevelViewModel)
        End If

        RaisePropertyChanged("AvailableActivityLevelLK")

        RaisePropertyChanged("ActivityLevel_DisplayName")

        RaisePropertyChanged("ActivityLevel_DisplayName")

        Dim AuditionProxyItem As AuditionProxy
        Dim AuditionReply As ServerLKModelListReplyContext(Of LKAuditionModel)
        Dim AuditionList As List(Of LKAuditionViewModel)


        AuditionProxyItem = New AuditionProxy

        ' Auditions load fourth; a failed reply here leaves AuditionLK empty without affecting the
        ' lists already assigned above.
        AuditionReply = Await AuditionProxyItem.AuditionLookupAsync("", False).ConfigureAwait(False)

        AuditionList = New List(Of LKAuditionViewModel)
        If AuditionReply.Success Then
            For Each LKModel In AuditionReply.ModelList
                Dim LKVM As LKAuditionViewModel

                LKVM = New LKAuditionViewModel

                LKVM.LKAuditionModel = LKModel

                AuditionList.Add(LKVM)
            Next

            AuditionLK = AuditionList
        Else
            AuditionLK = New List(Of LKAuditionViewModel)
        End If

        RaisePropertyChanged("AvailableAuditionLK")

        RaisePropertyChanged("Audition_DisplayName")

        RaisePropertyChanged("Audition_DisplayName")

        Dim ExamSessionProxyItem As ExamSessionProxy
        Dim ExamSessionReply As ServerLKModelListReplyContext(Of LKExamSessionModel)
        Dim ExamSessionList As List(Of LKExamSessionViewModel)


        ExamSessionProxyItem = New ExamSessionProxy

        ' Exam sessions load fifth with the same success and failure handling.
        ExamSessionReply = Await ExamSessionProxyItem.ExamSessionLookupAsync("", False).ConfigureAwait(False)

        ExamSessionList = New List(Of LKExamSessionViewModel)
        If ExamSessionReply.Success Then
            For Each LKModel In ExamSessionReply.ModelList
                Dim LKVM As LKExamSessionViewModel

                LKVM = New LKExamSessionViewModel

                LKVM.LKExamSessionModel = LKModel

                ExamSessionList.Add(LKVM)
            Next

            ExamSessionLK = ExamSessionList
        Else
            ExamSessionLK = New List(Of LKExamSessionViewModel)
        End If

        RaisePropertyChanged("AvailableExamSessionLK")

        RaisePropertyChanged("ExamSession_DisplayName")

        RaisePropertyChanged("ExamSession_DisplayName")

        Dim EventProxyItem As EventProxy
        Dim EventReply As ServerLKModelListReplyContext(Of LKEventModel)
        Dim EventList As List(Of LKEventViewModel)


        EventProxyItem = New EventProxy

        ' Events load last, so EventLK is assigned only after every earlier lookup has returned.
        EventReply = Await EventProxyItem.EventLookupAsync("", False).ConfigureAwait(False)

        EventList = New List(Of LKEventViewModel)
        If EventReply.Success Then
            For Each LKModel In EventReply.ModelList
                Dim LKVM As LKEventViewModel

                LKVM = New LKEventViewModel

                LKVM.LKEventModel = LKModel

                EventList.Add(LKVM)
            Next

            EventLK = EventList
        Else
            EventLK = New List(Of LKEventViewModel)
        End If

        RaisePropertyChanged("AvailableEventLK")

        RaisePropertyChanged("Event_DisplayName")

        ' This notification uses the EventID_DisplayName name, while the line before it uses
        ' Event_DisplayName.
        RaisePropertyChanged("EventID_DisplayName")

        ' Reached only after all six lists are assigned and notified.
        Return True
    End Function

#End Region

End Class
