' Rebuilds a tuition applicant's pupil diary entries. CreateDiary first marks the loaded diary
' item of each pupil diary view model as deleted. It then takes the activity plan year from the
' first pupil diary view model, or looks it up from ActivityPlan and AcademicYear when there is
' none. Next it fetches that year's diaries, keeps the ones belonging to this applicant, and
' creates a diary view model for each teaching group that has no pupil diary view model yet. Last,
' it flags the parent as modified and refreshes the collection, and a failed lookup stops it early
' with an error reply.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums

Partial Public Class TuitionApplicantViewModel



    Public Async Function CreateDiary() As Task(Of ServerReplyContext)

        ' Delete any existing diaries
        ' This is done this way as doing single deletes of each diary does not clear the XDB.DeleteList.
        For Each dvm In PupilDiaryViewModels.Where(Function(d) d.ItemModel IsNot Nothing)
            ' Only view models whose ItemModel is already set are visited, and each item is
            ' awaited to load before MarkAsDeleted is called on it.
            Dim del = Await dvm.EnsureItemLoadedAsync
            dvm.ItemModel.MarkAsDeleted()
        Next

        If FinishDate IsNot Nothing Then
            For Each dvm In PupilDiaryViewModels.Where(Function(d) d.ItemModel IsNot Nothing)
                Dim del = Await dvm.EnsureItemLoadedAsync
                dvm.ItemModel.MarkAsDeleted()
            Next

        End If

        ' src carries no error unless one is set below, and it is the reply for both the success
        ' path and the missing plan year case.
        Dim src As ServerReplyContext = New ServerReplyContext

        ' This is used to populate the original Activity Data into the new Diary
        Dim ActivityDetails = PupilDiaryViewModels.FirstOrDefault

        Dim ActivityPlanYear As Guid

        ' When a pupil diary view model exists, its ActivityPlanYear is used directly and no
        ' lookup call is made.
        If ActivityDetails Is Nothing Then

            ' We have teachinggroups with no Activity Details. In this case we still need
            ' to get the ActivityPlanYear for the Diary.

            Using ActivityPlanYearProxy As New ActivityPlanYearProxy
                Dim apylm = Await ActivityPlanYearProxy.ActivityPlanYearLookupByActivityPlanAcademicYearAsync(ActivityPlan, AcademicYear)

                If Not apylm.Success Then
                    Return apylm
                End If

                ' An empty result ends the method with an error, and when several rows match only
                ' the first one's plan year is used.
                If apylm.ModelList.Count = 0 Then
                    src.SetError("Create Diary", "The original Activity for this pupil's Tuition no loger exists in this year")

                    Return src
                End If

                ActivityPlanYear = apylm.ModelList(0).ActivityPlanYear
            End Using

        Else
            ActivityPlanYear = ActivityDetails.ActivityPlanYear

        End If

        ' See if we already have Diaries for the current year.

        Using mDiaryProxy As New DiaryProxy
            Dim lm = Await mDiaryProxy.DiaryLookupByActivityPlanYearAsync(ActivityPlanYear)

            ' A failed diary lookup copies its error context into src and returns before anything
            ' is created.
            If Not lm.Success Then
                src.SetError(lm.ErrorContext)

                Return src
            End If

            ' For example, if the plan year holds six diaries and two have this TuitionApplicant,
            ' only those two are walked.
            Dim allVenuePupil = lm.ModelList.Where(Function(tm) tm.TuitionApplicant = TuitionApplicant).ToList

            For Each DiaryItem In allVenuePupil

                Dim DiaryViewModel = PupilDiaryViewModels.Where(Function(tm) tm.TeachingGroup = DiaryItem.TeachingGroup).FirstOrDefault

                ' A new entry is built only when no pupil diary view model has the same teaching
                ' group, and an existing match is left unchanged.
                If DiaryViewModel Is Nothing Then

                    ' Session, time, duration and place are copied from the matched diary, but
                    ' TeachingGroup and Assessment come from ActivityDetails and are Nothing when
                    ' it is absent.
                    Dim tmod As New DiaryModel With
                        {
                            .DiaryID = Guid.NewGuid,
                            .Owner = TuitionApplicant,
                            .Subject = DiaryItem.Subject + " " + StringExtensions.CombineWithSpace(FirstName, LastName),
                            .Location = DiaryItem.Location,
                            .SubLocation = "",
                            .Description = "",
                            .AcademicYear = DiaryItem.AcademicYear,
                            .ActivityPlanYear = DiaryItem.ActivityPlanYear,
                            .AcademicYearTerm = DiaryItem.AcademicYearTerm,
                            .SessionNo = DiaryItem.SessionNo,
                            .DiaryEntryType = "S",
                            .TaskResult = Nothing,
                            .ContactCategory = XperiosEnums.ContactCategoryEnum.Pupil,
                            .VenueRoom = DiaryItem.VenueRoom,
                            .AllDayEvent = False,
                            .Reminder = False,
                            .ReminderMinutesBeforeStart = 0,
                            .RegisterKey = Nothing,
                            .Duration = DiaryItem.Duration,
                            .StartDateTime = DiaryItem.StartDateTime,
                            .TeachingGroup = If(ActivityDetails IsNot Nothing, ActivityDetails.TeachingGroup, Nothing),
                            .Assessment = If(ActivityDetails IsNot Nothing, ActivityDetails.Assessment, Nothing)
                        }


                    DiaryViewModel = New DiaryViewModel(ParentCollection.DiaryViewModelCollection, True, tmod)

                    If ActivityDetails IsNot Nothing Then
                        DiaryViewModel.TeacherNames = ActivityDetails.TeacherNames
                    End If

                End If

            Next
        End Using

        ' This runs even when no entry was created, because the deletions above already changed
        ' the data.
        ParentUpdateableViewModel.Modified = True

        ParentCollection.DiaryViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.Unchanged)

        RaisePropertyChanged("PupilDiaryViewModels")

        Return src
    End Function

End Class
