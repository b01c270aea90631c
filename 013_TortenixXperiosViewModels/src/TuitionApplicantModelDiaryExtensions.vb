Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' What a tuition application's record loads for its diary (TuitionApplicantViewModel.LoadDiaryAsync).
''' </summary>
Public Module TuitionApplicantModelDiaryExtensions

    ''' <summary>
    ''' Loads the events for the application's diary: the plan year's diary entries, read through
    ''' 039's DiaryProxy into the record's Diary_DiaryEventList. A record not held loads nothing.
    ''' </summary>
    <Extension>
    Public Async Function Diary_DiaryEvent_DiaryViewed_LoadDiaryEventsInDiaryAsync(Model As TuitionApplicantModel, ActivityPlanYear As Guid) As Task(Of ServerReplyContext)
        If Model Is Nothing Then Return New ServerReplyContext
        Using Proxy As New DiaryProxy
            Dim Reply = Await Proxy.DiaryLookupByActivityPlanYearAsync(ActivityPlanYear)
            If Reply.Success Then Model.Diary_DiaryEventList = Reply.ModelList.ToList
            Return Reply.ToServerReplyContext
        End Using
    End Function

End Module
