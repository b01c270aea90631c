' Fills six lookup lists on the discount code view model the first time lookups are requested,
' each from its own data proxy. Each proxy lookup runs in turn with an empty filter. Its models
' are wrapped in matching LK view models, and the list property is replaced whole before change
' notices go out for the related Available and DisplayName properties. The LookupsLoaded flag is
' shared state that makes the load happen once per instance, while LoadLookupsCompletedAsync runs
' on every call.
Imports Tortenix.Xperios.DataProxy
Imports XperiosModels = Tortenix.Xperios.Models
Imports XperiosDataProxy = Tortenix.Xperios.DataProxy
Imports XperiosViewModels = Tortenix.Xperios.ViewModels

Partial Public Class DiscountCodeViewModel

    ''' <summary>
    ''' Always returns True; a failed lookup only yields an empty list, so callers cannot tell from
    ''' the result whether any data arrived.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first Await, so a second call that starts while loading
            ' is still under way skips straight to LoadLookupsCompletedAsync; if a proxy call
            ' throws, the flag stays True and later calls do not retry.
            LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of the method, including the
            ' RaisePropertyChanged calls, resume on a thread other than the caller's.
            Dim mListContext = Await New XperiosDataProxy.ActivityLevelProxy(UseMaster, False).ActivityLevelLookupAsync("").ConfigureAwait(False)

            Dim vmList As New List(Of XperiosViewModels.LKActivityLevelViewModel)
            If mListContext.Success Then
                For Each mModel In mListContext.ModelList
                    vmList.Add(New XperiosViewModels.LKActivityLevelViewModel With {.LKActivityLevelModel = mModel})
                Next
                Me.ActivityLevelLK = vmList
            Else
                ' After a failed lookup ActivityLevelLK is an empty list rather than Nothing, so
                ' code reading it can enumerate without a null check.
                Me.ActivityLevelLK = New List(Of XperiosViewModels.LKActivityLevelViewModel)
            End If
            ' Both names are raised only after the list is assigned, so bindings on these two
            ' properties re-read them against the new list.
            RaisePropertyChanged("AvailableActivityLevelLK")
            RaisePropertyChanged("ActivityLevel_DisplayName")

            Dim vmList2 As New List(Of XperiosViewModels.LKActivitySectionViewModel)
            Dim lklistcontext2 = Await New XperiosDataProxy.ActivitySectionProxy(UseMaster, False).ActivitySectionLookupAsync("").ConfigureAwait(False)
            If lklistcontext2.Success Then
                For Each m In lklistcontext2.ModelList
                    vmList2.Add(New XperiosViewModels.LKActivitySectionViewModel With {.LKActivitySectionModel = m})
                Next
                Me.ActivitySectionLK = vmList2
            Else
                Me.ActivitySectionLK = New List(Of XperiosViewModels.LKActivitySectionViewModel)
            End If
            RaisePropertyChanged("AvailableActivitySectionLK")
            RaisePropertyChanged("ActivitySection_DisplayName")
            ' The remaining four lookups follow the same pattern, each awaited only after the one
            ' before it has finished.
            Dim vmList6 As New List(Of XperiosViewModels.LKAuditionViewModel)
            Dim lklistcontext6 = Await New XperiosDataProxy.AuditionProxy(UseMaster, False).AuditionLookupAsync("").ConfigureAwait(False)
            If lklistcontext6.Success Then
                For Each m In lklistcontext6.ModelList
                    vmList6.Add(New XperiosViewModels.LKAuditionViewModel With {.LKAuditionModel = m})
                Next
                Me.AuditionLK = vmList6
            Else
                Me.AuditionLK = New List(Of XperiosViewModels.LKAuditionViewModel)
            End If
            RaisePropertyChanged("AvailableAuditionLK")
            RaisePropertyChanged("Audition_DisplayName")
            Dim vmList7 As New List(Of XperiosViewModels.LKEventViewModel)
            Dim lklistcontext7 = Await New XperiosDataProxy.EventProxy(UseMaster, False).EventLookupAsync("").ConfigureAwait(False)
            If lklistcontext7.Success Then
                For Each m In lklistcontext7.ModelList
                    vmList7.Add(New XperiosViewModels.LKEventViewModel With {.LKEventModel = m})
                Next
                Me.EventLK = vmList7
            Else
                Me.EventLK = New List(Of XperiosViewModels.LKEventViewModel)
            End If
            RaisePropertyChanged("AvailableEventLK")
            RaisePropertyChanged("EventID_DisplayName")
            Dim vmList8 As New List(Of XperiosViewModels.LKExamSessionViewModel)
            Dim lklistcontext8 = Await New XperiosDataProxy.ExamSessionProxy(UseMaster, False).ExamSessionLookupAsync("").ConfigureAwait(False)
            If lklistcontext8.Success Then
                For Each m In lklistcontext8.ModelList
                    vmList8.Add(New XperiosViewModels.LKExamSessionViewModel With {.LKExamSessionModel = m})
                Next
                Me.ExamSessionLK = vmList8
            Else
                Me.ExamSessionLK = New List(Of XperiosViewModels.LKExamSessionViewModel)
            End If
            RaisePropertyChanged("AvailableExamSessionLK")
            RaisePropertyChanged("ExamSession_DisplayName")
            Dim vmList9 As New List(Of XperiosViewModels.LKServiceTypeViewModel)
            Dim lklistcontext9 = Await New XperiosDataProxy.ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)
            If lklistcontext9.Success Then
                For Each m In lklistcontext9.ModelList
                    vmList9.Add(New XperiosViewModels.LKServiceTypeViewModel With {.LKServiceTypeModel = m})
                Next
                Me.ServiceTypeLK = vmList9
            Else
                Me.ServiceTypeLK = New List(Of XperiosViewModels.LKServiceTypeViewModel)
            End If
            RaisePropertyChanged("AvailableServiceTypeLK")
            RaisePropertyChanged("ServiceType_DisplayName")


        End If

        ' Runs whether or not this call did the loading, so it also runs on every repeat call.
        Await LoadLookupsCompletedAsync()

        Return True
    End Function

End Class
