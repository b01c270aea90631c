' Exposes the server's Diary actions as async calls on the inherited proxy. Each method formats
' its arguments into a name=value query string joined with ampersands. It then passes that string
' and a route to GetModelListAsync, or to GetModelAsync in one case, and awaits the reply with
' ConfigureAwait(False) so the continuation does not resume on the caller's captured context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    Public Async Function SelectAnnualTeacherStatsAsync(ByVal Owner As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectAnnualTeacherStatsModel))
        ' Guids interpolate in their default hyphenated 32-digit form, so each value is sent
        ' exactly as Guid.ToString() renders it.
        Dim Arguments As String = $"Owner={Owner}&AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of Diary_SelectAnnualTeacherStatsModel)("Diary/SelectAnnualTeacherStats", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function SendRegisterNotificationsAsync() As Task(Of ServerModelListReplyContext(Of Diary_SendRegisterNotificationsModel))
        ' The argument string is empty, so only the route picks the action, yet the reply is still
        ' read as a model list.
        Dim Arguments As String = $""
        Return Await GetModelListAsync(Of Diary_SendRegisterNotificationsModel)("Diary/SendRegisterNotifications", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function UpdatePupilOffsetAsync(ByVal DiaryID As Guid, ByVal PupilOffset As Integer) As Task(Of ServerModelListReplyContext(Of Diary_UpdatePupilOffsetModel))
        Dim Arguments As String = $"DiaryID={DiaryID}&PupilOffset={PupilOffset}"
        Return Await GetModelListAsync(Of Diary_UpdatePupilOffsetModel)("Diary/UpdatePupilOffset", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function UpdateTaskResultAsync(ByVal DiaryID As Guid, ByVal TaskResult As Guid) As Task(Of ServerModelListReplyContext(Of Diary_UpdateTaskResultModel))
        Dim Arguments As String = $"DiaryID={DiaryID}&TaskResult={TaskResult}"
        Return Await GetModelListAsync(Of Diary_UpdateTaskResultModel)("Diary/UpdateTaskResult", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' Booleans interpolate as True or False, so a call with every default sends
        ' IncludeArchive=False&Offset=0&Take=10000.
        Dim Arguments As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelList", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelAsync(ByVal DiaryID As Guid) As Task(Of ServerModelReplyContext(Of DiaryModel))
        Dim Arguments As String = $"DiaryID={DiaryID}"
        ' This is the only call that uses the bare route Diary and GetModelAsync. It returns a
        ' single-model reply context rather than a list.
        Return Await GetModelAsync(Of DiaryModel)("Diary", Arguments).ConfigureAwait(False)
    End Function

    Public Async Function GetDiaryModelListByAcademicYearAsync(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim Arguments As String = $"AcademicYear={AcademicYear}"
        Return Await GetModelListAsync(Of DiaryModel)("Diary/GetDiaryModelListByAcademicYear", Arguments).ConfigureAwait(False)
    End Function

End Class
