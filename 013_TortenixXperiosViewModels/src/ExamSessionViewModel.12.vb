' Runs the exam session's follow-up saves and commands. After the base save succeeds, it saves the
' child collections one at a time: grades, subjects, pupil activities, activity plans, diaries,
' contact ledger and contact activities. It stops at the first failing reply. Commands go to the
' base first, then to the time slot cases, then to the pupil activity collection, then to the
' contact ledger. Every step shares the one reply value, so whatever stopped the chain is what
' gets returned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamSessionViewModel
  Implements IPupilActivityParentViewModel, IActivityServiceViewModel

#Region "Update Support"
  ''' <summary>
  ''' Follow-up saves run only when the base save reports success; a failed base reply is returned
  ''' unchanged.
  ''' </summary>
  Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Threading.Tasks.Task(Of ServerReplyContext)
    Dim retval As ServerReplyContext

    retval = Await MyBase.AfterUpdateProcessUserCodeAsync()
    If retval.Success Then
      'ExamSessionGrades
      If retval.Success AndAlso ExamSessionGradeViewModelCollection IsNot Nothing Then
        ' When grades are no longer requested, every listed grade is marked Deleted so that the
        ' update pass below removes them.
        If Not RequestGrade Then
          For Each itm In ExamSessionGradeViewModelCollection.VmFilteredList.Where(Function(ctx) ctx IsNot Nothing)
            itm.ObjectState = ObjectStateEnum.Deleted
          Next
        End If
        retval = Await ExamSessionGradeViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ValidateAfterList + ObjectStateActionEnum.UpdateAfterValidate + ObjectStateActionEnum.CommitUpdates)
      End If

      'ExamSessionSubjects
      If retval.Success AndAlso ExamSessionSubjectViewModelCollection IsNot Nothing Then
        ' Subjects added in this session are taken out of the list rather than marked Deleted, so
        ' the update pass is given nothing to delete for them.
        If Not RequestSubject AndAlso ExamSessionSubjectViewModelCollection.VmFilteredList.Count > 0 Then
          For Each itm In ExamSessionSubjectViewModelCollection.VmFilteredList
            If itm.ObjectState = ObjectStateEnum.Added Then
              ExamSessionSubjectViewModelCollection.VmList.Remove(itm)
            Else
              itm.ObjectState = ObjectStateEnum.Deleted
            End If
          Next
        End If
        retval = Await ExamSessionSubjectViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ValidateAfterList + ObjectStateActionEnum.UpdateAfterValidate + ObjectStateActionEnum.CommitUpdates)
      End If
      ' Refreshes the current grade's board description after the grade save.
      ExamSessionGradeViewModelCollection.CurrentListViewModel?.RaisePropertyChanged(NameOf(ExamSessionGradeViewModel.ExamBoardGrade_ExamBoardGradeDsc))

      'Pupil Activities
      retval = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ValidateAfterList)
      If Not retval.Success Then Return retval
      retval = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateAfterValidate)
      If Not retval.Success Then Return retval

      If ActivityPlanViewModelCollection IsNot Nothing Then
        retval = Await ActivityPlanViewModelCollection.UpdateActivityPlansAsync()
        If Not retval.Success Then Return retval
        If ActivityPlanViewModelCollection.CurrentListViewModel IsNot Nothing Then
          ' Returns the current plan to view mode once plans have saved.
          ActivityPlanViewModelCollection.CurrentListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
        End If
      End If

      ' Activities are validated again after the plan save, and then diaries are updated.
      retval = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ValidateAfterList)
      If Not retval.Success Then Return retval
      If DiaryViewModelCollection IsNot Nothing Then
        retval = Await DiaryViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateAfterValidate)
        If Not retval.Success Then Return retval
      End If
      ' Contact ledger and contact activities each validate, update and commit in one call.
      retval = Await ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ValidateAfterList + ObjectStateActionEnum.UpdateAfterValidate + ObjectStateActionEnum.CommitUpdates)
      If Not retval.Success Then Return retval
      If ContactActivityViewModelCollection IsNot Nothing Then
        retval = Await ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.ValidateAfterList + ObjectStateActionEnum.UpdateAfterValidate + ObjectStateActionEnum.CommitUpdates)
        If Not retval.Success Then Return retval
      End If
    End If

    Return retval
  End Function
#End Region


#Region "Drop support"
  Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task

    Await MyBase.DropExecuteAsync(DropDetail)

  End Function
#End Region


#Region "Command Support"
  Public Overrides Async Function ProcessCommandAsync(Param As Object) As Threading.Tasks.Task(Of CommandReplyContext)
    Dim retval As CommandReplyContext

    retval = Await MyBase.ProcessCommandAsync(Param)
    ' Commands the base handles never reach the cases below.
    If retval.CommandProcessed Then Return retval

    Select Case CStr(Param)
      Case "AddTimeSlot"
        Dim tslShd As ExamSessionTimeSlotViewModel
        Dim tslDatetime As Date
        Dim MinuteSlot As Integer

        ' The new slot's time is snapped to the nearest five minutes, with seconds set to zero,
        ' only when its minute is not already a multiple of five.
        tslShd = AddExamSessionTimeSlot()

        tslDatetime = tslShd.SlotTime
        If (tslDatetime.Minute Mod 5) <> 0 Then
          ' Minutes 58 and 59 would round up to 60, which Date rejects, so they go to the top of
          ' the next hour instead, e.g. 10:58 becomes 11:00.
          If tslDatetime.Minute > 57 Then
            tslDatetime = New Date(tslDatetime.Year, tslShd.SlotTime.Month, tslDatetime.Day, tslDatetime.Hour, 0, 0).AddHours(1)
          Else
            MinuteSlot = tslDatetime.Minute Mod 5
            ' A remainder of 3 or 4 rounds up and 1 or 2 rounds down, e.g. 13 (remainder 3)
            ' becomes 15 and 12 (remainder 2) becomes 10.
            If MinuteSlot > 2 Then
              tslDatetime = New Date(tslDatetime.Year, tslShd.SlotTime.Month, tslDatetime.Day, tslDatetime.Hour, tslDatetime.Minute + (5 - MinuteSlot), 0)
            Else
              tslDatetime = New Date(tslDatetime.Year, tslShd.SlotTime.Month, tslDatetime.Day, tslDatetime.Hour, tslDatetime.Minute - MinuteSlot, 0)
            End If
          End If
          tslShd.SlotTime = tslDatetime
        End If

        ' Refreshes the slot list without moving the current record, then redraws the toolbar.
        ExamSessionTimeSlotViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.NoSetCurrent)
        ToolbarCoordinator.RefreshToolbarOnce()
        Return New CommandReplyContext(True)
      Case "RemoveTimeSlot"
        ExamSessionTimeSlotViewModelCollection.DeleteCurrent()
        ' Raised after the delete so the edit item's visibility is read again.
        ExamSessionTimeSlotViewModelCollection.RaisePropertyChanged(NameOf(ExamSessionTimeSlotViewModelCollection.EditItemVisible))
        ToolbarCoordinator.RefreshToolbarOnce()
        Return New CommandReplyContext(True)
      Case Else
        ' Other commands try pupil activities first; when one is handled there, the statistics
        ' panel switches to the income chart.
        retval = Await PupilActivityViewModelCollection.ProcessCommandAsync(Param)
        If retval.CommandProcessed Then
          AttendeesStatisticsViewModel.ShowIncomeAnalysisChart = True
          AttendeesStatisticsViewModel.ShowAttendeeAnalysisChart = False
          AttendeesStatisticsViewModel.ShowAttendeeAnalysisBarChart = False
          ToolbarCoordinator.RefreshToolbarOnce()
          Return retval
        End If

        ' The contact ledger's reply is returned whether or not it handled the command.
        retval = Await ContactLedgerViewModelCollection.ProcessCommandAsync(Param)

    End Select

    Return retval

  End Function

#End Region

  Public Overloads Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Dim retval As ServerReplyContext

    ' Stores the ID on the view model, then loads through the overload that takes only the
    ' dependants mask.
    Me.ID = ID
    retval = Await GetItemAsync(IncludeDependantsMask)

    Return retval

  End Function

End Class
