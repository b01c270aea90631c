' Applies revoke, cancel and edit actions to the collection's pupil activity rows.
' RevokeOfferAsync and CancelApplicationAsync walk SelectedViewModelList inside a
' UnitOfScreenUpdate progress scope. For each item they ensure it is loaded from the server, set
' Status and FinishDate, raise the status display notifications, unlink related hire or tuition
' records, and mark RootViewModel as modified. A failed load aborts the screen update, shows an
' error and returns the failed reply; items already changed stay changed. EditDetailAsync works on
' CurrentListViewModel inside a ToolbarCoordinator scope, switching the detail or diary tab into
' edit mode before requesting a toolbar refresh.
Option Strict Off
Option Explicit On

Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.ServerCodes
Imports System.Linq
Imports System.Reflection
Imports Tortenix.Xperios.CoreClient
Imports Tortenix.Xperios.ViewModels.Interfaces
Imports System.Reflection.TypeExtensions

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

    ''' <summary>
    ''' Calls the server to Revoke the current offer status of the pupil activity.
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Private Async Function RevokeOfferAsync() As Task(Of ServerReplyContext)

        'Check if updating a single item or multiple items
        Using usc As UnitOfScreenUpdate = New UnitOfScreenUpdate(RootViewModel, "Revoke Offer", SelectedViewModelList.Count)
            ' Items are changed one at a time in list order, so a failure part way through leaves
            ' the earlier items revoked.
            For Each paViewModel As IPupilActivityViewModel In SelectedViewModelList

                'Load item if required
                Dim serverResponse As ServerReplyContext = Await paViewModel.EnsurePupilActivityItemLoadedAsync()
                ' Only a failed load stops the loop; the error is shown and that same reply is
                ' handed back to the caller.
                If Not serverResponse.Success Then
                    usc.AbortScreenUpdate()
                    BaseViewModel.DisplayErrorMessage("Get Pupil Activity", serverResponse.ErrorContext)
                    Return serverResponse
                End If

                ' Revoking sets status "F" and clears the finish date. The four notifications tell
                ' bindings that the status text, icon, icon colour and formatted status may now
                ' differ; without them the screen could keep showing the old status.
                paViewModel.Status = "F"
                paViewModel.FinishDate = Nothing
                paViewModel.RaisePropertyChanged("StatusDsc")
                paViewModel.RaisePropertyChanged("StatusIcon")
                paViewModel.RaisePropertyChanged("StatusIconColor")
                paViewModel.RaisePropertyChanged("Status_Formatted")

                'Check if the activity has any direct hire records that needs revoking
                If paViewModel.IsResourceHireServiceType AndAlso DirectCast(paViewModel, HireViewModel).LinkedHire Then

                    ' A resource hire item is cast to HireViewModel, so such an item must be one.
                    ' When it is flagged as linked, the tuition applicant lookup for its
                    ' ActivityID runs before the link is cleared.
                    Dim serverReply As ServerReplyContext = Await TuitionApplicantLookupByHireIDAsync(paViewModel.ActivityID)

                    DirectCast(paViewModel, HireViewModel).LinkedHire = Nothing
                End If

                ' Progress and the modified flag are updated once per item that got this far.
                usc.IncrementProgress()
                RootViewModel.Modified = True
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Calls the server to Cancel the pupil activity.
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Private Async Function CancelApplicationAsync() As Task(Of ServerReplyContext)

        'Start a new unit of work to show progress to the user
        Using usc As UnitOfScreenUpdate = New UnitOfScreenUpdate(RootViewModel, "Cancel Application", SelectedViewModelList.Count, 50)
            For Each paViewModel As IPupilActivityViewModel In SelectedViewModelList

                'Load item if required
                Dim serverResponse As ServerReplyContext = Await paViewModel.EnsurePupilActivityItemLoadedAsync()
                If Not serverResponse.Success Then
                    usc.AbortScreenUpdate()
                    BaseViewModel.DisplayErrorMessage("Get Pupil Activity", serverResponse.ErrorContext, True, Nothing)
                    Return serverResponse
                End If

                ' CurrentUserModel must be a ContactBaseModel or the cast throws. For a user named
                ' Ann Lee this gives "Cancelled by Ann Lee".
                paViewModel.LeaveReasonInfo = $"Cancelled by {DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.FirstName} {DirectCast(XperiosViewModel.CurrentUserModel, ContactBaseModel).ContactModel.LastName}"
                ' FinishDate is set here, before the hire branch, so that the hire can copy the
                ' same date further down.
                paViewModel.FinishDate = Date.Now
                paViewModel.Status = "C"
                paViewModel.RaisePropertyChanged("StatusDsc")
                paViewModel.RaisePropertyChanged("StatusIcon")
                paViewModel.RaisePropertyChanged("StatusIconColor")
                paViewModel.RaisePropertyChanged("Status_Formatted")

                'Check if the activity has a direct hire record that needs cancelling
                If paViewModel.IsDirectTuitionServiceType Then
                    ' A direct tuition item must be a TuitionApplicantViewModel for this cast to
                    ' succeed.
                    Dim taViewModel As TuitionApplicantViewModel = DirectCast(paViewModel, TuitionApplicantViewModel)

                    If taViewModel.HireID IsNot Nothing Then

                        ' The applicant's HireID is matched against ActivityID across the whole
                        ' list, not just the selection, to find the hire row if it is already
                        ' loaded here.
                        Dim directHire As HireViewModel = VmList.Where(Function(h) h.ActivityID = taViewModel.HireID).FirstOrDefault

                        If directHire IsNot Nothing Then

                            'See if hire is being shown/edited in hire tab
                            If taViewModel.HireViewModel Is Nothing Then
                                'Need to set a temporary collection
                                taViewModel.HireViewModelCollection = New HireViewModelCollection(RootViewModel, ParentViewModel, True) With {.ComplexViewModel = False}
                                ' The temporary collection is initialised before the hire row is
                                ' added, so the row joins a collection that is ready to use.
                                Await taViewModel.InitialiseHireCollectionAsync()

                                'Add the direct hire record to the collection list
                                taViewModel.HireViewModelCollection.VmList.Add(directHire)
                            End If

                        Else
                            ' When the hire is not in this list and none is attached, it is loaded
                            ' from the server. A failure aborts the whole cancel in the same way
                            ' as a failed item load.
                            If taViewModel.HireViewModel Is Nothing Then
                                Dim svResponse As ServerReplyContext = Await taViewModel.LoadHireViewModelAsync()
                                If Not svResponse.Success Then
                                    usc.AbortScreenUpdate()
                                    BaseViewModel.DisplayErrorMessage("Get Hire Record", svResponse.ErrorContext, True, Nothing)
                                    Return svResponse.ToServerReplyContext
                                End If
                            End If
                        End If


                        ' The hire is loaded before its fields are written. It then gets status
                        ' "C" and the applicant's finish date, so the applicant and its hire are
                        ' cancelled together.
                        Await taViewModel.HireViewModel.EnsureItemLoadedAsync

                        'Cancel the associated hire record
                        taViewModel.HireViewModel.Status = "C"
                        taViewModel.HireViewModel.FinishDate = paViewModel.FinishDate
                        taViewModel.HireViewModel.RaisePropertyChanged("StatusDsc")
                        taViewModel.HireViewModel.RaisePropertyChanged("StatusIcon")
                        taViewModel.HireViewModel.RaisePropertyChanged("StatusIconColor")
                        taViewModel.HireViewModel.RaisePropertyChanged("Status_Formatted")
                    End If
                End If

                'Check if the activity has any direct hire records that needs revoking
                If paViewModel.IsResourceHireServiceType AndAlso DirectCast(paViewModel, HireViewModel).LinkedHire Then

                    Dim serverReply As ServerReplyContext = Await TuitionApplicantLookupByHireIDAsync(paViewModel.ActivityID)

                    DirectCast(paViewModel, HireViewModel).LinkedHire = Nothing

                    ' When a linked hire is itself cancelled, every tuition applicant in the list
                    ' whose HireID equals this hire's ActivityID has HireID and HireRequired
                    ' cleared. For hire 42, an applicant with HireID 42 is cleared, while one with
                    ' 7 or no value is left alone; the HasValue check skips the empty ones.
                    For Each paTeacherViewModel In VmList.OfType(Of TuitionApplicantViewModel)().Where(Function(d) d.HireID.HasValue AndAlso d.HireID.Value = paViewModel.ActivityID)
                        Dim svResponse As ServerReplyContext = Await DirectCast(paTeacherViewModel, TuitionApplicantViewModel).EnsureItemLoadedAsync()
                        DirectCast(paTeacherViewModel, TuitionApplicantViewModel).HireID = Nothing
                        DirectCast(paTeacherViewModel, TuitionApplicantViewModel).HireRequired = Nothing

                        DirectCast(paTeacherViewModel, TuitionApplicantViewModel).RaisePropertyChanged("StatusDsc")
                        DirectCast(paTeacherViewModel, TuitionApplicantViewModel).RaisePropertyChanged("StatusIcon")
                        DirectCast(paTeacherViewModel, TuitionApplicantViewModel).RaisePropertyChanged("StatusIconColor")
                        DirectCast(paTeacherViewModel, TuitionApplicantViewModel).RaisePropertyChanged("Status_Formatted")
                    Next
                End If

                ' Progress advances by one item and the root is flagged as modified.
                usc.IncrementProgress(1)
                RootViewModel.Modified = True
            Next
        End Using

        ' The refresh runs after the progress scope is disposed and sets the current record from
        ' the selected list, so the list shows the new statuses.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetFromSelectedList)
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Retrieves a selected pupil activity from the list and displays for editing
    ''' </summary>
    Private Async Function EditDetailAsync() As Task(Of ServerReplyContext)
        ' The toolbar scope stays open until the refresh request below, so that request happens
        ' inside it.
        Using paToken = ToolbarCoordinator.BeginScope()

            'Check that the client module is populated
            Dim serverResponse As ServerReplyContext = Await CurrentListViewModel.EnsurePupilActivityItemLoadedAsync()

            ' On a failed load the method returns before any view mode is changed.
            If Not serverResponse.Success Then
                BaseViewModel.DisplayErrorMessage("Get Pupil Activity", serverResponse.ErrorContext, True, Nothing)
                Return serverResponse
            End If

            ' Only the detail and diary tabs change modes. On any other tab the method only turns
            ' on calculation and refreshes the toolbar.
            If CurrentListViewModel.OnDetailTab Then
                PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail

                ' A tuition applicant's nested hire collection, when present, is put into
                ' EditDetail as well, so it matches the outer collection.
                If CurrentListViewModel.IsTuitionApplicantType AndAlso DirectCast(CurrentListViewModel, TuitionApplicantViewModel).HireViewModelCollection IsNot Nothing Then
                    DirectCast(CurrentListViewModel, TuitionApplicantViewModel).HireViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail

                End If

                'ExamSessionApplicantViewModel specific detail
                If CurrentListViewModel.IsExamSessionApplicantType Then
                    ' Exam session applicants need their grade lookup loaded before they can be
                    ' edited.
                    Await DirectCast(CurrentListViewModel, ExamSessionApplicantViewModel).LoadExamSessionExamGradeLookupAsync
                End If


            ElseIf CurrentListViewModel.OnDiaryTab Then

                ' With no diary entry current, the pupil's first diary entry is chosen. That can
                ' be Nothing when the pupil has no diary entries, in which case the load below is
                ' skipped.
                If DiaryViewModelCollection.CurrentListViewModel Is Nothing Then
                    Await DiaryViewModelCollection.SetCurrentListItemAsync(CurrentListViewModel.PupilDiaryViewModels.FirstOrDefault)
                End If


                If DiaryViewModelCollection.CurrentListViewModel IsNot Nothing Then

                    'Check that the client module is populated
                    Await DiaryViewModelCollection.CurrentListViewModel.EnsureItemLoadedAsync()
                End If

                ' PupilEdit mode is set even when there is no current diary entry.
                DiaryViewModelCollection.DisplayMode = DiaryViewModelCollection.DisplayModeEnum.PupilEdit

            End If

            ' Calculation on change is switched on for the current item on every path that gets
            ' past the load check.
            CurrentListViewModel.PerformCalculationOnChange = True

            ToolbarCoordinator.RequestToolbarRefresh()
        End Using

        Return New ServerReplyContext
    End Function

End Class
