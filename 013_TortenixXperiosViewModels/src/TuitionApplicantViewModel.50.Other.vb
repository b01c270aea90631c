' Lines of another version moved out of TuitionApplicantViewModel.50.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client.WebAPI.Libraries.TaskFramework
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.Tasks

Public Partial Class TuitionApplicantViewModel

    Overrides Async Function LoadActivityPlanDiaryAsync(activityPlanYearLookup As ActivityPlanYearLookupModel) As Task(Of ServerReplyContext)

        ' Shares IsPupilDiaryLoaded with LoadPupilDiaryAsync, so whichever load succeeds first
        ' stops the other from running. Unlike that method, this one expects
        ' DiaryViewModelCollection to exist.
        If Not Me.IsPupilDiaryLoaded Then

            ' Then all entries for this tutition applicant
            Dim diaryReplyContext = Await Me.ParentCollection.DiaryViewModelCollection.GetDiaryByActivityPlanYearLookupAsync(activityPlanYearLookup)

            If diaryReplyContext.Success Then
                Me.IsPupilDiaryLoaded = True
                RaisePropertyChanged(NameOf(PupilDiaryViewModels))
            Else
                DisplayErrorMessage("Read Diary", diaryReplyContext.ErrorContext, True, Nothing)
            End If
            Return diaryReplyContext
        End If

        Return New ServerReplyContext()
    End Function

End Class
