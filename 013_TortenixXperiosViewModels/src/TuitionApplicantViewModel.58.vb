' Revises a tuition applicant's activity plan to a new finish date and works out a term-bound
' start window for the applicant. ReviseDateToTermAsync loads the parent collection's lookups, the
' plan and the plan year, and moves the plan end to FinishDate. It then marks diary entries from
' the plan start as deleted and recounts sessions for the last term that still begins by the new
' end. CalculateStartFinishDateFromTermAsync resets the start window and, for an applicant in an
' activity, fills StartDateFrom and StartDateTo from the configured academic-year start month.
' Both methods return the failed reply from any load they check.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

  Public Async Function ReviseDateToTermAsync() As Task(Of ServerReplyContext)
    Await Me.ParentCollection.ActivityPlanViewModelCollection.LoadLookupsAsync

    ' AcademicYearNo is written only when it differs, so the collection is switched to the
    ' applicant's academic year before any plan lookup goes through it.
    If Me.ParentCollection.ActivityPlanViewModelCollection.AcademicYearNo <>
       Me.AcademicYear_AcademicYearLK.AcademicYearNo Then
      Me.ParentCollection.ActivityPlanViewModelCollection.AcademicYearNo = Me.AcademicYear_AcademicYearLK.AcademicYearNo
    End If

    ' The plan is fetched only when it is not already present; a failed fetch is tagged as a
    ' Reschedule error and returned before anything is changed.
    If Me.ActivityPlanViewModel Is Nothing Then
      Dim results = Await Me.ParentCollection.ActivityPlanViewModelCollection.GetActivityPlanLookupAsync(
        Me.ActivityPlan.Value)
      If Not results.Success Then
        results.SetError("Reschedule", "Failed to load Activity Plan", "")
        Return results
      End If
    End If

    ' The plan year is looked up by the applicant's academic year, which needs
    ' ActivityPlanViewModel to be set by this point.
    If Me.ActivityPlanYearViewModel Is Nothing Then
      Dim results = Await Me.ActivityPlanViewModel.LoadCurrentYearActivityPlanYearLookupAsync(
        Me.AcademicYear_AcademicYearLK)

      If Not results.Success Then
        results.SetError("Reschedule", "Failed to load Activity Plan Year", "")
        Return results
      End If
    End If

    ' The replies of these two loads are not checked.
    Dim results1 = Await Me.ActivityPlanViewModel.EnsureItemLoadedAsync()
    Dim results2 = Await Me.ActivityPlanYearViewModel.EnsureItemLoadedAsync()

    ' The new end date is set before the term checks, because each term's start is compared
    ' against it.
    Me.ActivityPlanViewModel.EndDate = Me.FinishDate

    ' Entries at or after the plan start are only marked deleted and stay in VmList, so the counts
    ' in the Select Case below still include them.
    For Each oDiary In Me.ParentCollection.DiaryViewModelCollection.VmList.
      Where(Function(dt As DiaryViewModel) dt.StartDateTime >= Me.ActivityPlanViewModel.StartDate)
      Dim result = Await oDiary.EnsureItemLoadedAsync
      oDiary.ItemModel.MarkAsDeleted()
    Next

    ' sesions stays 0 when the plan is not linked to terms. When it is linked, sesions starts at
    ' -1 and each present term lookup whose FromDate is not after EndDate overwrites it with that
    ' term number. It therefore ends as the highest such term.
    Dim sesions As Integer = 0
    Dim nullDatestartDate As Date?
    Dim IsAfterEndDate As Boolean?
    If Me.ActivityPlanViewModel.LinkedToTerms Then
      sesions = -1
      If Not Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel Is Nothing Then
        'If the start date is after the end date - reset the start date field and the sessions count
        nullDatestartDate = Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.FromDate
        IsAfterEndDate = (nullDatestartDate > Me.ActivityPlanViewModel.EndDate)
        ' IsAfterEndDate is Boolean?, so a comparison that yields no value is treated as False and
        ' the term counts as started.
        If IsAfterEndDate Then
          Me.ActivityPlanYearViewModel.Term1Sessions = 0
          Me.ActivityPlanYearViewModel.Term1StartDate = Nothing
        Else
          sesions = 1
        End If
      End If
      If Not Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel Is Nothing Then
        nullDatestartDate = Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.FromDate
        IsAfterEndDate = (nullDatestartDate > Me.ActivityPlanViewModel.EndDate)
        If IsAfterEndDate Then
          Me.ActivityPlanYearViewModel.Term2Sessions = 0
          Me.ActivityPlanYearViewModel.Term2StartDate = Nothing
        Else
          sesions = 2
        End If
      End If
      If Not Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel Is Nothing Then
        nullDatestartDate = Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.FromDate
        IsAfterEndDate = nullDatestartDate > Me.ActivityPlanViewModel.EndDate
        If IsAfterEndDate Then
          Me.ActivityPlanYearViewModel.Term3Sessions = 0
          Me.ActivityPlanYearViewModel.Term3StartDate = Nothing
        Else
          sesions = 3
        End If
      End If
      If Not Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel Is Nothing Then
        nullDatestartDate = Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.FromDate
        IsAfterEndDate = (nullDatestartDate > Me.ActivityPlanViewModel.EndDate)
        If IsAfterEndDate Then
          Me.ActivityPlanYearViewModel.Term4Sessions = 0
          Me.ActivityPlanYearViewModel.Term4StartDate = Nothing
        Else
          sesions = 4
        End If
      End If
      If Not Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel Is Nothing Then
        nullDatestartDate = Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.FromDate
        IsAfterEndDate = (nullDatestartDate > Me.ActivityPlanViewModel.EndDate)
        If IsAfterEndDate Then
          Me.ActivityPlanYearViewModel.Term5Sessions = 0
          Me.ActivityPlanYearViewModel.Term5StartDate = Nothing
        Else
          sesions = 5
        End If
      End If
      If Not Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel Is Nothing Then
        nullDatestartDate = Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.FromDate
        IsAfterEndDate = (nullDatestartDate > Me.ActivityPlanViewModel.EndDate)
        If IsAfterEndDate Then
          Me.ActivityPlanYearViewModel.Term6Sessions = 0
          Me.ActivityPlanYearViewModel.Term6StartDate = Nothing
        Else
          sesions = 6
        End If
      End If
    End If

    ' Example: terms 1 to 3 start in September, January and April, and EndDate falls in February.
    ' Terms 1 and 2 set sesions to 1, then 2, and term 3 is zeroed and cleared. Term2Sessions then
    ' becomes the count of entries on or after the January start.
    Select Case sesions
      ' For a plan not linked to terms, all entries from the plan start are counted into
      ' Term1Sessions; other terms' counts are left unchanged.
      Case 0
        Me.ActivityPlanYearViewModel.Term1Sessions =
          Me.ParentCollection.DiaryViewModelCollection.VmList.
                     Where(Function(dt As DiaryViewModel) dt.StartDateTime >= Me.ActivityPlanViewModel.StartDate).
                     Count
      Case 1
        Me.ActivityPlanYearViewModel.Term1Sessions =
          Me.ParentCollection.DiaryViewModelCollection.VmList.
                     Where(Function(dt As DiaryViewModel) dt.StartDateTime >=
                                   Me.ActivityPlanYearViewModel.LKAcademicYearTerm1ViewModel.FromDate).
                     Count
      Case 2
        Me.ActivityPlanYearViewModel.Term2Sessions =
          Me.ParentCollection.DiaryViewModelCollection.VmList.
                     Where(Function(dt As DiaryViewModel) dt.StartDateTime >=
                                   Me.ActivityPlanYearViewModel.LKAcademicYearTerm2ViewModel.FromDate).
                     Count
      Case 3
        Me.ActivityPlanYearViewModel.Term3Sessions =
          Me.ParentCollection.DiaryViewModelCollection.VmList.
                     Where(Function(dt As DiaryViewModel) dt.StartDateTime >=
                                   Me.ActivityPlanYearViewModel.LKAcademicYearTerm3ViewModel.FromDate).
                     Count
      Case 4
        Me.ActivityPlanYearViewModel.Term4Sessions =
          Me.ParentCollection.DiaryViewModelCollection.VmList.
                     Where(Function(dt As DiaryViewModel) dt.StartDateTime >=
                                   Me.ActivityPlanYearViewModel.LKAcademicYearTerm4ViewModel.FromDate).
                     Count
      Case 5
        Me.ActivityPlanYearViewModel.Term5Sessions =
          Me.ParentCollection.DiaryViewModelCollection.VmList.
                     Where(Function(dt As DiaryViewModel) dt.StartDateTime >=
                                   Me.ActivityPlanYearViewModel.LKAcademicYearTerm5ViewModel.FromDate).
                     Count
      Case 6
        Me.ActivityPlanYearViewModel.Term6Sessions =
          Me.ParentCollection.DiaryViewModelCollection.VmList.
                     Where(Function(dt As DiaryViewModel) dt.StartDateTime >=
                                   Me.ActivityPlanYearViewModel.LKAcademicYearTerm6ViewModel.FromDate).
                     Count
    End Select

    ' -1 means the plan is linked to terms but no term lookup starts by the end date. In that
    ' case, or when an unlinked plan counted no entries, every plan-year item is marked deleted
    ' and the plan ends the day before the academic year starts.
    If sesions = -1 OrElse (sesions = 0 AndAlso Me.ActivityPlanYearViewModel.Term1Sessions = 0) Then
      Me.ActivityPlanYearViewModel.ItemModel.MarkAllAsDeleted()

      Me.ActivityPlanViewModel.EndDate = Me.AcademicYear_AcademicYearLK.YearStart.AddDays(-1)
    End If
    ' Separately from the check above, a plan starting on or before the academic year start also
    ' has all its plan-year items marked deleted.
    If Me.ActivityPlanViewModel.StartDate <= Me.AcademicYear_AcademicYearLK.YearStart Then
      Me.ActivityPlanYearViewModel.ItemModel.MarkAllAsDeleted()
    End If

    ' The success path returns a fresh context, not either load reply.
    Return New ServerReplyContext
  End Function


End Class
Partial Public Class TuitionApplicantViewModel

  Public Async Function CalculateStartFinishDateFromTermAsync() As Task(Of ServerReplyContext)
    ' Both bounds are cleared first, so an applicant not in an activity, or a failed load, leaves
    ' them Nothing.
    Me.StartDateTo = Nothing
    Me.StartDateFrom = Nothing

    ' NewStartDate is seeded from StartDate on every call, even when the method returns early.
    Me.NewStartDate = Me.StartDate

    ' The item is loaded only when missing, and a failed load is returned as it is.
    If Me.ItemModel Is Nothing Then
      Dim results = Await Me.EnsureItemLoadedAsync()
      If Not results.Success Then Return results
    End If

    If Me.IsInActivity Then
      ' The pupil diary must load before the window is computed, and its reply is returned whether
      ' it succeeded or failed.
      Dim results1 = Await Me.EnsurePupilDiaryIsLoaded()

      If Not results1.Success Then
        Return results1
      Else
        Dim Periodstart As Integer
        ' Months before the configured start month belong to the academic year that began in the
        ' previous calendar year. With start month 9 and StartDate in March of year Y, Periodstart
        ' is Y-1 and StartDateFrom is 1 September of Y-1.
        If Me.StartDate.Value.Month >= XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth Then
          Periodstart = Me.StartDate.Value.Year
        Else
          Periodstart = Me.StartDate.Value.Year - 1
        End If
        Me.StartDateFrom = New Date(Periodstart, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
        ' FinishDate takes priority when present; otherwise the window ends the day before the
        ' next academic year starts, which is 31 August of Y in the example above.
        Me.StartDateTo = If(Me.FinishDate,
                           New Date(Periodstart + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1).
                                   AddDays(-1))
        Return results1
      End If
    End If

    Return New ServerReplyContext
  End Function


End Class
Partial Public Class TuitionApplicantViewModel


End Class
