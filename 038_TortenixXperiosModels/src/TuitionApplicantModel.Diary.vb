Imports System.Runtime.Serialization

' The application's diary as its screen draws it (013 TuitionApplicantViewModel.LoadDiaryAsync);
' held in memory only, never stored or sent.
Partial Public Class TuitionApplicantModel

    ''' <summary>
    ''' The diary entries of the application's plan year (Diary_DiaryEvent_DiaryViewed_LoadDiaryEventsInDiaryAsync, 013).
    ''' </summary>
    <IgnoreDataMember, System.Text.Json.Serialization.JsonIgnore>
    Public Property Diary_DiaryEventList As New List(Of LKDiaryModel)

    ''' <summary>
    ''' The draw calendar: the working session of each day the plan's diary is drawn on.
    ''' </summary>
    <IgnoreDataMember, System.Text.Json.Serialization.JsonIgnore>
    Public Property Diary_ActivityPlanN_Calendar_List As New List(Of CalendarModel)

End Class
