' Reschedules an applicant's activity plan. It loads the plan lookups and sets the current
' academic year, then loads the plan named by ActivityPlan. Next it resets the term sessions and
' start dates that run past the plan's end date, clears that end date, and re-diarises the plan
' year from a week before it. Each step needs the one before it, so the order matters. Failures
' return early with the failing reply.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

''' <summary>
''' Description of TuitionApplicant ViewModel.
''' </summary>
Partial Public Class TuitionApplicantViewModel

    Public Async Function RescheduleActivity() As Task(Of ServerReplyContext)

        Await ParentCollection.ActivityPlanViewModelCollection.LoadLookupsAsync()
        ' Expects at least one academic-year lookup flagged IsCurrent; the first such year becomes
        ' the collection's year.
        ParentCollection.ActivityPlanViewModelCollection.AcademicYearNo = (From Nxt In AcademicYearLK Where Nxt.IsCurrent).FirstOrDefault.AcademicYearNo

        Dim oReply = Await ParentCollection.ActivityPlanViewModelCollection.GetActivityPlanLookupAsync(ActivityPlan.Value)
        If oReply.Success = False Then
            ' Adds reschedule context to the failed reply before returning it; unlike a diarise
            ' failure, no message is displayed here.
            oReply.SetError("Reschedule", "Failed to load Activity Plan")
            Return oReply
        End If

        ' Both view models must be loaded before their term lookups and dates are read below.
        Await ActivityPlanViewModel.EnsureItemLoadedAsync()
        Await ActivityPlanYearViewModel.EnsureItemLoadedAsync()


        ' Reset Date Fields
        If ActivityPlanViewModel.LinkedToTerms = False Then
            ' A plan not linked to terms only has Term1Sessions reset to the default; its start
            ' date and the other terms are left as they are.
            ActivityPlanYearViewModel.Term1Sessions = ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.DefaultSessions
        Else
            If ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel IsNot Nothing Then
                ' This check is repeated for terms 1 to 6. A term is reset to its default sessions
                ' and first session only when its lookup exists and ends after the plan's end
                ' date. For example, with a plan ending 1 June, a term ending 20 July is reset and
                ' a term ending 10 April is kept.
                If ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.ToDate > ActivityPlanViewModel.EndDate Then
                    ActivityPlanYearViewModel.Term1Sessions = ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.DefaultSessions
                    ActivityPlanYearViewModel.Term1StartDate = ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.DefaultFirstSession
                End If
            End If

            If ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel IsNot Nothing Then
                If ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.ToDate > ActivityPlanViewModel.EndDate Then
                    ActivityPlanYearViewModel.Term2Sessions = ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.DefaultSessions
                    ActivityPlanYearViewModel.Term2StartDate = ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.DefaultFirstSession
                End If
            End If

            If ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel IsNot Nothing Then
                If ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.ToDate > ActivityPlanViewModel.EndDate Then
                    ActivityPlanYearViewModel.Term3Sessions = ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.DefaultSessions
                    ActivityPlanYearViewModel.Term3StartDate = ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.DefaultFirstSession
                End If
            End If


            If ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel IsNot Nothing Then
                If ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.ToDate > ActivityPlanViewModel.EndDate Then
                    ActivityPlanYearViewModel.Term4Sessions = ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.DefaultSessions
                    ActivityPlanYearViewModel.Term4StartDate = ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.DefaultFirstSession
                End If
            End If


            If ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel IsNot Nothing Then
                If ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.ToDate > ActivityPlanViewModel.EndDate Then
                    ActivityPlanYearViewModel.Term5Sessions = ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.DefaultSessions
                    ActivityPlanYearViewModel.Term5StartDate = ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.DefaultFirstSession
                End If
            End If

            If ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel IsNot Nothing Then
                If ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.ToDate > ActivityPlanViewModel.EndDate Then
                    ActivityPlanYearViewModel.Term6Sessions = ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.DefaultSessions
                    ActivityPlanYearViewModel.Term6StartDate = ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.DefaultFirstSession
                End If
            End If
        End If

        ' Set date to before the course finished
        ActivityPlanYearViewModel.SelectedWeekStart = New ActivityPlanYearViewModel.WeekStartViewModel(0, ActivityPlanViewModel.EndDate.Value.AddDays(-7.0), 0)

        ' These fields are cleared only after the week start above has read EndDate.Value. If
        ' EndDate were cleared first, that read would have no value. For example, an end date of
        ' 14 March gives a week start of 7 March.
        ActivityPlanYearViewModel.DiariseFromAcademicYearTerm = Nothing
        ActivityPlanViewModel.EndDate = Nothing

        ActivityPlanYearViewModel.PrepareForEdit()
        ' PrepareForEdit has already run, so the year is in edit state before diarising.
        Dim oRescedulePrepReply = Await ActivityPlanYearViewModel.DiariseExistingActivityAsync(True)
        If oRescedulePrepReply.Success = False Then
            ' Shows the error to the user as well as returning the failing reply.
            Call DisplayErrorMessage("Reschedule", oRescedulePrepReply.ErrorContext)
            Return oRescedulePrepReply
        End If

        ' A new empty reply signals that the reschedule succeeded.
        Return New ServerReplyContext
    End Function

End Class
