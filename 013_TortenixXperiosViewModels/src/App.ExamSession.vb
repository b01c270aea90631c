' Handles tab changes, the select-checkbox toggle and the update hooks for the exam session view
' model, loading pupil activity data only when a tab needs it. Tab switches load lookups and
' applicants through PupilActivityViewModelCollection, which the attendee statistics view model
' then shares. Two flags, PupilActivityLoaded and the collection's OnPupilActivityListTab, decide
' whether a tab reloads. After an update, the session's grade lookups are read again from the
' server.
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ToolbarCore
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class ExamSessionViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region " State + Lifecycle Names"
    ''' <summary>
    ''' Each branch loads data only when its flag shows it is missing, and the toolbar is refreshed
    ''' at the end of every call whichever branch ran.
    ''' </summary>
    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        Select Case NewTabIndex
            Case 1
                'Run code to refresh PupilActivity list if this is the first time the Pupil Activity Tab is selected.
                If PupilActivityLoaded = False Then
                    ' The four lookups are awaited one after another, and all of them finish
                    ' before the applicants are loaded.
                    Await LoadListLookupsAsync(VMExamSessionListLookupEnum.DiscountCode)
                    Await LoadListLookupsAsync(VMExamSessionListLookupEnum.Subject)
                    Await LoadListLookupsAsync(VMExamSessionListLookupEnum.LeaveReason)
                    Await LoadListLookupsAsync(VMExamSessionListLookupEnum.EthnicGroup)

                    Await PupilActivityViewModelCollection.LoadApplicantsByExamSessionAsync(ExamSession)

                    PupilActivityLoaded = True
                    ' The time slot lists are derived from the applicants just loaded, so bindings
                    ' are told to read them again.
                    RaisePropertyChanged(NameOf(TimeSlotApplicantLists))
                    RaisePropertyChanged(NameOf(UnallocatedTimeSlot))
                End If

                ' This is set on every visit to tab 1, so a later move to tab 4 reuses the loaded
                ' applicants instead of reloading them.
                PupilActivityViewModelCollection.OnPupilActivityListTab = True

            Case 4
                If PupilActivityViewModelCollection.OnPupilActivityListTab = False Then

                    If PupilActivityViewModelCollection Is Nothing Then PupilActivityViewModelCollection = New PupilActivityViewModelCollection(RootViewModel, Me, True)

                    'Dependent list Lookups
                    Await LoadListLookupsAsync(VMExamSessionListLookupEnum.LeaveReason)
                    Await LoadListLookupsAsync(VMExamSessionListLookupEnum.DiscountCode)

                    'Load applicant list for timeslot allocation. 
                    Await PupilActivityViewModelCollection.LoadApplicantsByExamSessionAsync(ExamSession)

                    'Load attendees list to Attendee Statistics ViewModel
                    PupilActivityViewModelCollection.OnPupilActivityListTab = True
                    ' The statistics view model is given this same collection instance, and its
                    ' statistics are calculated only while StatsCalculated is False.
                    AttendeesStatisticsViewModel.PupilActivityViewModelCollection = PupilActivityViewModelCollection
                    If Not AttendeesStatisticsViewModel.StatsCalculated Then
                        Await AttendeesStatisticsViewModel.CalculateStatisticsAsync()
                    End If
                End If

            Case 2
                If PupilActivityLoaded = False Then
                    Await PupilActivityViewModelCollection.LoadApplicantsByExamSessionAsync(ExamSession)
                    RaisePropertyChanged(NameOf(TimeSlotApplicantLists))
                    RaisePropertyChanged(NameOf(UnallocatedTimeSlot))
                End If

            Case Else
                ' Any tab not listed clears the flag, so the next visit to tab 4 reloads
                ' applicants; tab 2 leaves the flag as it was.
                PupilActivityViewModelCollection.OnPupilActivityListTab = False
        End Select

        ToolbarCoordinator.RefreshToolbarOnce()

    End Function

    Public Overrides Async Function SelectCheckBoxAsync() As Task
        ' Turning the checkboxes off clears the multi-selection and makes the last selected data
        ' item current again.
        PupilActivityViewModelCollection.ShowSelectCheckBox = Not PupilActivityViewModelCollection.ShowSelectCheckBox
        If PupilActivityViewModelCollection.ShowSelectCheckBox = False Then
            PupilActivityViewModelCollection.ClearSelectedArray()
            Await PupilActivityViewModelCollection.SetCurrentListItemAsync(PupilActivityViewModelCollection.SelectedDataItem, True)
        End If
    End Function

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        ' Execute some code before performing an update.
        PupilActivityViewModelCollection?.IncrementUpdatePupilActivityStages()
        Return Await Task.FromResult(New ServerReplyContext())
    End Function


    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        Dim srcResult As New ServerReplyContext
        Dim lcResult As ServerReplyContext

        ' When this fresh context reports success, the result of the product list request is
        ' returned; otherwise the context itself is returned.
        If srcResult.Success Then
            lcResult = Await RequestProductList()
        Else
            lcResult = srcResult
        End If

        Return lcResult
    End Function

#End Region

    ''' <summary>
    ''' After a save the session's grades, the entries it offers with their fees, are read again
    ''' from the server.
    ''' </summary>
    Private Async Function RequestProductList() As Task(Of ServerReplyContext)
        ' With no grade collection, an empty reply context is returned and nothing is requested.
        If ExamSessionGradeViewModelCollection Is Nothing Then Return New ServerReplyContext
        Return Await ExamSessionGradeViewModelCollection.GetLookupByExamSessionAsync(ExamSession)
    End Function

End Class
