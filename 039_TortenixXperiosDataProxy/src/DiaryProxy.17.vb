' Provides the diary lookup and venue-date queries for this proxy. Each DiaryLookupBy method puts
' one Guid column into a filter string and passes it to DiaryLookupAsync. The column name is
' prefixed with the table chosen by UseMasterDatabase. SelectByVenueAndDateAsync instead sends a
' URL and query string to GetModelListAsync.
Imports System.Net.Http
Imports System.Net.Http.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
  Inherits TortenixBaseProxy

  Public Async Function DiaryLookupByConsultationEventSessionAsync(ConsultationEventSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

    ' The column is prefixed with tblDiaryMaster when UseMasterDatabase is set, else tblDiary, and
    ' every lookup below makes the same choice.
    Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
    ' The Guid goes in as its default 36-character hyphenated form inside single quotes, giving a
    ' filter like tblDiary.ConsultationEventSession = 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
    Return Await DiaryLookupAsync(String.Format("{0}.ConsultationEventSession = '{1}'", TableName, ConsultationEventSession))

  End Function

  Public Async Function DiaryLookupByOriginalDiaryIDAsync(OriginalDiaryID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

    Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
    Return Await DiaryLookupAsync(String.Format("{0}.OriginalDiaryID = '{1}'", TableName, OriginalDiaryID))

  End Function

  Public Async Function DiaryLookupByEventDelegateAsync(EventDelegate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

    Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
    Return Await DiaryLookupAsync(String.Format("{0}.EventDelegate = '{1}'", TableName, EventDelegate))

  End Function

  Public Async Function SelectByVenueAndDateAsync(ByVal VenueID As Guid, ByVal AsAtDate As DateTime) As Task(Of ServerModelListReplyContext(Of Diary_SelectByVenueAndDateModel))

    Dim URL As String = "Diary/SelectByVenueAndDate"
    ' ToUniversalTime treats Unspecified-kind values as local time. The quoted separators keep the
    ' yyyy-MM-ddTHH:mm:ss.fffZ layout, with milliseconds, the same under any culture.
    Dim CriteriaString As String = String.Format("VenueID={0}&AsAtDate={1}", VenueID, AsAtDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

    ' ConfigureAwait(False) lets the continuation run without the caller's synchronization
    ' context, unlike the lookups in this file.
    Return Await GetModelListAsync(Of Diary_SelectByVenueAndDateModel)(URL, CriteriaString).ConfigureAwait(False)

  End Function

  Public Async Function DiaryLookupByGroupMemberIDAsync(GroupMemberID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

    Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
    Return Await DiaryLookupAsync(String.Format("{0}.GroupMemberID = '{1}'", TableName, GroupMemberID))

  End Function

  Public Async Function DiaryLookupByRegisterKeyAsync(RegisterKey As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

    Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
    Return Await DiaryLookupAsync(String.Format("{0}.RegisterKey = '{1}'", TableName, RegisterKey))

  End Function

  Public Async Function DiaryLookupBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

    Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
    ' SchoolID follows the same quoted-Guid filter pattern on the chosen diary table.
    Return Await DiaryLookupAsync(String.Format("{0}.SchoolID = '{1}'", TableName, SchoolID))

  End Function

End Class
