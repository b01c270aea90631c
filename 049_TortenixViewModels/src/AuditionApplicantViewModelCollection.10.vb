' Saves an applicant list and the collections that hang off it in a fixed order, and loads lookup
' lists of studies and groups for transfers. UpdateApplicantsAsync runs the server updates one
' after another: the list itself, the finance manager, a modified invoice, contact activities,
' study members with their items, and group members. Each step runs only after the steps before it
' have succeeded. The two load methods build a lookup collection only when none exists and fill it
' on a background task without waiting for it.
Imports System.Data.SqlClient
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels

Partial Public Class AuditionApplicantViewModelCollection

    Inherits PupilActivityViewModelCollection

#Region " Commands "

    ''' <summary>
    ''' The result is the reply of the last step that ran, so callers get either the first failure
    ''' or the reply of the last update that succeeded. Example: if the finance update fails, the
    ''' invoice, contact, study and group steps are skipped and the finance reply is returned.
    ''' </summary>
    Public Overloads Async Function UpdateApplicantsAsync() As Task(Of ServerReplyContext)

        Dim _ServerReplyContext As ServerReplyContext

        ' If saving the applicant list fails, no dependent collection is touched.
        _ServerReplyContext = Await UpdateListAsync()

        If _ServerReplyContext.Success Then

            If Me.FinanceManager IsNot Nothing Then

                _ServerReplyContext = Await Me.FinanceManager.UpdateAsync()

                If Not _ServerReplyContext.Success Then

                    GoTo Done

                End If

            End If

            ' Each link in the invoice chain may be Nothing, so all three are checked first, and
            ' the invoice is saved only when its item model reports a change.
            If Me.CurrentListViewModel.DLInvoiceViewModelCollection IsNot Nothing AndAlso Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel IsNot Nothing Then

                If Me.CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified Then

                    _ServerReplyContext = Await Me.CurrentListViewModel.DLInvoiceViewModelCollection.UpdateListAsync

                    If Not _ServerReplyContext.Success Then

                        GoTo Done

                    End If

                End If

            End If

            If Me.ContactActivityViewModelCollection IsNot Nothing Then

                _ServerReplyContext = Await Me.ContactActivityViewModelCollection.UpdateListAsync

                If _ServerReplyContext.Success Then

                    ' After a successful save the contact collection is cleared and set to
                    ' Nothing, so later calls skip this step until a new collection is assigned.
                    Me.ContactActivityViewModelCollection.ClearCollection()

                    Me.ContactActivityViewModelCollection = Nothing

                Else

                    GoTo Done

                End If

            End If

            If Me.StudyMemberViewModelCollection IsNot Nothing Then

                _ServerReplyContext = Await Me.StudyMemberViewModelCollection.UpdateListAsync()

                If _ServerReplyContext.Success Then

                    ' Each study member's item collection is saved in turn, and the first failure
                    ' ends the method with the remaining members unsaved.
                    For Each _StudyMemberViewModel As StudyMemberViewModel In Me.StudyMemberViewModelCollection.vmList

                        _ServerReplyContext = Await _StudyMemberViewModel.StudyMemberItemViewModelCollection.UpdateListAsync

                        If Not _ServerReplyContext.Success Then

                            GoTo Done

                        End If

                    Next

                Else

                    GoTo Done

                End If

            End If

            If Me.GroupMemberViewModelCollection IsNot Nothing Then

                _ServerReplyContext = Await Me.GroupMemberViewModelCollection.UpdateListAsync()

                If Not _ServerReplyContext.Success Then

                    GoTo Done

                End If

            End If

        End If

' Reached after the last step, or directly from any failed step.
Done:

        Return _ServerReplyContext

    End Function

    Public Sub LoadAvailableTransferStudies()

        ' Because of the Nothing check the lookup is loaded at most once per instance, and the
        ' collection stays assigned even when its load fails.
        If Me.LKStudyViewModelCollection Is Nothing Then

            Me.LKStudyViewModelCollection = New LKStudyViewModelCollection

            ' The task is not awaited, so this method returns before the items arrive, and readers
            ' learn of the data through the vmFilteredLK change notice.
            Dim _Task As System.Threading.Tasks.Task(Of ServerReplyContext) = Task.Run(Async Function()

                                                                                           Dim _ServerReplyContext As ServerReplyContext

                                                                                           ' The filter limits the lookup to entries whose
                                                                                           ' Archive value is 0.
                                                                                           Dim _ReplyFilter As String = "Archive=0"

                                                                                           _ServerReplyContext = Await Me.LKStudyViewModelCollection.LoadLookupItemsAsync(_ReplyFilter, False)

                                                                                           If _ServerReplyContext.Success Then

                                                                                               Me.LKStudyViewModelCollection.RaisePropertyChanged("vmFilteredLK")

                                                                                           Else

                                                                                               ' On failure the error is shown to the user, and the
                                                                                               ' collection remains in place but unfilled.
                                                                                               BaseViewModel.DisplayErrorMessage("Get Transfer Studies", _ServerReplyContext.ErrorContext)

                                                                                           End If

                                                                                           Return _ServerReplyContext

                                                                                       End Function)

        End If

    End Sub

    Public Sub LoadAvailableTransferGroups()

        ' Same once-only pattern as the study lookup, applied to groups.
        If Me.LKGroupViewModelCollection Is Nothing Then

            Me.LKGroupViewModelCollection = New LKGroupViewModelCollection

            Dim _Task As System.Threading.Tasks.Task(Of ServerReplyContext) = Task.Run(Async Function()

                                                                                           Dim _ServerReplyContext As ServerReplyContext

                                                                                           Dim _ReplyFilter As String = "Archive=0"

                                                                                           _ServerReplyContext = Await Me.LKGroupViewModelCollection.LoadLookupItemsAsync(_ReplyFilter, False)

                                                                                           If _ServerReplyContext.Success Then

                                                                                               ' Raising the notice for vmFilteredLK lets views
                                                                                               ' bound to the filtered list refresh once loading
                                                                                               ' has finished.
                                                                                               Me.LKGroupViewModelCollection.RaisePropertyChanged("vmFilteredLK")

                                                                                           Else

                                                                                               BaseViewModel.DisplayErrorMessage("Get Transfer Groups", _ServerReplyContext.ErrorContext)

                                                                                           End If

                                                                                           Return _ServerReplyContext

                                                                                       End Function)

        End If

    End Sub

#End Region

End Class
