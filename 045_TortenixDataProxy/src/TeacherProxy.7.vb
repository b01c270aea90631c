' Four asynchronous lookups return lists of LKTeacherModel rows that match one Guid column: Area,
' Faculty, LineManager or TeacherContract. Each one checks the local table with
' ValidateLocalTable, picks the table name from the UseMasterDatabase flag, and builds its SQL.
' That SQL is the base query from LookupSQL plus a where clause and the sort order from
' GetLookupListSortOrder. The command runs on the shared LocalDatabaseConnection, and ReadLookup
' turns each row into a model. Failures come back inside the reply context through GetErrorContext
' instead of being thrown, so callers must check Success.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Reflection

Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns teacher lookup rows whose Area equals the given Guid and that are not marked
    ''' deleted; UseMasterDatabase switches both the base query and the deleted filter to the Master
    ''' table.
    ''' </summary>
    Public Async Function TeacherLookupByAreaAsync(ByVal Area As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        ' Validation must pass before any SQL is built; on failure the reply takes over that error
        ' context, and no rows are read.
        Dim LoadReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not LoadReply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LoadReply.ErrorContext
            Return ReplyContext
        End If

        Dim TableName As String = "tblTeacher"
        ' Gives tblTeacher normally, or tblTeacherMaster when UseMasterDatabase is True. The same
        ' flag goes to LookupSQL, so the RecordDeleted qualifier names the table chosen for this
        ' call.
        If UseMasterDatabase Then TableName &= "Master"

        Dim SearchCriteria As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder()
        ' An empty sort order falls back to DateStarted. Whatever is returned is appended as is,
        ' so it must carry its own "order by" keywords.
        If SortOrder = "" Then SortOrder = "order by DateStarted"

        SearchCriteria = Me.LookupSQL(UseMasterDatabase)
        ' The {0} placeholder sits inside single quotes. String.Format below fills it with the
        ' Guid's default 36-character hyphenated text, so the column is compared as text.
        SearchCriteria &= " where Area = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using sqlcmd As New SqliteCommand(String.Format(SearchCriteria, Area), LocalDatabaseConnection)
            Try
                sqlcmd.CommandType = CommandType.Text
                ' ReadLookup maps rows in the order the reader returns them, so the list keeps the
                ' SQL sort order.
                Using sqlreader As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync
                    Do While sqlreader.Read

                        ReplyContext.ModelList.Add(ReadLookup(sqlreader))
                    Loop
                End Using
                ' Success is not set on this path, so it keeps the value the reply context had
                ' when it was constructed.
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ' Any exception from executing or reading lands here, and rows already added
                ' before the failure stay in ModelList. The error is tagged with the current
                ' method's signature.
                ReplyContext.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' The command's details are attached to the error so the failing query text can be
                ' seen alongside the exception.
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                Return ReplyContext
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Same flow as the Area lookup, but it filters on Faculty; the fallback sort is still
    ''' DateStarted.
    ''' </summary>
    Public Async Function TeacherLookupByFacultyAsync(ByVal Faculty As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        Dim LoadReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not LoadReply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LoadReply.ErrorContext
            Return ReplyContext
        End If

        Dim TableName As String = "tblTeacher"
        If UseMasterDatabase Then TableName &= "Master"

        Dim SearchCriteria As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by DateStarted"

        SearchCriteria = Me.LookupSQL(UseMasterDatabase)
        ' Only the filtered column differs from the other lookups; the deleted filter and sort
        ' order are built the same way.
        SearchCriteria &= " where Faculty = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using sqlcmd As New SqliteCommand(String.Format(SearchCriteria, Faculty), LocalDatabaseConnection)
            Try
                sqlcmd.CommandType = CommandType.Text
                Using sqlreader As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync
                    Do While sqlreader.Read

                        ReplyContext.ModelList.Add(ReadLookup(sqlreader))
                    Loop
                End Using
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' The attached command description shows the Faculty Guid as it was formatted into
                ' the query text.
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                Return ReplyContext
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Returns non-deleted teacher lookups whose LineManager column equals the given Guid, using
    ''' the same validation, table choice and error handling as the other lookups.
    ''' </summary>
    Public Async Function TeacherLookupByLineManagerAsync(ByVal LineManager As Guid,
                                                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        Dim LoadReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not LoadReply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LoadReply.ErrorContext
            Return ReplyContext
        End If

        Dim TableName As String = "tblTeacher"
        If UseMasterDatabase Then TableName &= "Master"

        Dim SearchCriteria As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by DateStarted"

        SearchCriteria = Me.LookupSQL(UseMasterDatabase)
        ' With UseMasterDatabase set, this yields a clause such as "where LineManager = '…' and
        ' tblTeacherMaster.RecordDeleted=0 order by DateStarted".
        SearchCriteria &= " where LineManager = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using sqlcmd As New SqliteCommand(String.Format(SearchCriteria, LineManager), LocalDatabaseConnection)
            Try
                sqlcmd.CommandType = CommandType.Text
                Using sqlreader As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync
                    Do While sqlreader.Read
                        ReplyContext.ModelList.Add(ReadLookup(sqlreader))
                    Loop
                End Using
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' When the failure is in ValidateLocalTable, none of this runs, because that path
                ' returns earlier with the validation error.
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                Return ReplyContext
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns non-deleted teacher lookups whose TeacherContract column equals the given Guid, in
    ''' the sort order shared by all four lookups.
    ''' </summary>
    Public Async Function TeacherLookupByTeacherContractAsync(ByVal TeacherContract As Guid,
                                                Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTeacherModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKTeacherModel)
        Dim LoadReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not LoadReply.Success Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LoadReply.ErrorContext
            Return ReplyContext
        End If

        Dim TableName As String = "tblTeacher"
        If UseMasterDatabase Then TableName &= "Master"

        Dim SearchCriteria As String = ""
        Dim SortOrder As String = Me.GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by DateStarted"

        SearchCriteria = Me.LookupSQL(UseMasterDatabase)
        ' TeacherContract is compared as quoted Guid text, in the same way as the other three
        ' filter columns.
        SearchCriteria &= " where TeacherContract = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder

        Using sqlcmd As New SqliteCommand(String.Format(SearchCriteria, TeacherContract), LocalDatabaseConnection)
            Try
                sqlcmd.CommandType = CommandType.Text
                Using sqlreader As SqliteDataReader = Await sqlcmd.ExecuteReaderAsync
                    Do While sqlreader.Read
                        ReplyContext.ModelList.Add(ReadLookup(sqlreader))
                    Loop
                End Using
                Return ReplyContext
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' The reply returned here has Success False and any rows read before the
                ' exception, so callers should not treat ModelList as complete.
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                Return ReplyContext
            End Try
        End Using
    End Function

End Class
