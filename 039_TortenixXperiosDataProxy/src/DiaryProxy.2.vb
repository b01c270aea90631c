' Adds diary queries to the proxy: three lookups build a WHERE clause against tblDiary or
' tblDiaryMaster, chosen by UseMasterDatabase, and pass it to DiaryLookupAsync, and one call posts
' an academic-year change to the server. GetCurrentSessionNoAsync instead queries SQLite directly.
' It opens one DatabaseConnection and runs up to two commands on it in turn, the second only when
' the first finds no session. Database errors come back inside the reply object instead of being
' thrown.
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

#Region "Diary Lookups"
    Async Function DiaryLookupByContactCategoryActivityPlanYearAsync(ByVal ContactCategory As Integer, ByVal ActivityPlanYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

        ' The table name prefixes each column so the criteria match whichever table the lookup
        ' reads.
        Dim TableName As String = If(UseMasterDatabase = True, "tblDiaryMaster", "tblDiary")
        ' Both values are embedded as quoted literals, so ContactCategory 3 gives
        ' "tblDiary.ContactCategory = '3' And tblDiary.ActivityPlanYear = '<guid>'".
        Dim WhereCriteria As String = String.Format("{0}.ContactCategory = '{1}' And {0}.ActivityPlanYear = '{2}'", TableName, ContactCategory, ActivityPlanYear)
        Return Await Me.DiaryLookupAsync(WhereCriteria)

    End Function

    Async Function DiaryLookupByOwnerAsync(ByVal Owner As Guid) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

        Dim TableName As String = If(UseMasterDatabase = True, "tblDiaryMaster", "tblDiary")
        Dim WhereCriteria As String = String.Format("{0}.Owner = '{1}'", TableName, Owner)
        Return Await Me.DiaryLookupAsync(WhereCriteria)

    End Function
    Async Function DiaryLookupByOwnerStartDateTimeAsync(ByVal Owner As Guid, ByVal StartDateTime As DateTime) As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))

        Dim TableName As String = If(UseMasterDatabase = True, "tblDiaryMaster", "tblDiary")
        ' Invariant culture keeps the separators and digits of the date literal the same whatever
        ' the thread culture.
        Dim WhereCriteria As String = String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}.Owner = '{1}' And {0}.StartDateTime = '{2:yyyy-MM-dd HH:mm:ss.fff}'", TableName, Owner, StartDateTime)
        Return Await Me.DiaryLookupAsync(WhereCriteria)

    End Function

    Async Function ProcessAcademicYearDetailsChangedAsync(ByVal AcademicYear As Guid) As Task(Of ServerReplyContext)

        ' The Guid is sent in its default hyphenated text form.
        Dim Parameters As String = String.Format("&AcademicYear={0}", AcademicYear.ToString)
        Return Await Me.PostAsync("Diary/ProcessAcademicYearDetailsChanged", Parameters)

    End Function
#End Region
#Region "Diary Utiliy Functions"
    Async Function GetVirtualSessionRoomId(ByVal DelegateDiaryID As Guid) As Task(Of ServerObjectReplyContext(Of Guid))

        ' Completes at once with a newly constructed reply and does not use DelegateDiaryID.
        Return Await Task.FromResult(New ServerObjectReplyContext(Of Guid)())

    End Function

    Async Function GetCurrentSessionNoAsync(ByVal ActivityPlanYear As Guid, ByVal AsAtDate As DateTime) As Task(Of ServerObjectReplyContext(Of Integer))

        Dim ServerReply As New ServerObjectReplyContext(Of Integer)
        Dim SessionNo As Integer = 0

        Dim SQL As String = ""
        ' Finds the most recent session that started before AsAtDate. AsAtDate is bound as
        ' date-only text, so the cutoff is the start of that day.
        SQL = "select sessionNo from tblDiary where ActivityPlanYear=@ActivityPlanYear and StartDateTime<@AsAtDate order by StartDateTime desc limit 1"
        Using DB As New DatabaseConnection
            Using PollsCMD As SqliteCommand = New SqliteCommand(SQL, DB.Connection)
                Try

                    PollsCMD.CommandType = CommandType.Text
                    PollsCMD.Parameters.AddWithValue("@ActivityPlanYear", ActivityPlanYear.ToString())
                    PollsCMD.Parameters.AddWithValue("@AsAtDate", String.Format("{0:yyyy-MM-dd}", AsAtDate))
                    Using Reader As SqliteDataReader = Await PollsCMD.ExecuteReaderAsync()
                        ' With limit 1 this loop runs at most once. If there is no row, SessionNo
                        ' stays 0.
                        While Reader.Read
                            SessionNo = CType(Reader("SessionNo"), Integer)
                        End While
                    End Using

                Catch ex As Exception
                    ' Any failure returns at once and attaches a description of the failing
                    ' command for diagnosis.
                    ServerReply.Success = False
                    ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(PollsCMD)
                    Return ServerReply
                End Try
            End Using
            ' A result of 0 means no earlier session was found, for example when AsAtDate falls
            ' before every session. The query then falls back to the latest session of the plan
            ' year overall.
            If SessionNo = 0 Then
                SQL = "select sessionNo from tblDiary where ActivityPlanYear=@ActivityPlanYear order by StartDateTime desc limit 1"
                Using PollsCMD As SqliteCommand = New SqliteCommand(SQL, DB.Connection)
                    Try

                        PollsCMD.CommandType = CommandType.Text
                        PollsCMD.Parameters.AddWithValue("@ActivityPlanYear", ActivityPlanYear.ToString())
                        Using Reader As SqliteDataReader = Await PollsCMD.ExecuteReaderAsync()
                            While Reader.Read
                                SessionNo = CType(Reader("SessionNo"), Integer)
                            End While
                        End Using

                    Catch ex As Exception
                        ServerReply.Success = False
                        ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                        ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(PollsCMD)
                        Return ServerReply
                    End Try
                End Using
            End If
            ' The result is still 0 when the plan year has no diary rows at all.
            ServerReply.ReplyObject = SessionNo
        End Using
        Return ServerReply
    End Function


#End Region
End Class
