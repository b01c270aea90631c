' Builds diary lookups keyed on one column or on a set of columns. Each method forms a filter
' expression that names tblDiaryMaster when UseMasterDatabase is set and tblDiary otherwise. It
' then awaits DiaryLookupAsync with that text and returns its reply unchanged. Values are written
' into the text as quoted literals, joined by And when there are several.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.Core

Partial Public Class DiaryProxy
    Inherits Global.Tortenix.Xperios.DataProxy.TortenixBaseProxy

#Region "Lookup"

    ''' <summary>
    ''' The table prefix is read from UseMasterDatabase on every call, so changing it between calls
    ''' switches the table that later lookups filter on.
    ''' </summary>
    Public Async Function DiaryLookupByTaskResultAsync(TaskResult As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Return Await DiaryLookupAsync($"{If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")}.TaskResult = '{TaskResult}'")
    End Function

    Public Async Function DiaryLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Return Await DiaryLookupAsync($"{If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")}.TeacherID = '{TeacherID}'")
    End Function

    Public Async Function DiaryLookupByTeacherContractAsync(TeacherContract As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Return Await DiaryLookupAsync($"{If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")}.TeacherContract = '{TeacherContract}'")
    End Function

    Public Async Function DiaryLookupByTuitionApplicantAsync(TuitionApplicant As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Return Await DiaryLookupAsync($"{If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")}.TuitionApplicant = '{TuitionApplicant}'")
    End Function

    Public Async Function DiaryLookupByVenueRoomAsync(VenueRoom As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Return Await DiaryLookupAsync($"{If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")}.VenueRoom = '{VenueRoom}'")
    End Function

    ''' <summary>
    ''' Matches on all seven columns at once. Every value is quoted, the integers included.
    ''' </summary>
    Public Async Function DiaryLookupByContactCategoryCreditProcessedOwnerActivityPlanYearSessionNoStartDateTimeRegisterKeyAsync(ContactCategory As Int32, CreditProcessed As Date, Owner As Guid, ActivityPlanYear As Guid, SessionNo As Int32, StartDateTime As Date, RegisterKey As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
        ' InvariantCulture fixes the separators and digits of the date pattern. A time of 15:30:00
        ' with 250 ms gives a time part of 15:30:00.250, so a stored value whose milliseconds
        ' differ will not match the equality.
        Return Await DiaryLookupAsync(String.Format(System.Globalization.CultureInfo.InvariantCulture,
                                      TableName & ".ContactCategory = '{0}' And " &
                                      TableName & ".CreditProcessed = '{1:yyyy-MM-dd HH:mm:ss.fff}' And " &
                                      TableName & ".Owner = '{2}' And " &
                                      TableName & ".ActivityPlanYear = '{3}' And " &
                                      TableName & ".SessionNo = '{4}' And " &
                                      TableName & ".StartDateTime = '{5:yyyy-MM-dd HH:mm:ss.fff}' And " &
                                      TableName & ".RegisterKey = '{6}'",
                                      ContactCategory, CreditProcessed, Owner, ActivityPlanYear, SessionNo, StartDateTime, RegisterKey))
    End Function

    Public Async Function DiaryLookupByActivityPlanYearOwnerAsync(ActivityPlanYear As Guid, Owner As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim TableName As String = If(UseMasterDatabase, "tblDiaryMaster", "tblDiary")
        ' Only Guids are formatted here, and their text does not depend on culture, so the current
        ' culture has no effect on the filter.
        Return Await DiaryLookupAsync(String.Format(
                                      TableName & ".ActivityPlanYear = '{0}' And " &
                                      TableName & ".Owner = '{1}'",
                                      ActivityPlanYear, Owner))
    End Function

#End Region

End Class
