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
    ''' <summary>
    ''' Calls the server to restore/unarchive the current record from the archives table.
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Private Async Function RestoreItemAsync() As Task(Of ServerReplyContext)

        'Check if updating a single item or multiple items
        Using usc As UnitOfScreenUpdate = New UnitOfScreenUpdate(RootViewModel, "Restore Item", SelectedViewModelList.Count)
            For Each paViewModel As IPupilActivityViewModel In SelectedViewModelList

                'Load item if required
                Dim serverResponse As ServerReplyContext = Await paViewModel.EnsurePupilActivityItemLoadedAsync()
                If Not serverResponse.Success Then
                    usc.AbortScreenUpdate()
                    BaseViewModel.DisplayErrorMessage("Get Pupil Activity", serverResponse.ErrorContext)
                    Return serverResponse
                End If

                ' The archive date and reason are cleared together with the flag, so a
                ' restored record keeps no archive details.
                paViewModel.Archived = False
                paViewModel.ArchiveDate = Nothing
                paViewModel.ArchiveReason = Nothing
                paViewModel.RaisePropertyChanged("Archived_Formatted")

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
    Private Async Function CancelProgressionAsync() As Task(Of ServerReplyContext)
        'Start a new unit of work to show progress to the user
        Using usc As UnitOfScreenUpdate = New UnitOfScreenUpdate(RootViewModel, "Cancel Progression", SelectedViewModelList.Count)
            For Each paViewModel As IPupilActivityViewModel In SelectedViewModelList

                'Load item if required
                Dim serverResponse As ServerReplyContext = Await paViewModel.EnsurePupilActivityItemLoadedAsync()

                If Not serverResponse.Success Then
                    usc.AbortScreenUpdate()
                    BaseViewModel.DisplayErrorMessage("Get Pupil Activity", serverResponse.ErrorContext)
                    Return serverResponse
                End If

                paViewModel.LeaveReasonInfo = $"Cancelled by {XperiosViewModel.CurrentUserModel.ContactModel.FirstName} {XperiosViewModel.CurrentUserModel.ContactModel.LastName}"
                paViewModel.FinishDate = Date.Now
                paViewModel.Status = "C"
                paViewModel.RaisePropertyChanged("StatusDsc")
                paViewModel.RaisePropertyChanged("StatusIcon")
                paViewModel.RaisePropertyChanged("StatusIconColor")
                paViewModel.RaisePropertyChanged("Status_Formatted")

                'Check if the person has any diaries in their profile
                For Each diaryVm In paViewModel.PupilDiaryViewModels
                    For Each resourceVm In diaryVm.ResourceAssignmentViewModels
                        ' Every resource assignment on every diary is flagged before the save
                        ' so that the save carries the cancellations. Unlike the status, these
                        ' flags are not reset afterwards.
                        resourceVm.CancellationFlag = True
                    Next
                Next

                'Save the item
                Dim saveResponse As ServerObjectReplyContext(Of IPupilActivityViewModel) = Await SavePupilActivityClientAsync(paViewModel)

                'Restore the pupil activity status
                paViewModel.Status = "N"
                paViewModel.LeaveReasonInfo = String.Empty
                paViewModel.FinishDate = Nothing
                paViewModel.RaisePropertyChanged("StatusDsc")
                paViewModel.RaisePropertyChanged("StatusIcon")
                paViewModel.RaisePropertyChanged("StatusIconColor")
                paViewModel.RaisePropertyChanged("Status_Formatted")

                ' Records earlier in the selection have already been saved by this point.
                ' Aborting here stops the loop but does not undo those saves.
                If Not saveResponse.Success Then
                    usc.AbortScreenUpdate()
                    Return saveResponse.ToServerReplyContext
                End If

                usc.IncrementProgress()
                RootViewModel.Modified = True
            Next
        End Using

        Return New ServerReplyContext()
    End Function


End Class
