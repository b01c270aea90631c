' Lists diary entries for one calendar month, or lessons for a teacher. Three lookups add a filter
' to the shared lookup SQL, run it on a local SQLite connection and map each row with ReadLookup.
' The two lesson methods instead pass a route and an argument string to GetModelListAsync. The
' lookups catch failures and record them on the reply instead of throwing, so callers must check
' Success.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks

''' <summary>
''' Data proxy for Diary
''' </summary>
Partial Public Class DiaryProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' The month runs from its first day up to, but not including, the first day of the next month.
    ''' For example, Year 2024 and Month 12 give '2024-12-01' to '2025-01-01'. A Month outside 1 to
    ''' 12 makes the DateTime constructor throw before the Try, so that error reaches the caller
    ''' instead of the reply.
    ''' </summary>
    Public Async Function DiaryLookupByOwnerYearMonthAsync(Owner As Guid, Year As Integer, Month As Integer) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim reply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim StartDate As String
        Dim EndDate As String
        StartDate = New DateTime(Year, Month, 1).ToString("yyyy-MM-dd")
        EndDate = New DateTime(Year, Month, 1).AddMonths(1).ToString("yyyy-MM-dd")
        Dim sql = LookupSQL()
        ' String.Format fills the owner and the two dates into the quoted placeholders. Rows with
        ' tblDiary.RecordDeleted set are left out.
        sql = sql & " where Owner = '{0}' and StartDateTime >= '{1}' and StartDateTime < '{2}' and tblDiary.RecordDeleted=0"
        Using cn As New DatabaseConnection
            Using cmd As New SqliteCommand(String.Format(sql, Owner, StartDate, EndDate), cn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While reader.Read
                            ' Rows stay in file order and are added one at a time. If reading
                            ' fails partway, rows already added stay in ModelList even though
                            ' Success is set to False.
                            reply.ModelList.Add(ReadLookup(reader))
                        Loop
                    End Using
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The text of the failing command is attached to the error so the exact query
                    ' can be seen.
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        ' The reply is returned whether or not the query failed.
        Return reply
    End Function

    Public Async Function SelectDisputedLessonsByTeacherAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectDisputedLessonsByTeacherModel))
        Dim args As String = String.Format("ContactID={0}", ContactID)
        ' The argument string and route are handed to the base class unchanged.
        ' ConfigureAwait(False) lets the continuation run without the caller's context.
        Return Await GetModelListAsync(Of Diary_SelectDisputedLessonsByTeacherModel)("Diary/SelectDisputedLessonsByTeacher", args).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same month range and error handling as the owner lookup, but it filters on the GroupID
    ''' column of tblActivityPlan.
    ''' </summary>
    Public Async Function DiaryLookupByGroupIDYearMonthAsync(GroupID As Guid, Year As Integer, Month As Integer) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim reply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim StartDate As String
        Dim EndDate As String
        StartDate = New DateTime(Year, Month, 1).ToString("yyyy-MM-dd")
        EndDate = New DateTime(Year, Month, 1).AddMonths(1).ToString("yyyy-MM-dd")
        Dim sql = LookupSQL()
        sql = sql & " where tblActivityPlan.GroupID = '{0}' and StartDateTime >= '{1}' and StartDateTime < '{2}' and tblDiary.RecordDeleted=0"
        Using cn As New DatabaseConnection
            Using cmd As New SqliteCommand(String.Format(sql, GroupID, StartDate, EndDate), cn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While reader.Read
                            reply.ModelList.Add(ReadLookup(reader))
                        Loop
                    End Using
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Same month range and error handling as the owner lookup, but it filters on the EventID
    ''' column of tblActivityPlan.
    ''' </summary>
    Public Async Function DiaryLookupByEventIDYearMonthAsync(EventID As Guid, Year As Integer, Month As Integer) As Task(Of ServerModelListReplyContext(Of LKDiaryModel))
        Dim reply As New ServerModelListReplyContext(Of LKDiaryModel)
        Dim StartDate As String
        Dim EndDate As String
        StartDate = New DateTime(Year, Month, 1).ToString("yyyy-MM-dd")
        EndDate = New DateTime(Year, Month, 1).AddMonths(1).ToString("yyyy-MM-dd")
        Dim sql = LookupSQL()
        sql = sql & " where tblActivityPlan.EventID = '{0}' and StartDateTime >= '{1}' and StartDateTime < '{2}' and tblDiary.RecordDeleted=0"
        Using cn As New DatabaseConnection
            Using cmd As New SqliteCommand(String.Format(sql, EventID, StartDate, EndDate), cn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text
                    Using reader As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While reader.Read
                            reply.ModelList.Add(ReadLookup(reader))
                        Loop
                    End Using
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return reply
    End Function

    ''' <summary>
    ''' Works like SelectDisputedLessonsByTeacherAsync, but it sends the id as TeacherID to the
    ''' SelectFutureLessonsByTeacher route.
    ''' </summary>
    Public Async Function SelectFutureLessonsByTeacherAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectFutureLessonsByTeacherModel))
        Dim args As String = String.Format("TeacherID={0}", TeacherID)
        Return Await GetModelListAsync(Of Diary_SelectFutureLessonsByTeacherModel)("Diary/SelectFutureLessonsByTeacher", args).ConfigureAwait(False)
    End Function

End Class
