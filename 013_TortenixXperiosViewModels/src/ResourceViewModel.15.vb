' Saves a resource's child collections after the resource itself is updated, then reloads the
' resource and moves its status between Assigned and Available according to whether an unreturned
' hire remains. Each save step stops at the first failing ServerReplyContext and returns it. The
' loaders fetch assignments, hires and repairs by ResourceID. They show any load error to the user
' but carry on, refresh their lists and raise visibility notifications. Each loader except
' LoadRepairsAsync sets a loaded flag, and LoadHiresAsync reads AssignmentsLoaded to skip fetching
' assignments again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Returns the first failed context, so no later save, reload or status write runs after a
    ''' failure; on success it returns the context of the last call made.
    ''' </summary>
    Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' Update collections after updating resource
        Dim context As New ServerReplyContext

        ' First handle children

        If Me.ResourceRepairViewModelCollection IsNot Nothing Then
            ' ResourceRepairViewModelCollection is only created in LoadRepairsAsync, so repairs
            ' are saved only when they were loaded.
            context = Await Me.ResourceRepairViewModelCollection.UpdateListAsync(Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.Clean)
            If Not context.Success Then
                Return context
            End If
        End If

        context = Await Me.PupilActivityViewModelCollection.UpdateListAsync(Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.Clean)
        If Not context.Success Then
            Return context
        End If

        context = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.Clean)
        If Not context.Success Then
            Return context
        End If

        context = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.Clean)
        If Not context.Success Then
            Return context
        End If

        ' Worked out from the in-memory collections after saving, before the record is
        ' reloaded. It is True only if at least one non-organisation resource-hire activity exists
        ' and some assignment has no DateReturned.
        Dim shouldOpen As Boolean = False

        ' The inner scan covers every filtered assignment whatever the activity. So one qualifying
        ' hire plus any unreturned assignment gives True: two assignments, one with DateReturned
        ' Nothing, sets shouldOpen. Exit For leaves only the inner loop, and once shouldOpen is
        ' True it stays True.
        For Each PupilActivityVM In Me.PupilActivityViewModelCollection.VmList.Where(Function(x) x.IsOrganisationResourceHireServiceType = False)

            If PupilActivityVM.IsResourceHireServiceType Then

                For Each assignmentVM In Me.ResourceAssignmentViewModelCollection.VmFilteredList.Where(Function(x) x.DateReturned Is Nothing)

                    If assignmentVM.DateReturned Is Nothing Then
                        shouldOpen = True
                        Exit For
                    End If

                Next

            End If

        Next

        ' Reload comes after shouldOpen is worked out and before ResourceStatus is compared, so
        ' the comparison uses the stored status; a failed reload returns before any status write.
        context = Await Me.GetItemAsync(0)

        If Not context.Success Then
            Return context
        End If

        ' Then handle the parent

        ' Need to see if hire is open. If not, set status to 0; if so, set status to 3
        If Me.ResourceStatus = ResourceStatusEnum.Assigned And shouldOpen = False Then

            ' Assigned with no open hire becomes Available and is written straight through
            ' ResourceProxy with the reloaded ItemModel; any status other than Assigned or
            ' Available is left as it is.
            Me.ResourceStatus = ResourceStatusEnum.Available

            Using DP As New Tortenix.Xperios.DataProxy.ResourceProxy

                context = Await DP.UpdateResourceModelAsync(Me.ItemModel)
                If Not context.Success Then
                    Return context
                End If

            End Using

        ElseIf Me.ResourceStatus = ResourceStatusEnum.Available AndAlso shouldOpen = True Then

            ' The reverse case: an Available resource with an open hire becomes Assigned.
            Me.ResourceStatus = ResourceStatusEnum.Assigned

            Using DP As New Tortenix.Xperios.DataProxy.ResourceProxy

                context = Await DP.UpdateResourceModelAsync(Me.ItemModel)
                If Not context.Success Then
                    Return context
                End If

            End Using

        End If

        ' This holds the reload's context, or the proxy update's when the status changed.
        Return context

    End Function

    ''' <summary>
    ''' HiresLoaded is set even when a load fails, because errors are only displayed. This path
    ''' neither refreshes the assignment list nor sets AssignmentsLoaded.
    ''' </summary>
    Private Async Function LoadHiresAsync() As Task

        'Assignments first then hires, in case they are dependent on assignments
        If Not Me.AssignmentsLoaded Then
            Dim context1 = Await Me.ResourceAssignmentViewModelCollection.LoadAssignmentsByResourceLookupAsync(Me.ResourceID)
            If Not context1.Success Then
                BaseViewModel.DisplayErrorMessage("Get Hire Assignments", context1.ErrorContext, True, Nothing)
            End If
        End If

        Dim context2 = Await Me.PupilActivityViewModelCollection.LoadHiresLookupByResourceAsync(Me.ResourceID)
        If Not context2.Success Then
            BaseViewModel.DisplayErrorMessage("Get Hire Assignments", context2.ErrorContext, True, Nothing)
        End If

        ' KeepCurrent keeps the selected hire, and raising HiresVisible lets bindings re-read that
        ' property.
        Me.PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
        Me.PupilActivityViewModelCollection.RaisePropertyChanged("HiresVisible")

        Me.HiresLoaded = True

    End Function

    ''' <summary>
    ''' Always fetches again, ignoring AssignmentsLoaded, and sets the flag even after an error.
    ''' </summary>
    Private Async Function LoadAssignmentsAsync() As Task

        Dim context As Core.ServerReplyContext = Await Me.ResourceAssignmentViewModelCollection.LoadAssignmentsByResourceLookupAsync(Me.ResourceID)
        If Not context.Success Then
            BaseViewModel.DisplayErrorMessage("Get Hire Assignments", context.ErrorContext, True, Nothing)
        End If

        Me.ResourceAssignmentViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)
        Me.ResourceAssignmentViewModelCollection.RaisePropertyChanged("AssignmentsVisible")
        ' FirstOrDefault gives Nothing for an empty list, which clears the selection.
        Me.ResourceAssignmentViewModelCollection.SelectedResourceAssignment = Me.ResourceAssignmentViewModelCollection.ResourceAssignments.FirstOrDefault

        Me.AssignmentsLoaded = True

    End Function

    ''' <summary>
    ''' Each call replaces any earlier repair collection, so the after-update save works on the
    ''' newest instance.
    ''' </summary>
    Private Async Function LoadRepairsAsync() As Task

        'Must create the viewmodel here because it is not a normal VMRC
        Me.ResourceRepairViewModelCollection = New ResourceRepairViewModelCollection(Me, Me, False)

        Dim context1 As Boolean = Await Me.ResourceRepairViewModelCollection.LoadLookupsAsync()

        ' Lookups are loaded first, then the repair records for this resource.
        Dim context2 = Await Me.ResourceRepairViewModelCollection.LoadResourceRepairByResourceLookupAsync(Me.ResourceID)
        If Not context2.Success Then
            BaseViewModel.DisplayErrorMessage("Get Resource Repair", context2.ErrorContext, True, Nothing)
        End If

        Me.ResourceRepairViewModelCollection.RaisePropertyChanged("RepairsVisible")

    End Function

End Class
