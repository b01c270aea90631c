' Loads pupil activity view models from the server, for a study's members or a group's members,
' creating one view model per returned record with this collection as parent; both methods return
' the server reply for callers to check.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

    Public Async Function LoadStudyMembersByStudyAsync(Study As Guid) As Task(Of ServerReplyContext)
        Dim ServerMethodResult = Await New Xperios.DataProxy.StudyMemberProxy().StudyMemberLookupByStudyAsync(Study)
        ' Replaced before Success is checked, so a failed lookup leaves the collection empty.
        VmList = New NotifyingList(Of IPupilActivityViewModel)

        If ServerMethodResult.Success Then
            For Each Member In ServerMethodResult.ModelList
                Dim Wgvm = New StudyMemberViewModel(Me, True, Nothing, New LKStudyMemberViewModel With {.LKStudyMemberModel = Member}, False)
            Next
        End If
        ' Runs even on failure, selecting the first record if any.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
        Return ServerMethodResult
    End Function


    Public Async Function LoadMembersLookupByGroupAsync(GroupID As Guid) As Task(Of ServerReplyContext)
        Dim ServerMethodResult = Await New Xperios.DataProxy.GroupMemberProxy().GroupMemberLookupByGroupIDAsync(GroupID)

        Dim AlumniLIst As New List(Of Guid)
        If ServerMethodResult.Success Then
            ' Cleared only on success, so a failed lookup keeps the previous members.
            VmList.Clear()
            For Each Member In ServerMethodResult.ModelList.OrderBy(Function(x) x.StartDate)
                Dim IsAlumni As Boolean = False
                ' Only members with a FinishDate can be flagged as alumni.
                If Member.FinishDate.HasValue Then
                    If Not AlumniLIst.Contains(Member.ID) Then
                        IsAlumni = True
                        AlumniLIst.Add(Member.GroupMemberID)
                    End If
                End If
                Dim Wgvm As New GroupMemberViewModel(Me, True, Nothing, Nothing, False) With {.LKViewModel = New LKGroupMemberViewModel With {.LKGroupMemberModel = Member}, .Alumni = IsAlumni}
            Next
        End If
        ' Raised whether or not the lookup succeeded; unlike the study load, no
        ' RefreshCollectionList follows.
        ParentViewModel.RaisePropertyChanged("TabVisible")
        RaisePropertyChanged("WaitingList")
        RaisePropertyChanged("AlumniList")


        Return ServerMethodResult
    End Function

End Class
