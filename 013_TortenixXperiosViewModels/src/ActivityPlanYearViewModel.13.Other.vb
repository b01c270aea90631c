Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanYearViewModel
    Public Async Function CommitExistingActivityPlanYearAsync(ActivityPlanChanged As Boolean) As Task(Of ServerReplyContext)
        If ActivityPlanViewModel.ParentCollection.ActivityPlanMode = ActivityPlanModeEnum.EditRecurrenceMode Then
            ' A different teacher count is enough to count as a change. The loops below only run
            ' when the counts match.
            If ActivityPlanViewModelCollection.EditDiaryInfoViewModel.DiaryTeacherList.Count <> OrgTeachers.Count Then
                ActivityPlanChanged = True
            Else
                For Each newDiaryTeacherVM In ActivityPlanViewModelCollection.EditDiaryInfoViewModel.DiaryTeacherList
                    If OrgTeachers.ContainsKey(newDiaryTeacherVM.TeacherID) = False Then
                        ActivityPlanChanged = True
                        Exit For
                    End If
                Next
                If ActivityPlanChanged = False Then
                    ' Catches originals that were removed, and retained teachers whose hash
                    ' differs, meaning their details were edited.
                    For Each orgTeacherHash In OrgTeachers
                        If ActivityPlanViewModelCollection.EditDiaryInfoViewModel.DiaryTeacherList.Any(Function(x) x.TeacherID = orgTeacherHash.Key) = False Then
                            ActivityPlanChanged = True
                            Exit For
                        Else
                            Dim newDiaryTeacherVM As DiaryTeacherViewModel
                            newDiaryTeacherVM = ActivityPlanViewModelCollection.EditDiaryInfoViewModel.DiaryTeacherList.Where(Function(x) x.TeacherID = orgTeacherHash.Key).FirstOrDefault

                            If orgTeacherHash.Value <> newDiaryTeacherVM.TeacherHash Then
                                ActivityPlanChanged = True
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        End If


        If ActivityPlanChanged = False Then
            ' Re-diarising is skipped only when frequency and every term's session count match,
            ' and no start date, day, time or duration differs. A comparison against Nothing
            ' counts as unchanged.
            If OrgFrequency = Frequency AndAlso
               OrgTerm1Sessions = Term1Sessions AndAlso
               OrgTerm2Sessions = Term2Sessions AndAlso
               OrgTerm3Sessions = Term3Sessions AndAlso
               OrgTerm4Sessions = Term4Sessions AndAlso
               OrgTerm5Sessions = Term5Sessions AndAlso
               OrgTerm6Sessions = Term6Sessions AndAlso
               (OrgTerm1Start <> Term1StartDate OrElse
                OrgTerm2Start <> Term2StartDate OrElse
                OrgTerm3Start <> Term3StartDate OrElse
                OrgTerm4Start <> Term4StartDate OrElse
                OrgTerm5Start <> Term5StartDate OrElse
                OrgTerm6Start <> Term6StartDate OrElse
                OrgDayNo <> ActivityPlanViewModelCollection.EditDiaryInfoViewModel.DayNo OrElse
                OrgScheduleTime <> ActivityPlanViewModelCollection.EditDiaryInfoViewModel.ScheduleTimeUTC OrElse
                OrgDuration <> ActivityPlanViewModelCollection.EditDiaryInfoViewModel.Duration).GetValueOrDefault() = False Then
                ' Jumping here still recalculates the cost for categories 10 and 15. Only the
                ' diary sessions are left as they were.
                GoTo Diarise
            End If
        End If

        If ActivityPlanViewModelCollection.EditDiaryInfoViewModel Is Nothing Then GoTo Diarise

        Dim Processed As ServerReplyContext
        Processed = Await DiariseExistingActivityAsync(ActivityPlanViewModel.ParentCollection.ActivityPlanMode = ActivityPlanModeEnum.EditRecurrenceMode)

        ' If the diary fails or aborts, the edits are reverted and that reply is returned at once,
        ' so no cost recalculation runs.
        If Processed.Success = True AndAlso Processed.Abort = False Then
            RefreshDiaryTermSummaryViewModelList()
        Else
            RevertChanges()
            Return Processed
        End If

Diarise:
        If ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 10 OrElse
           ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 15 Then
            Processed = Await RecalculateCostAsync()
        End If

        Return New ServerReplyContext()

    End Function

End Class
