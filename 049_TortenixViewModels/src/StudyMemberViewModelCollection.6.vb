' Handles a drop of the selected study members onto the available-studies grid, acting according
' to the collection's view mode. In progress mode, every selected member must have status "A".
' Each member is then fetched if needed, has its items loaded, is marked "P" and is progressed
' into the study it was dropped on. In transfer mode, every member must have status "E". Each is
' fetched, its items are loaded and deleted, its study is set to the target's ID and it is hidden.
' Any failed check or server reply shows an error and stops all remaining work.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Partial Public Class StudyMemberViewModelCollection
    Inherits PupilActivityViewModelCollection

    ''' <summary>
    ''' Only a destination named "dgAvailableStudies" does anything; other destinations and view
    ''' modes fall through with no effect.
    ''' </summary>
    Public Overrides Async Function DropExecuteAsync(ByVal DropDetail As DropDetail) As Task

        Select Case DropDetail.DestinationName
            Case "dgAvailableStudies"
                Select Case PupilActivityViewMode
                    Case IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.ProgressStudy
                        ' FromListBox Is the " Active Study group on the left dgActiveStudies
                        ' DestinationListBox is the "Available" Studies group on the right
                        For Each vm As StudyMemberViewModel In Me.SelectedViewModelList
                            ' Checking every member before changing any means one non-active
                            ' member blocks the whole drop.
                            If vm.Status <> "A" Then
                                DisplayErrorMessage("Transfer Study Member", "You can only Progress Active Study Members")
                                Exit Function

                            End If
                        Next

                        For Each vm As StudyMemberViewModel In Me.SelectedViewModelList
                            If vm.ItemModel Is Nothing Then
                                ' The item is fetched only when ItemModel is still Nothing.
                                Dim Reply As ServerReplyContext = Await vm.GetItem(0)
                                If Not Reply.Success Then
                                    DisplayErrorMessage("Get Study Member", Reply.ErrorContext, Nothing)
                                    ' Exiting here leaves members earlier in this loop already
                                    ' progressed, so a failure partway gives a partial result.
                                    Exit Function
                                End If
                            End If
                            Dim ItemReply As ServerReplyContext = Await vm.LoadStudyMemberItemsAsync(False)
                            If Not ItemReply.Success Then
                                DisplayErrorMessage("Get Study Member Items", ItemReply.ErrorContext, Nothing)
                                Exit Function
                            End If
                            ' Status is set before ProgressMemberToNewStudy runs, so that call
                            ' sees "P".
                            vm.Status = "P"
                            Me.ProgressMemberToNewStudy(vm, DirectCast(DropDetail.DestinationDataContext, LKStudyViewModel))

                            ' Tells bindings that the status description changed along with
                            ' Status.
                            vm.RaisePropertyChanged("ActivityStatusDsc")

                        Next
                    Case IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.TransferToStudy
                        For Each vm As StudyMemberViewModel In Me.SelectedViewModelList
                            ' This is the same all-or-nothing check as in progress mode, here
                            ' requiring "E".
                            If vm.Status <> "E" Then
                                DisplayErrorMessage("Transfer Study Member", "You can only transfer Study Members who have an Evaluating status")
                                Exit Function

                            End If
                        Next

                        For Each vm As StudyMemberViewModel In Me.SelectedViewModelList
                            If vm.ItemModel Is Nothing Then
                                Dim Reply As ServerReplyContext = Await vm.GetItem(0)
                                If Not Reply.Success Then
                                    DisplayErrorMessage("Get Study Member", Reply.ErrorContext, Nothing)
                                    Exit Function
                                End If
                            End If
                            Dim ItemReply As ServerReplyContext = Await vm.LoadStudyMemberItemsAsync(False)
                            If Not ItemReply.Success Then
                                DisplayErrorMessage("Get Study Member Items", ItemReply.ErrorContext, Nothing)
                                Exit Function

                            End If
                            ' Items are loaded first and then cleared, so DeleteAll acts on the
                            ' member's current item set.
                            vm.StudyMemberItemViewModelCollection.DeleteAll()
                            vm.Study = DirectCast(DropDetail.DestinationDataContext, LKStudyViewModel).ID
                            ' After the loop, raising "vmFilteredList" once lets bindings re-read
                            ' the list with every changed member in place.
                            vm.Hide = True
                        Next
                        Me.RaisePropertyChanged("vmFilteredList")
                End Select
        End Select


    End Function


End Class
