' Loads this collection's pupil activity items from server lookups for an event or an exam
' session, repositions the related resource-assignment collection for a hire, and processes an
' event delegate as an offer. Each list load replaces VmList with a new empty list before adding,
' calls RefreshCollectionList, and returns the server reply context so callers can check Success.
' Assignment loading hands off to ResourceAssignmentViewModelCollection and then raises change
' notifications for the assigned-quantity properties. Offer processing runs inside a toolbar
' coordinator scope and marks the root view model as modified.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel


    Public Async Function LoadDelegatesByEventAsync(EventID As Guid) As Task(Of ServerReplyContext)

        Dim Context As ServerLKModelListReplyContext(Of LKEventDelegateModel)
        Dim NewEventDelegateViewRecord As EventDelegateViewModel

        ' The event filter is recorded before the lookup is awaited, so it stays set even when the
        ' lookup fails.
        FilterBy = FilterByEnum.FilterByEvent
        FilteredKey = EventID

        Context = Await New EventDelegateProxy().EventDelegateLookupByEventIDAsync(EventID)

        ' VmList is replaced before Success is checked, so a failed lookup leaves the collection
        ' empty rather than keeping the previous items.
        VmList = New NotifyingList(Of IPupilActivityViewModel)
        If Context.Success = True Then
            For Each RelatedEventDelegate In Context.ModelList
                ' Each new view model is given Me as its first argument; nothing in this loop adds
                ' it to VmList directly.
                NewEventDelegateViewRecord = New EventDelegateViewModel(
                        Me,
                        True,
                        Nothing,
                        New LKEventDelegateViewModel With {.LKEventDelegateModel = RelatedEventDelegate},
                        False
                )
            Next
        End If

        RefreshCollectionList()

        ' Return
        Return Context

    End Function

    Public Async Function LoadAssignmentsAsync(
        HireID As Guid
    ) As Task(Of ServerReplyContext)

        Dim Context As ServerReplyContext

        Dim HireIDToLoad = HireID
        Context = Await ResourceAssignmentViewModelCollection.LoadAssignmentsByHireIDLookupAsync(HireIDToLoad)
        ' On failure the error is displayed and nothing else changes. On success the current
        ' assignment is moved only when none is selected or the selected one belongs to a
        ' different hire, so an existing selection on the same hire is kept. Ordering by
        ' DateProvided and taking LastOrDefault picks the latest matching item, or Nothing if
        ' there is none.
        If Context.Success = False Then
            DisplayErrorMessage("Get Hire Assignments", Context.ErrorContext)
        Else
            ' If necessary set to true if the current resource assignment has the same hire ID as what has just been loaded
            If ResourceAssignmentViewModelCollection.CurrentListViewModel Is Nothing OrElse
               ResourceAssignmentViewModelCollection.CurrentListViewModel.HireID <> HireIDToLoad = True Then

                ' Position CurrentListViewModel on the most recent offer (and hence the corresponding most recent booking and invoice)
                ' LastOrDefault: Sorted from earliest to lastest, accept the latest (or Nothing if not found)
                Await ResourceAssignmentViewModelCollection.SetCurrentListItemAsync(
                        (From RelatedHireOffer In ResourceAssignmentViewModelCollection.VmList
                         Order By RelatedHireOffer.DateProvided
                         Where RelatedHireOffer.HireID = HireIDToLoad).LastOrDefault
                    )

            End If

            ' Refresh the assignments update list
            RaisePropertyChanged("QuantityAssigned")
            RaisePropertyChanged("QuantityAssignedColour")

        End If

        ' Return
        Return Context

    End Function

    Public Async Function LoadApplicantsByExamSessionAsync(
            ExamSession As Guid
        ) As Task(Of ServerReplyContext)
        Dim Context As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)
        Dim ExamSessionApplicantProxy As ExamSessionApplicantProxy = New ExamSessionApplicantProxy

        Context = Await ExamSessionApplicantProxy.ExamSessionApplicantLookupByExamSessionAsync(ExamSession)

        ' Applicants are initialised one at a time, because each InitialiseDataloadAsync call is
        ' awaited before the next item is created.
        VmList = New NotifyingList(Of IPupilActivityViewModel)
        If Context.Success = True Then
            For Each RelatedExamSessionApplicant In Context.ModelList
                Await New ExamSessionApplicantViewModel(
                        Me,
                        True,
                        Nothing,
                        New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = RelatedExamSessionApplicant},
                        False
                ).InitialiseDataloadAsync()

            Next
        End If

        RefreshCollectionList()

        ' Return
        Return Context

    End Function

#Region "Event Processing"

    Public Async Function ProcessEventDelegateAsync(
        EventDelegateViewModel As EventDelegateViewModel,
        ProcessAs As ProcessPupilActivityViewModel.ProcessAsEnum
    ) As Task(Of Boolean)

        ' The Using block disposes the toolbar scope even if loading or the email throws.
        ' Exceptions propagate to the caller, and the method returns True whenever it completes.
        Using Scope = ToolbarCoordinator.BeginScope

            ' Ensure the Offer has loaded
            Await EventDelegateViewModel.EnsureItemLoadedAsync()
            ' Update Offer Status and Offer Date
            EventDelegateViewModel.Status = "O"
            ' Status "O" and the offer date, taken from local time, are set before the offer email
            ' is published.
            EventDelegateViewModel.OfferDate = Date.Now
            ' Send an email
            Await PublishEventOfferEmailAsync(EventDelegateViewModel)

            ' Mark the Element list as modified
            RootViewModel.Modified = True
            ' Refresh the global toolbar
            ToolbarCoordinator.RequestToolbarRefresh()

        End Using

        ' Return
        Return True

    End Function

#End Region

End Class
