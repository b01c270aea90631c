' Loads eleven lookup lists for the view model, each from its own proxy, and wraps every returned
' model in a matching lookup view model. The lookups are awaited one after another in a fixed
' order. Each list is stored in its property, and change notifications are raised straight away,
' so bound views refresh one list at a time. LookupsLoaded is the only state that guards the
' loading, and LoadLookupsCompletedAsync is awaited last.
Imports System.Diagnostics.Contracts
Imports System.Runtime.CompilerServices
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModel
#Region "Start"

       ''' <summary>
       ''' Fills each lookup list once per instance. Later calls skip the loading and only run
       ''' LoadLookupsCompletedAsync. The result is always True, even when a lookup failed.
       ''' </summary>
       Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
           If Not LookupsLoaded Then
               ' The flag is set before the first await. A second call made while loading is
               ' still running therefore goes straight to LoadLookupsCompletedAsync, possibly
               ' before the lists are filled. If a proxy call throws, the flag stays set and the
               ' lookups are not retried.
               LookupsLoaded = True

               ' Load Lookups (separate due to proxies)

               Dim tmpLKAcademicYear = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("").ConfigureAwait(False)
               ' A failed lookup leaves an empty list rather than Nothing. The failure is not
               ' passed back to the caller.
               If tmpLKAcademicYear.Success Then
                   ' The list is built in a local variable and assigned in one step, so a bound
                   ' view never sees it half filled. For example, a ModelList of three models
                   ' becomes three view models in the same order, and the property only changes
                   ' once all three are added.
                   Dim tmpViewModels As New List(Of LKAcademicYearViewModel)
                   ' ModelList is read only when Success is True; on failure it is never touched.
                   For Each tmpLKAcademicYearModel In tmpLKAcademicYear.ModelList
                       tmpViewModels.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = tmpLKAcademicYearModel})
                   Next
                   ' Each assignment puts a new List instance in the property. Code still holding
                   ' a reference to the earlier list keeps that list unchanged.
                   AcademicYearLK = tmpViewModels
               Else
                   AcademicYearLK = New List(Of LKAcademicYearViewModel)
               End If
               ' The notification names AvailableAcademicYearLK, not AcademicYearLK. Only the
               ' names raised here are announced as changed.
               RaisePropertyChanged("AvailableAcademicYearLK")
               ' Academic year and activity rate raise no _DisplayName notification; the other
               ' lookups do.
               Dim tmpLKActivity = Await New ActivityProxy(UseMaster, False).ActivityLookupAsync("").ConfigureAwait(False)
               ' Every await here uses ConfigureAwait(False). This assignment, the later ones and
               ' the notifications they raise may therefore run on whatever thread the lookup
               ' finished on, not the caller's context.
               If tmpLKActivity.Success Then
                   Dim tmpViewModels As New List(Of LKActivityViewModel)
                   For Each tmpLKActivityModel In tmpLKActivity.ModelList
                       tmpViewModels.Add(New LKActivityViewModel With {.LKActivityModel = tmpLKActivityModel})
                   Next
                   ActivityLK = tmpViewModels
               Else
                   ActivityLK = New List(Of LKActivityViewModel)
               End If
               RaisePropertyChanged("AvailableActivityLK")
               ' The display-name notification is raised only after ActivityLK has been replaced.
               RaisePropertyChanged("Activity_DisplayName")
               ' No lookup starts until the one before it has finished. The total wait is the sum
               ' of all eleven calls, and the lists become available in the order written here.
               Dim tmpLKActivityRate = Await New ActivityRateProxy(UseMaster, False).ActivityRateLookupAsync("").ConfigureAwait(False)
               If tmpLKActivityRate.Success Then
                   Dim tmpViewModels As New List(Of LKActivityRateViewModel)
                   For Each tmpLKActivityRateModel In tmpLKActivityRate.ModelList
                       tmpViewModels.Add(New LKActivityRateViewModel With {.LKActivityRateModel = tmpLKActivityRateModel})
                   Next
                   ActivityRateLK = tmpViewModels
               Else
                   ActivityRateLK = New List(Of LKActivityRateViewModel)
               End If
               RaisePropertyChanged("AvailableActivityRateLK")
               ' If this or any later proxy call throws, the lists loaded before it stay filled
               ' and the later ones keep their previous values. The exception leaves the method
               ' before LoadLookupsCompletedAsync is reached.
               Dim tmpLKAudition = Await New AuditionProxy(UseMaster, False).AuditionLookupAsync("").ConfigureAwait(False)
               If tmpLKAudition.Success Then
                   Dim tmpViewModels As New List(Of LKAuditionViewModel)
                   For Each tmpLKAuditionModel In tmpLKAudition.ModelList
                       tmpViewModels.Add(New LKAuditionViewModel With {.LKAuditionModel = tmpLKAuditionModel})
                   Next
                   AuditionLK = tmpViewModels
               Else
                   AuditionLK = New List(Of LKAuditionViewModel)
               End If
               RaisePropertyChanged("AvailableAuditionLK")
               RaisePropertyChanged("Audition_DisplayName")
               ' A new proxy is created for each lookup, always with the current UseMaster value
               ' and False. No proxy instance is shared between lookups.
               Dim tmpLKCentre = Await New CentreProxy(UseMaster, False).CentreLookupAsync("").ConfigureAwait(False)
               If tmpLKCentre.Success Then
                   Dim tmpViewModels As New List(Of LKCentreViewModel)
                   For Each tmpLKCentreModel In tmpLKCentre.ModelList
                       tmpViewModels.Add(New LKCentreViewModel With {.LKCentreModel = tmpLKCentreModel})
                   Next
                   CentreLK = tmpViewModels
               Else
                   CentreLK = New List(Of LKCentreViewModel)
               End If
               RaisePropertyChanged("AvailableCentreLK")
               ' Centre, event and group raise display names with an ID suffix, unlike the other
               ' lookups. A renamed property must keep these strings in step.
               RaisePropertyChanged("CentreID_DisplayName")
               Dim tmpLKEvent = Await New EventProxy(UseMaster, False).EventLookupAsync("").ConfigureAwait(False)
               If tmpLKEvent.Success Then
                   Dim tmpViewModels As New List(Of LKEventViewModel)
                   For Each tmpLKEventModel In tmpLKEvent.ModelList
                       tmpViewModels.Add(New LKEventViewModel With {.LKEventModel = tmpLKEventModel})
                   Next
                   EventLK = tmpViewModels
               Else
                   EventLK = New List(Of LKEventViewModel)
               End If
               RaisePropertyChanged("AvailableEventLK")
               RaisePropertyChanged("EventID_DisplayName")
               ' Each lookup follows the same pattern: fetch, wrap the models, replace the
               ' property, then notify. A lookup added here needs all four steps, with
               ' notification names that match its properties.
               Dim tmpLKExamSession = Await New ExamSessionProxy(UseMaster, False).ExamSessionLookupAsync("").ConfigureAwait(False)
               If tmpLKExamSession.Success Then
                   Dim tmpViewModels As New List(Of LKExamSessionViewModel)
                   For Each tmpLKExamSessionModel In tmpLKExamSession.ModelList
                       tmpViewModels.Add(New LKExamSessionViewModel With {.LKExamSessionModel = tmpLKExamSessionModel})
                   Next
                   ExamSessionLK = tmpViewModels
               Else
                   ExamSessionLK = New List(Of LKExamSessionViewModel)
               End If
               RaisePropertyChanged("AvailableExamSessionLK")
               RaisePropertyChanged("ExamSession_DisplayName")
               ' Group comes after exam session. Anything that reads GroupLK during loading may
               ' still see the earlier value until this assignment runs.
               Dim tmpLKGroup = Await New GroupProxy(UseMaster, False).GroupLookupAsync("").ConfigureAwait(False)
               If tmpLKGroup.Success Then
                   Dim tmpViewModels As New List(Of LKGroupViewModel)
                   For Each tmpLKGroupModel In tmpLKGroup.ModelList
                       tmpViewModels.Add(New LKGroupViewModel With {.LKGroupModel = tmpLKGroupModel})
                   Next
                   GroupLK = tmpViewModels
               Else
                   GroupLK = New List(Of LKGroupViewModel)
               End If
               RaisePropertyChanged("AvailableGroupLK")
               RaisePropertyChanged("GroupID_DisplayName")
               Dim tmpLKLedgerCode = Await New LedgerCodeProxy(UseMaster, False).LedgerCodeLookupAsync("").ConfigureAwait(False)
               If tmpLKLedgerCode.Success Then
                   Dim tmpViewModels As New List(Of LKLedgerCodeViewModel)
                   For Each tmpLKLedgerCodeModel In tmpLKLedgerCode.ModelList
                       tmpViewModels.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = tmpLKLedgerCodeModel})
                   Next
                   LedgerCodeLK = tmpViewModels
               Else
                   LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
               End If
               RaisePropertyChanged("AvailableLedgerCodeLK")
               RaisePropertyChanged("LedgerCode_DisplayName")
               Dim tmpLKServiceType = Await New ServiceTypeProxy(UseMaster, False).ServiceTypeLookupAsync("").ConfigureAwait(False)
               If tmpLKServiceType.Success Then
                   Dim tmpViewModels As New List(Of LKServiceTypeViewModel)
                   For Each tmpLKServiceTypeModel In tmpLKServiceType.ModelList
                       tmpViewModels.Add(New LKServiceTypeViewModel With {.LKServiceTypeModel = tmpLKServiceTypeModel})
                   Next
                   ServiceTypeLK = tmpViewModels
               Else
                   ServiceTypeLK = New List(Of LKServiceTypeViewModel)
               End If
               RaisePropertyChanged("AvailableServiceTypeLK")
               RaisePropertyChanged("ServiceType_DisplayName")
               ' VAT code is the last lookup, so its notifications are the last ones raised before
               ' the completion step runs.
               Dim tmpLKVATCode = Await New VATCodeProxy(UseMaster, False).VATCodeLookupAsync("").ConfigureAwait(False)
               If tmpLKVATCode.Success Then
                   Dim tmpViewModels As New List(Of LKVATCodeViewModel)
                   For Each tmpLKVATCodeModel In tmpLKVATCode.ModelList
                       tmpViewModels.Add(New LKVATCodeViewModel With {.LKVATCodeModel = tmpLKVATCodeModel})
                   Next
                   VATCodeLK = tmpViewModels
               Else
                   VATCodeLK = New List(Of LKVATCodeViewModel)
               End If
               RaisePropertyChanged("AvailableVATCodeLK")
               RaisePropertyChanged("VATCode_DisplayName")
           End If

           ' This runs on every call, including calls where nothing was reloaded.
           Await LoadLookupsCompletedAsync()
           ' An exception thrown by LoadLookupsCompletedAsync is passed to the caller, so True is
           ' returned only when that call completes.
           Return True
       End Function

#End Region
End Class
