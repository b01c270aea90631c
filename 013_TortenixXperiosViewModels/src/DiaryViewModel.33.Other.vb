Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataCache
Imports Tortenix.Xperios.DataModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataService
Imports Tortenix.Xperios.Models.EventArgs
Imports Tortenix.Xperios.Models.Filters
Imports Tortenix.Xperios.ViewModels.Filters
Imports Tortenix.Xperios.ViewModels.Providers

Partial Public Class DiaryViewModel
    Private Async Function UpdatePupilTeachingGroupAndAssessmentAsync(PropertyName As String) As Task
        Dim PupilActivityViewModel As IPupilActivityViewModel
        Dim ServerReplyContext As ServerReplyContext
        Dim FirstTeachingGroupDiaryViewModel As DiaryViewModel

        PupilActivityViewModel = DirectCast(ParentCollection.ParentViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection.VmList.Where(Function(vm As Tortenix.Xperios.ViewModels.IPupilActivityViewModel) vm.PupilID = PupilID).FirstOrDefault()

        ' The lookup is fetched only for group or offset changes on plans whose type is not
        ' "I". If it fails, the error is shown and no diary entry is changed.
        If (PropertyName = "TeachingGroup" Or PropertyName = "PupilOffset") AndAlso ActivityPlanType <> "I" Then
            ServerReplyContext = Await ParentCollection.GetDiaryByActivityPlanYearLookupAsync(ActivityPlanYear.Value)
            If ServerReplyContext.Success = False Then
                BaseViewModel.DisplayErrorMessage("Get Diary", ServerReplyContext.ErrorContext)
                Exit Function
            End If
        End If

        Select Case PropertyName
            Case "TeachingGroup"
                ' This is found once, before the loop, so every entry of this pupil takes the
                ' offset of the first entry already in the new group.
                FirstTeachingGroupDiaryViewModel = ParentCollection.VmList.Where(Function(dvm As DiaryViewModel) dvm.TeachingGroup = TeachingGroup).FirstOrDefault()

                For Each Diaryvm As Tortenix.Xperios.ViewModels.DiaryViewModel In ParentCollection.VmList.Where(Function(d) d.PupilID = PupilID)
                    ' The entry must be loaded before its ItemModel is written.
                    Await Diaryvm.EnsureItemLoadedAsync()
                    Diaryvm.ItemModel.TeachingGroup = TeachingGroup
                    Diaryvm.ItemModel.MarkAsModified()
                    Diaryvm.RaisePropertyChanged("TeachingGroup")

                    ' On "I" plans, and when no entry has the new group, the offsets are left
                    ' alone and only the group moves.
                    If ActivityPlanType <> "I" AndAlso FirstTeachingGroupDiaryViewModel IsNot Nothing Then
                        Diaryvm.ItemModel.PupilOffset = FirstTeachingGroupDiaryViewModel.PupilOffset
                        Diaryvm.ItemModel.MarkAsModified()
                        Diaryvm.RaisePropertyChanged("PupilTime")
                    End If
                Next

                If FirstTeachingGroupDiaryViewModel IsNot Nothing Then
                    Me.PupilOffset = FirstTeachingGroupDiaryViewModel.PupilOffset
                    Me.RaisePropertyChanged("PupilTime")
                End If

                'Update the scheduling view model as well
                If PupilActivityViewModel.IsTuitionApplicantType Then
                    Dim ParityTuitionApplicantVM As TuitionApplicantViewModel

                    ParityTuitionApplicantVM = DirectCast((PupilActivityViewModel), TuitionApplicantViewModel)

                    ParityTuitionApplicantVM.CurrentTeachingGroup = TeachingGroup
                    ' StartDateTime is read as UTC, turned into local time, and then the
                    ' pupil's offset in minutes is added. For example, 09:00 UTC on a UTC+1
                    ' machine with an offset of 30 gives 10:30. CStr formats the result in the
                    ' current culture.
                    ParityTuitionApplicantVM.CurrentLessonTime = CStr(DateTime.SpecifyKind(StartDateTime.Value, DateTimeKind.Utc).ToLocalTime().AddMinutes(PupilOffset))
                End If
            Case "Assessment"
                For Each Diaryvm As Tortenix.Xperios.ViewModels.DiaryViewModel In ParentCollection.VmList.Where(Function(d) d.PupilID = PupilID)
                    Await Diaryvm.EnsureItemLoadedAsync()
                    Diaryvm.ItemModel.Assessment = Assessment
                    Diaryvm.ItemModel.MarkAsModified()
                    Diaryvm.RaisePropertyChanged("Assessment")

                    ' The display name follows Assessment, so it needs its own notification.
                    Diaryvm.RaisePropertyChanged("Assessment_DisplayName")
                Next
            Case "PupilOffset"
                For Each Diaryvm As Tortenix.Xperios.ViewModels.DiaryViewModel In ParentCollection.VmList.Where(Function(d) d.PupilID = PupilID)
                    Await Diaryvm.EnsureItemLoadedAsync()
                    Diaryvm.ItemModel.PupilOffset = PupilOffset
                    Diaryvm.ItemModel.MarkAsModified()
                    Diaryvm.RaisePropertyChanged("PupilTime")
                Next

                Me.RaisePropertyChanged("PupilTime")

                If PupilActivityViewModel.IsTuitionApplicantType Then
                    Dim ParityTuitionApplicantVM As TuitionApplicantViewModel

                    ParityTuitionApplicantVM = DirectCast((PupilActivityViewModel), TuitionApplicantViewModel)

                    ParityTuitionApplicantVM.CurrentTeachingGroup = TeachingGroup
                    ParityTuitionApplicantVM.CurrentLessonTime = CStr(DateTime.SpecifyKind(StartDateTime.Value, DateTimeKind.Utc).ToLocalTime().AddMinutes(PupilOffset))
                End If
        End Select
    End Function

    Private Async Function DiaryCommandExecuteAsync(Param As Object) As Task
        Dim PupilActivityViewModel As IPupilActivityViewModel
        Dim DiaryViewModel As DiaryViewModel

        PupilActivityViewModel = DirectCast(ParentCollection.ParentViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection.VmList.FirstOrDefault(Function(vm As Tortenix.Xperios.ViewModels.IPupilActivityViewModel) vm.PupilID = PupilID)

        For Each DiaryViewModel In ParentCollection.VmList
            Await DiaryViewModel.EnsureItemLoadedAsync()
        Next

    End Function


End Class
