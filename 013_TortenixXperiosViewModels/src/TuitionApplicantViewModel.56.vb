' Reschedules a tuition applicant's activity plan to start on the applicant's StartDate, then
' diarises it again. It loads the plan and its year through the parent collection's
' ActivityPlanViewModelCollection. It then rewrites the per-term sessions and start dates on
' ActivityPlanYearViewModel, diarises, and recounts the chosen term's sessions from the entries in
' DiaryViewModelCollection. A failed plan lookup, a start date that fits no term, or a failed
' diarise returns the reply that reported it; success returns a fresh ServerReplyContext.
Imports System.Data.Common
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
    ''' <summary>
    ''' The term edits read the term view models only after both EnsureItemLoadedAsync calls, and
    ''' the session recount reads diary entries only after diarising, so the steps must keep this
    ''' order.
    ''' </summary>
    Public Async Function SaveTuitionApplicantAsync() As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext
        Await Me.ParentCollection.ActivityPlanViewModelCollection.LoadLookupsAsync
        ' Writes the year number of the first AcademicYearLK entry matching Me.AcademicYearNo, so
        ' it equals Me.AcademicYearNo whenever a match exists; it is set on the collection before
        ' GetActivityPlanLookupAsync runs there.
        Me.ParentCollection.ActivityPlanViewModelCollection.AcademicYearNo = AcademicYearLK.Where(Function(t) t.AcademicYearNo = Me.AcademicYearNo).FirstOrDefault.AcademicYearNo
        sr = Await Me.ParentCollection.ActivityPlanViewModelCollection.GetActivityPlanLookupAsync(Me.ActivityPlan)
        ' The reply from this lookup stays in sr, and the start date errors below are marked on it
        ' with SetError instead of on a new reply.
        If Not sr.Success Then Return sr
        Await Me.ActivityPlanViewModel.EnsureItemLoadedAsync
        Await Me.ActivityPlanYearViewModel.EnsureItemLoadedAsync
        Dim newTerm As Integer = 0
        ' Only plans linked to terms use the six term slots; otherwise term 1 takes everything
        ' with the academic year's default sessions and newTerm stays 0.
        If Me.ActivityPlanViewModel.LinkedToTerms Then
            ' First pass: each of terms 1 to 5 that ended before StartDate is emptied, with zero
            ' sessions and no start date. For example, a StartDate inside term 3 clears terms 1
            ' and 2.
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel IsNot Nothing Then
                If Me.StartDate > Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.ToDate Then
                    Me.ActivityPlanYearViewModel.Term1Sessions = 0
                    Me.ActivityPlanYearViewModel.Term1StartDate = Nothing
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel IsNot Nothing Then
                If Me.StartDate > Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.ToDate Then
                    Me.ActivityPlanYearViewModel.Term2Sessions = 0
                    Me.ActivityPlanYearViewModel.Term2StartDate = Nothing
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel IsNot Nothing Then
                If Me.StartDate > Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.ToDate Then
                    Me.ActivityPlanYearViewModel.Term3Sessions = 0
                    Me.ActivityPlanYearViewModel.Term3StartDate = Nothing
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel IsNot Nothing Then
                If Me.StartDate > Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.ToDate Then
                    Me.ActivityPlanYearViewModel.Term4Sessions = 0
                    Me.ActivityPlanYearViewModel.Term4StartDate = Nothing
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel IsNot Nothing Then
                If Me.StartDate > Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.ToDate Then
                    Me.ActivityPlanYearViewModel.Term5Sessions = 0
                    Me.ActivityPlanYearViewModel.Term5StartDate = Nothing
                End If
            End If
            ' Term 6 is the last slot, so a StartDate after its ToDate has no term to go in. Terms
            ' already cleared above stay cleared in the view model when this returns.
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel IsNot Nothing Then
                If Me.StartDate > Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.ToDate Then
                    sr.SetError("Reschedule", "Invalid Start Date", "")
                    Return sr
                End If
            End If
            ' Pick the first term whose ToDate is on or after StartDate. It gets the term's
            ' DefaultSessions and starts on StartDate. For example, a start after term 1 ends but
            ' before term 2 ends leaves term 1 cleared and sets newTerm to 2.
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel IsNot Nothing Then
                If Me.StartDate <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.ToDate Then
                    newTerm = 1
                    Me.ActivityPlanYearViewModel.Term1Sessions = Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.DefaultSessions
                    Me.ActivityPlanYearViewModel.Term1StartDate = Me.StartDate

                    GoTo line118
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel IsNot Nothing Then
                If Me.StartDate <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.ToDate Then
                    newTerm = 2
                    Me.ActivityPlanYearViewModel.Term2Sessions = Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.DefaultSessions
                    Me.ActivityPlanYearViewModel.Term2StartDate = Me.StartDate
                    GoTo line118
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel IsNot Nothing Then
                If Me.StartDate <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.ToDate Then
                    newTerm = 3
                    Me.ActivityPlanYearViewModel.Term3Sessions = Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.DefaultSessions
                    Me.ActivityPlanYearViewModel.Term3StartDate = Me.StartDate
                    GoTo line118
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel IsNot Nothing Then
                If Me.StartDate <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.ToDate Then
                    newTerm = 4
                    Me.ActivityPlanYearViewModel.Term4Sessions = Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.DefaultSessions
                    Me.ActivityPlanYearViewModel.Term4StartDate = Me.StartDate
                    GoTo line118
                End If
            End If
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel IsNot Nothing Then
                If Me.StartDate <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.ToDate Then
                    newTerm = 5
                    Me.ActivityPlanYearViewModel.Term5Sessions = Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.DefaultSessions
                    Me.ActivityPlanYearViewModel.Term5StartDate = Me.StartDate
                    GoTo line118
                End If
            End If
            ' Reaching here means terms 1 to 5 were absent or ended before StartDate. The check
            ' above already ensured StartDate is not after term 6's ToDate, so term 6 is taken
            ' without comparing dates.
            If Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel IsNot Nothing Then
                newTerm = 6
                Me.ActivityPlanYearViewModel.Term6Sessions = Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.DefaultSessions
                Me.ActivityPlanYearViewModel.Term6StartDate = Me.StartDate

                GoTo line118

            End If
            ' Reached only when no term from 1 to 5 matched and term 6 is Nothing. The reply is
            ' marked as an error and returned without diarising.
            sr.SetError("Reschedule", "Invalid Start Date", "")
            Return sr

' Each matched term jumps here, skipping the error return, and carries on after End If into the
' shared diarising steps.
line118:
        Else
            ' Unlinked plans put StartDate and AcademicYear_DefaultSessions into term 1.
            Me.ActivityPlanYearViewModel.Term1StartDate = Me.StartDate
            Me.ActivityPlanYearViewModel.Term1Sessions = Me.AcademicYear_DefaultSessions
            newTerm = 0
        End If
        ' newTerm, which is 0 for unlinked plans or 1 to 6 for the chosen term, goes into the
        ' selected week start together with StartDate.
        Me.ActivityPlanYearViewModel.SelectedWeekStart = New ActivityPlanYearViewModel.WeekStartViewModel(1, Me.StartDate, newTerm)
        Me.ActivityPlanViewModel.StartDate = Me.StartDate
        Me.ActivityPlanYearViewModel.DiariseFromAcademicYearTerm = Nothing
        Me.ActivityPlanYearViewModel.PrepareForEdit()

        ' Diarising works from the sessions and start dates set above. On failure its reply is
        ' returned and the recount below is skipped.
        sr = Await Me.ActivityPlanYearViewModel.DiariseExistingActivityAsync(True)
        If Not sr.Success Then Return sr

        ' Replaces the DefaultSessions value set earlier with the number of diary entries in the
        ' chosen term's range, counted from the diary collection's VmList.
        Select Case newTerm
            Case 0
                ' Counts undated entries plus those from Term1StartDate onwards, with no upper
                ' bound. For example, three entries on or after StartDate and one undated entry
                ' give Term1Sessions = 4.
                Me.ActivityPlanYearViewModel.Term1Sessions = Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(t) t.StartDateTime Is Nothing OrElse (t.StartDateTime >= Me.ActivityPlanYearViewModel.Term1StartDate)).Count
            Case 1
                ' Term 1 also counts undated entries. Terms 2 to 6 count only entries whose
                ' StartDateTime lies between the term's FromDate and ToDate inclusive.
                Me.ActivityPlanYearViewModel.Term1Sessions = Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(t) t.StartDateTime Is Nothing OrElse (t.StartDateTime >= Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.FromDate AndAlso t.StartDateTime <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.ToDate)).Count
            Case 2
                Me.ActivityPlanYearViewModel.Term2Sessions = Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(t) t.StartDateTime >= Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.FromDate AndAlso t.StartDateTime <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.ToDate).Count
            Case 3
                Me.ActivityPlanYearViewModel.Term3Sessions = Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(t) t.StartDateTime >= Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.FromDate AndAlso t.StartDateTime <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.ToDate).Count
            Case 4
                Me.ActivityPlanYearViewModel.Term4Sessions = Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(t) t.StartDateTime >= Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.FromDate AndAlso t.StartDateTime <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.ToDate).Count
            Case 5
                Me.ActivityPlanYearViewModel.Term5Sessions = Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(t) t.StartDateTime >= Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.FromDate AndAlso t.StartDateTime <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.ToDate).Count
            Case 6
                Me.ActivityPlanYearViewModel.Term6Sessions = Me.ParentCollection.DiaryViewModelCollection.VmList.Where(Function(t) t.StartDateTime >= Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.FromDate AndAlso t.StartDateTime <= Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.ToDate).Count
        End Select

        ' A new reply is returned rather than sr, so a success does not carry the lookup or
        ' diarise reply.
        Return New ServerReplyContext

    End Function

End Class
