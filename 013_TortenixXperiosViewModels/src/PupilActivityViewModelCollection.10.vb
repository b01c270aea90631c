' Prepares whichever pupil activity item becomes current in this collection and applies bulk
' remission and subsidy status changes to the selected items. When the current item changes, its
' display state is reset and it is given only the extra data its concrete type needs: debtor,
' hire, evidence, diary, assignments or owning activity. Both bulk routines load each selected
' item before changing it, stop at the first load failure, and then flag the collection and its
' root view model as modified.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

#Region " Constructors "


#End Region


#Region " Event Handlers "

    ''' <summary>
    ''' The display state is reset before any loading, so the item opens in the collection's view
    ''' mode on its first tab with editing off, whatever state it was left in.
    ''' </summary>
    Private Async Function ProcessCurrentListViewModelChangedAsync(ByVal Value As IPupilActivityViewModel) As Task

        Value.ViewMode = Me.ViewMode
        Value.SelectedTabIndex = 0
        Value.EditActivity = False

        If Me.AlwaysLoadDebtor Then
            Dim RetVal = Await Value.LoadLookupDebtorAsync

        End If

        ' The type checks are separate Ifs rather than ElseIf, and each cast relies on its type
        ' flag matching the item's actual class.
        If Value.IsTuitionApplicantType Then
            Dim vm = CType(Value, TuitionApplicantViewModel)

            Dim RetVal = Await vm.LoadAssociatedLookupHireAsync
            Dim RetVal2 = Await vm.LoadTuitionApplicantRemissionEvidenceAsync

            ' Diary information is only fetched for applicants that are currently in activity.
            If vm.IsInActivity Then
                Dim ret = Await vm.LoadTuitionDiaryInfoAsync

            End If

        End If

        If Value.IsHireType Then
            Dim vm = CType(Value, HireViewModel)
            vm.HireIsExpanded = True

            Await vm.LoadAssignmentsAsync

            ' The assignment list is reloaded and its change notifications are raised after the
            ' load, so bound views re-read the assignments and their visibility.
            vm.ResourceAssignmentViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ReloadList)
            vm.ResourceAssignmentViewModelCollection.RaisePropertyChanged("ResourceAssignments")
            vm.RaisePropertyChanged("ShowAssignments")
            vm.ResourceAssignmentViewModelCollection.RaisePropertyChanged("AssignmentsVisible")

            ' Hire remission evidence is loaded only for items whose status is "V".
            If Value.Status = "V" Then
                Dim ret2 = Await vm.LoadHireRemissionEvidenceAsync

            End If

        End If

        If Value.IsGroupMemberType Then
            Dim vm = CType(Value, GroupMemberViewModel)
            ' The owner is fetched only while unset, so selecting the same member again reuses the
            ' cached owner view model.
            If vm.GroupViewModel Is Nothing Then

                vm.GroupViewModel = CType(Await vm.GetActivityOwnerAsync(vm.GroupID), GroupViewModel)

            End If

        End If

        If Value.IsExamSessionApplicantType Then
            Dim vm = CType(Value, ExamSessionApplicantViewModel)
            If vm.ExamSessionViewModel Is Nothing Then

                vm.ExamSessionViewModel = CType(Await vm.GetActivityOwnerAsync(vm.ExamSession), ExamSessionViewModel)

            End If

        End If

        If Value.IsEventDelegateType Then
            Dim vm = CType(Value, EventDelegateViewModel)
            If vm.EventViewModel Is Nothing Then

                vm.EventViewModel = CType(Await vm.GetActivityOwnerAsync(vm.EventID), EventViewModel)

            End If

        End If

    End Function


#End Region

#Region "Tuition approve Subsidy"

    ''' <summary>
    ''' Selected items are typed as Object, so these calls are late bound. If a load fails, items
    ''' before it keep status "W", and the modified flags are still set after the loop.
    ''' </summary>
    Private Async Function ApproveRemissionSubsidyAsync() As Task(Of ServerReplyContext)

        For Each item As Object In Me.SelectedViewModelList

            Dim ReplyCheck As ServerReplyContext = Await item.EnsureItemLoadedAsync
            If ReplyCheck.Success Then
                item.Status = "W"

            Else
                DisplayErrorMessage("Get Record", ReplyCheck.ErrorContext)
                Exit For

            End If

        Next

        Me.Modified = True
        Me.RootViewModel.Modified = True

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' IsSubsidy chooses which field is cleared. For example, for an item holding both, passing
    ''' True clears Subsidy and leaves Remission and the status unchanged. Once both are Nothing,
    ''' the status becomes "W".
    ''' </summary>
    Public Async Function RejectRemissionSubsidyAsync(ByVal IsSubsidy As Boolean) As Task

        For Each item In Me.SelectedViewModelList

            Dim ReplyCheck = Await item.EnsurePupilActivityItemLoadedAsync
            If ReplyCheck.Success Then

                If IsSubsidy Then
                    item.Subsidy = Nothing
                Else

                    item.Remission = Nothing

                End If

                If item.Subsidy Is Nothing AndAlso item.Remission Is Nothing Then
                    item.Status = "W"
                    item.RaisePropertyChanged("StatusIcon")
                    item.RaisePropertyChanged("StatusIconColor")
                    item.RaisePropertyChanged("Status_Formatted")

                End If

            Else
                DisplayErrorMessage("Get Record", ReplyCheck.ErrorContext)
                Exit For

            End If

        Next

        ' The list is reloaded after the loop, even after an early exit, so the views show the
        ' changed statuses.
        Me.RefreshCollectionList(SetCurrentRecordEnum.ReloadList)
        Me.Modified = True
        Me.RootViewModel.Modified = True

    End Function


#End Region

End Class
