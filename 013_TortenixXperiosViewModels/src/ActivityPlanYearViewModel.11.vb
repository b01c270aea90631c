' Builds per-term summaries of an activity plan year's diary sessions and selects one of them.
' RefreshDiaryTermSummaryViewModelList reads the filtered diary collection in start order and
' rebuilds m_DiaryTermSummaryViewModelList. Inside each summary, consecutive sessions that share
' duration, weekday, start time and teachers are grouped into one variation, which counts
' delivered, non-delivered, unconfirmed and missing-confirmation sessions. After the rebuild it
' restores the previous selection by term or falls back to SelectDiaryTermSummaryViewModel. The
' list stays Nothing until DiaryItemsLoaded is true.
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class ActivityPlanYearViewModel

  Public Sub RefreshDiaryTermSummaryViewModelList()
    If Me.DiaryItemsLoaded = True Then
      ' Guard flag that stops a nested call from rebuilding the list while a refresh is already
      ' running.
      If Me.RefreshingDiaryTermSummaryViewModelList = False Then
        ' Captured before the rebuild so the same term can be selected again in the new summary
        ' objects afterwards.
        Dim PreviousSelectedDiaryTermSummaryViewModel As DiaryTermSummaryViewModel = Me.SelectedDiaryTermSummaryViewModel

        Me.RefreshingDiaryTermSummaryViewModelList = True

        Me.m_DiaryTermSummaryViewModelList = New List(Of DiaryTermSummaryViewModel)

        ' Make-up sessions are left out here; they are only looked up later through
        ' OriginalDiaryID when judging the session they replace.
        Dim DiaryViewModelList = From x In Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmFilteredList Where x.ActivityPlanYear = Me.ActivityPlanYear AndAlso x.MakeUp = False

        Dim OrderedDiaryViewModelList As IOrderedEnumerable(Of DiaryViewModel)
        ' With no venue, only teacher-category diaries are summarised. With a venue, only diaries
        ' owned by the venue are used, and each may carry child teacher diaries. Sorting by
        ' StartDateTime matters because variations split only when neighbouring sessions differ.
        If Me.ActivityPlanViewModel.VenueID Is Nothing Then
          OrderedDiaryViewModelList = From x In DiaryViewModelList Where x.ContactCategory = ContactCategoryEnum.Teacher Order By x.StartDateTime
        Else
          OrderedDiaryViewModelList = From x In DiaryViewModelList Where x.Owner = Me.ActivityPlanViewModel.VenueID Order By x.StartDateTime
        End If

        For Each DiaryViewModelGroup In OrderedDiaryViewModelList
          Dim DiaryTermSummaryVmTarget As DiaryTermSummaryViewModel = Nothing

          ' Linked plans get one summary per AcademicYearTerm, created the first time that term is
          ' seen; its lookup view model can be Nothing if the term is not among the available
          ' terms.
          If Me.ActivityPlanViewModel.LinkedToTerms = True Then
            DiaryTermSummaryVmTarget = (From x In Me.m_DiaryTermSummaryViewModelList Where (x.AcademicYearTerm = DiaryViewModelGroup.AcademicYearTerm)).FirstOrDefault

            If DiaryTermSummaryVmTarget Is Nothing Then
              DiaryTermSummaryVmTarget = New DiaryTermSummaryViewModel With {
                .ActivityPlanYear = Me,
                .AcademicYearTerm = DiaryViewModelGroup.AcademicYearTerm,
                .LKAcademicYearTermViewModel = (From x In Me.ActivityPlanViewModel.AvailableAcademicYearTermLK Where x.ID = DiaryViewModelGroup.AcademicYearTerm).FirstOrDefault
              }
              Me.m_DiaryTermSummaryViewModelList.Add(DiaryTermSummaryVmTarget)
            End If
          Else
            ' Unlinked plans collect every session into a single summary whose AcademicYearTerm is
            ' Nothing.
            DiaryTermSummaryVmTarget = Me.m_DiaryTermSummaryViewModelList.FirstOrDefault

            If DiaryTermSummaryVmTarget Is Nothing Then
              DiaryTermSummaryVmTarget = New DiaryTermSummaryViewModel With {
                .ActivityPlanYear = Me,
                .AcademicYearTerm = Nothing
              }
              Me.m_DiaryTermSummaryViewModelList.Add(DiaryTermSummaryVmTarget)
            End If
          End If

          ' Add dates from this diary viewmodel group
          If DiaryViewModelGroup.StartDateTime IsNot Nothing Then
            ' Sessions arrive in ascending start order, so the first dated session fixes FromDate
            ' and LastDate keeps the latest start seen.
            If DiaryTermSummaryVmTarget.FromDate = Nothing Then
              DiaryTermSummaryVmTarget.FromDate = DiaryViewModelGroup.StartDateTime
            End If
            If DiaryTermSummaryVmTarget.LastDate = Nothing OrElse DiaryTermSummaryVmTarget.LastDate < DiaryViewModelGroup.StartDateTime Then
              DiaryTermSummaryVmTarget.LastDate = DiaryViewModelGroup.StartDateTime
            End If
          End If

          ' Count how many diary variations and adhoc payment diary items we have
          Dim TeachersHash As String = ""
          ' TeachersHash is only compared for equality between consecutive sessions. It joins
          ' owner with contract, or with adhoc payment when there is no contract, and
          ' ItemTeacherNameList collects the display labels.
          Dim ItemTeacherNameList As New List(Of String)
          If Me.ActivityPlanViewModel.VenueID Is Nothing Then
            TeachersHash &= DiaryViewModelGroup.Owner.ToString
            If DiaryViewModelGroup.PaymentType = "C" AndAlso DiaryViewModelGroup.TeacherContract IsNot Nothing Then
              TeachersHash &= DiaryViewModelGroup.TeacherContract.ToString
            Else
              TeachersHash &= DiaryViewModelGroup.AdhocPayment.ToString
            End If

            ' Label form is "- name @ rate" for adhoc payment, or "- name (description)" for a
            ' contract, with "*" added after a primary contract's description; an empty
            ' description adds nothing.
            Dim TeacherShortName As String = "- " & DiaryViewModelGroup.OwnerName
            If DiaryViewModelGroup.PaymentType = "A" Then
              TeacherShortName &= " @ " & DiaryViewModelGroup.AdhocPayment_Formatted
            Else
              If DiaryViewModelGroup.TeacherContract_PrimaryContract = True Then
                If Not String.IsNullOrEmpty(DiaryViewModelGroup.TeacherContract_TeacherContractDsc) Then
                  TeacherShortName &= " (" & DiaryViewModelGroup.TeacherContract_TeacherContractDsc & "*)"
                End If
              Else
                If Not String.IsNullOrEmpty(DiaryViewModelGroup.TeacherContract_TeacherContractDsc) Then
                  TeacherShortName &= " (" & DiaryViewModelGroup.TeacherContract_TeacherContractDsc & ")"
                End If
              End If
            End If
            ItemTeacherNameList.Add(TeacherShortName)
          Else
            ' Each child teacher diary that is neither ToBeDeleted nor a make-up adds to the hash
            ' and the labels, so a venue session with two teachers yields two labels.
            If DiaryViewModelGroup.ChildTeacherDiaryViewModelList IsNot Nothing Then
              For Each ChildTeacherDiary In (From x In DiaryViewModelGroup.ChildTeacherDiaryViewModelList Where x.ObjectState <> ObjectStateEnum.ToBeDeleted AndAlso x.MakeUp = False)
                TeachersHash &= ChildTeacherDiary.Owner.ToString
                If ChildTeacherDiary.PaymentType = "C" AndAlso ChildTeacherDiary.TeacherContract IsNot Nothing Then
                  TeachersHash &= ChildTeacherDiary.TeacherContract.ToString
                Else
                  TeachersHash &= String.Format("{0:c}", ChildTeacherDiary.AdhocPayment)
                End If

                Dim TeacherShortName As String = " " & ChildTeacherDiary.OwnerName
                If ChildTeacherDiary.PaymentType = "A" Then
                  TeacherShortName &= " @ " & ChildTeacherDiary.AdhocPayment_Formatted
                Else
                  If ChildTeacherDiary.TeacherContract_PrimaryContract = True Then
                    If Not String.IsNullOrEmpty(ChildTeacherDiary.TeacherContract_TeacherContractDsc) Then
                      TeacherShortName &= " (" & ChildTeacherDiary.TeacherContract_TeacherContractDsc & "*)"
                    End If
                  Else
                    If Not String.IsNullOrEmpty(ChildTeacherDiary.TeacherContract_TeacherContractDsc) Then
                      TeacherShortName &= " (" & ChildTeacherDiary.TeacherContract_TeacherContractDsc & ")"
                    End If
                  End If
                End If
                ItemTeacherNameList.Add(TeacherShortName)

              Next
            End If
          End If

          ' Only the latest variation of this summary is compared, so a pattern A, B, A produces
          ' three variations rather than two.
          Dim DiaryVariationVm As DiaryVariationViewModel = DiaryTermSummaryVmTarget.DiaryVariationViewModelList.LastOrDefault

          If DiaryVariationVm IsNot Nothing Then
            If DiaryVariationVm.Duration <> DiaryViewModelGroup.Duration OrElse
              DiaryVariationVm.DayOfWeek <> DiaryViewModelGroup.DayOfWeek OrElse
              DiaryVariationVm.StartTime <> DiaryViewModelGroup.StartTime OrElse
              DiaryVariationVm.TeachersHash <> TeachersHash Then
              ' If the duration, day of week, start time or teachers vary then we need to start a new variation
              DiaryVariationVm = Nothing
            End If
          End If

          ' Labels are joined with " & " so a shared session shows all its teachers in one string.
          If DiaryVariationVm Is Nothing Then
            ' If we need to start a new variation

            Dim TeacherNames As String = ""
            For Each TeacherName In ItemTeacherNameList
              If TeacherNames <> "" Then
                TeacherNames &= " & "
              End If
              TeacherNames &= TeacherName
            Next

            DiaryVariationVm = New DiaryVariationViewModel With {
              .Duration = DiaryViewModelGroup.Duration,
              .Sessions = 0,
              .TeachersHash = TeachersHash,
              .TeacherNames = TeacherNames
            }
            ' The variation's StartDateTime is that of its first session, when that session has a
            ' date.
            If DiaryViewModelGroup.StartDateTime IsNot Nothing Then
              DiaryVariationVm.StartDateTime = DiaryViewModelGroup.StartDateTime
            End If

            DiaryTermSummaryVmTarget.DiaryVariationViewModelList.Add(DiaryVariationVm)
          End If


          ' Every session counts in Sessions, whatever its outcome.
          DiaryVariationVm.Sessions += 1

          ' No TaskResult means unconfirmed. It also counts as missing unless it starts at least
          ' one day from now; for example, at Monday 10:00 a Tuesday 10:00 session is skipped but
          ' a Tuesday 09:00 one is counted. An undated session is always counted missing.
          If DiaryViewModelGroup.TaskResult Is Nothing Then
            ' This session hasn't expired yet 
            DiaryVariationVm.UnconfimedSessions += 1
            If DiaryViewModelGroup.StartDateTime IsNot Nothing Then
              If DiaryViewModelGroup.StartDateTime >= System.DateTime.Now.AddDays(1) Then
                ' Not counted as a missing confirmation because the confirmation should not be done until the session is complete
                Continue For
              End If
            End If
            DiaryVariationVm.MissingConfirmation += 1
          Else
            ' Delivered sessions count directly. A session needing a make-up that was made up
            ' takes the outcome of its make-up record instead.
            If DiaryViewModelGroup.TaskResult_MarkAsDelivered = True Then
              DiaryVariationVm.DeliveredSessions += 1
            ElseIf DiaryViewModelGroup.TaskResult_MakeupRequired = True AndAlso DiaryViewModelGroup.MadeUp = True Then
              ' If this session was later made up
              ' We check the make up here because the make up diary records are not included in the DiaryTermSummary list...

              ' Find the matching make up record
              Dim MatchingMakeUpRecord = (From x In Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.VmFilteredList Where x.MakeUp = True AndAlso x.ActivityPlanYear = Me.ActivityPlanYear AndAlso x.OriginalDiaryID = DiaryViewModelGroup.ID).FirstOrDefault

              ' If no matching make-up record is found, the session adds only to Sessions and to
              ' no outcome count.
              If MatchingMakeUpRecord IsNot Nothing Then
                If MatchingMakeUpRecord.TaskResult Is Nothing Then
                  ' This session hasn't expired yet 
                  DiaryVariationVm.UnconfimedSessions += 1
                  If MatchingMakeUpRecord.StartDateTime IsNot Nothing Then
                    If MatchingMakeUpRecord.StartDateTime >= System.DateTime.Now.AddDays(1) Then
                      ' Not counted as a missing confirmation because the confirmation should not be done until the session is complete
                      Continue For
                    End If
                  End If
                  DiaryVariationVm.MissingConfirmation += 1
                ElseIf MatchingMakeUpRecord.TaskResult_MarkAsDelivered = True Then
                  DiaryVariationVm.DeliveredSessions += 1
                Else
                  DiaryVariationVm.NonDeliveredSessions += 1
                End If
              End If
            Else
              ' Any other result counts as non-delivered, including one that needs a make-up not
              ' yet made up.
              DiaryVariationVm.NonDeliveredSessions += 1
            End If
          End If

        Next

        ' Without a previous selection, the default rule picks one. An unlinked previous summary
        ' maps to the single new summary. A term-linked one is matched by term and becomes Nothing
        ' if that term has no sessions now.
        If PreviousSelectedDiaryTermSummaryViewModel Is Nothing Then
          Me.SelectDiaryTermSummaryViewModel()
        Else
          If PreviousSelectedDiaryTermSummaryViewModel.AcademicYearTerm Is Nothing Then
            Me.SelectedDiaryTermSummaryViewModel = Me.DiaryTermSummaryViewModelList.FirstOrDefault
          Else
            Me.SelectedDiaryTermSummaryViewModel = Me.DiaryTermSummaryViewModelList.Where(Function(x) x.AcademicYearTerm = PreviousSelectedDiaryTermSummaryViewModel.AcademicYearTerm).FirstOrDefault
          End If
        End If


        ' Cleared only after selection, so property-change handlers triggered by the new selection
        ' cannot start a nested rebuild.
        Me.RefreshingDiaryTermSummaryViewModelList = False
      End If
    Else
      ' If we haven't loaded the diary items yet, then we cant provide a list of terms for the academic year...
      Me.m_DiaryTermSummaryViewModelList = Nothing
    End If

    ' Raised on every path, including a skipped nested call and the unloaded case.
    Me.RaisePropertyChanged("DiaryTermSummaryViewModelList")
  End Sub

  ''' <summary>
  ''' Picks a default only when nothing is selected and a list exists: the earliest-starting summary
  ''' whose LastDate is still after now, otherwise the latest-starting one. If a selection already
  ''' exists, it only re-announces it.
  ''' </summary>
  Public Sub SelectDiaryTermSummaryViewModel()
    If Me.SelectedDiaryTermSummaryViewModel Is Nothing AndAlso Me.DiaryTermSummaryViewModelList IsNot Nothing Then
      Dim vm As DiaryTermSummaryViewModel = (Me.DiaryTermSummaryViewModelList.OrderBy(Function(x) x.FromDate).Where(Function(x) x.LastDate > System.DateTime.Now).FirstOrDefault)
      If vm Is Nothing Then
        ' Reached when every summary has already ended, so the most recent term is shown.
        vm = Me.DiaryTermSummaryViewModelList.OrderBy(Function(x) x.FromDate).LastOrDefault
      End If
      Me.SelectedDiaryTermSummaryViewModel = vm
    Else
      Me.RaisePropertyChanged("SelectedDiaryTermSummaryViewModel")
    End If
  End Sub

End Class
