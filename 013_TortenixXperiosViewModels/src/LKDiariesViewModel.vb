Imports Tortenix.Xperios.Models

''' <summary>
''' The diary of a tuition application's plan year as its draw calendar reads it
''' (TuitionApplicantViewModel.LoadDiaryAsync): one LKDiariesModel per entry.
''' </summary>
Public Class LKDiariesViewModel

    Private ReadOnly Owner As TuitionApplicantViewModel

    Public Sub New(Owner As TuitionApplicantViewModel)
        Me.Owner = Owner
    End Sub

    Public Property LKDiariesModelList As New List(Of LKDiariesModel)

    ''' <summary>
    ''' Loads the plan year's diary into the application's diary list (EnsureTeacherDiaryIsLoaded)
    ''' and keeps as rows the diary events its record holds (Diary_DiaryEventList) that the
    ''' request's filter passes, marked selected as it asks.
    ''' </summary>
    Public Async Function LoadLKDiariesAsync(Request As LoadLKViewModelRequest(Of LKDiariesModel)) As Task(Of LoadLKViewModelReply)
        Dim Reply = Await Owner.EnsureTeacherDiaryIsLoaded(Owner.ActivityPlanYear)
        If Not Reply.Success Then Return New LoadLKViewModelReply With {.ServerResponse = Reply}

        Dim Rows = If(Owner.TuitionApplicantModel?.Diary_DiaryEventList, New List(Of LKDiaryModel)).Select(
            Function(d) New LKDiariesModel With {.ActivityPlanYear = If(d.ActivityPlanYear, Guid.Empty),
                                                 .EventDay = If(d.StartDateTime, Date.MinValue).Date,
                                                 .CalendarTypeFlag = d.DiaryEntryType = DiaryModel.DiaryEntryTypeEnum.ScheduledTuitionApplicant,
                                                 .IsSelected = Request.SetIsSelected})
        LKDiariesModelList = If(Request.FilterFunc Is Nothing, Rows, Rows.Where(Request.FilterFunc)).ToList
        Return New LoadLKViewModelReply With {.ServerResponse = New ServerReplyContext(ServerReplyMessage.Class_ActionSuccessful)}
    End Function

End Class
