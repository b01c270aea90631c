' Four async lookups read card schedule line rows from the local SQLite database, each filtered by
' a different Guid column, and return them as a list of lookup models. Each method checks the
' target table with ValidateLocalTable first and returns that error unchanged if the check fails,
' before any SQL is built. The query is LookupSQL's text followed by a where clause on the Guid
' and RecordDeleted, then a sort clause. Each row goes through ReadLookup into the reply's
' ModelList. Exceptions are not rethrown: they become an unsuccessful reply carrying the exception
' context and a description of the command.
Imports System
Imports Microsoft.Data.Sqlite
Imports System.Data
Imports System.Reflection
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Partial Public Class CardScheduleLineProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the live rows whose CardTransaction4 equals the given Guid; UseMasterDatabase
    ''' switches both the validation and the table name to the Master variant.
    ''' </summary>
    Public Async Function CardScheduleLineLookupByCardTransaction4Async(CardTransaction4 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        ' The same flag is passed here as is used for the table name below, so the table that is
        ' validated is the one that is queried.
        Dim GlobalResults = ValidateLocalTable(UseMasterDatabase)
        If GlobalResults.Success = False Then
            Reply.Success = False
            Reply.ErrorContext = GlobalResults.ErrorContext
            Return Reply
        End If

        Dim tableName As String = "tblCardScheduleLine"
        ' For example, True gives tblCardScheduleLineMaster, and the RecordDeleted filter below
        ' must name the same table that LookupSQL reads for this flag.
        If UseMasterDatabase = True Then tableName += "Master"

        Dim SQL As String = ""
        Dim lk As String = GetLookupListSortOrder()
        ' In Visual Basic, a Nothing string also compares equal to "", so a missing sort order
        ' falls back to ordering by CardSchedule as well.
        If lk = "" Then lk = "order by CardSchedule"
        SQL = LookupSQL(UseMasterDatabase)
        ' The Guid goes in quoted as text, so a row matches only when its column holds that same
        ' text form of the Guid; rows with a nonzero RecordDeleted are left out.
        SQL += " where CardTransaction4 = '{0}' and " & tableName & ".RecordDeleted=0 " & lk

        Dim Conn As SqliteConnection = LocalDatabase.LocalDatabaseConnection
        ' String.Format fills {0} with the Guid's default hyphenated form, for example
        ' '3f2504e0-4f89-11d3-9a0c-0305e82c3301'. The connection comes from LocalDatabase and is
        ' neither opened nor closed here.
        Using Command = New SqliteCommand(String.Format(SQL, CardTransaction4), Conn)
            Try
                Command.CommandType = CommandType.Text
                Using dReader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                    Do While dReader.Read()
                        ' If no rows match, ModelList stays empty and Success is not changed here.
                        Reply.ModelList.Add(CardScheduleLineProxy.ReadLookup(dReader))
                    Loop
                End Using

            Catch ex As Exception
                ' Rows read before the failure stay in ModelList, so callers should check Success
                ' before using the list.
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                ' Records the command text so the failing SQL can be seen next to the exception.
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using

        ' Reached both on success and after a caught error; only the early return after validation
        ' skips the query.
        Return Reply
    End Function

    ''' <summary>
    ''' Same steps as the CardTransaction4 lookup, but filtered on CardTransactionNoticeEmail.
    ''' </summary>
    Public Async Function CardScheduleLineLookupByCardTransactionNoticeEmailAsync(CardTransactionNoticeEmail As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        Dim GlobalResults = ValidateLocalTable(UseMasterDatabase)
        If GlobalResults.Success = False Then
            Reply.Success = False
            Reply.ErrorContext = GlobalResults.ErrorContext
            Return Reply
        End If

        Dim tableName As String = "tblCardScheduleLine"
        If UseMasterDatabase = True Then tableName += "Master"

        Dim SQL As String = ""
        Dim lk As String = GetLookupListSortOrder()
        If lk = "" Then lk = "order by CardSchedule"
        SQL = LookupSQL(UseMasterDatabase)
        ' Only the filter column differs; the sort, the deleted-row rule and the table qualifier
        ' are the same as in the other lookups.
        SQL += " where CardTransactionNoticeEmail = '{0}' and " & tableName & ".RecordDeleted=0 " & lk

        Dim Conn As SqliteConnection = LocalDatabase.LocalDatabaseConnection
        Using Command = New SqliteCommand(String.Format(SQL, CardTransactionNoticeEmail), Conn)
            Try
                Command.CommandType = CommandType.Text
                Using dReader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                    Do While dReader.Read()
                        Reply.ModelList.Add(CardScheduleLineProxy.ReadLookup(dReader))
                    Loop
                End Using

            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Same steps again, filtered on CardTransaction1FailedEmail.
    ''' </summary>
    Public Async Function CardScheduleLineLookupByCardTransaction1FailedEmailAsync(CardTransaction1FailedEmail As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        Dim GlobalResults = ValidateLocalTable(UseMasterDatabase)
        If GlobalResults.Success = False Then
            Reply.Success = False
            Reply.ErrorContext = GlobalResults.ErrorContext
            Return Reply
        End If

        Dim tableName As String = "tblCardScheduleLine"
        If UseMasterDatabase = True Then tableName += "Master"

        Dim SQL As String = ""
        Dim lk As String = GetLookupListSortOrder()
        If lk = "" Then lk = "order by CardSchedule"
        SQL = LookupSQL(UseMasterDatabase)
        ' A change to the shared query pattern must be made in all four methods, because each
        ' builds its SQL separately.
        SQL += " where CardTransaction1FailedEmail = '{0}' and " & tableName & ".RecordDeleted=0 " & lk

        Dim Conn As SqliteConnection = LocalDatabase.LocalDatabaseConnection
        Using Command = New SqliteCommand(String.Format(SQL, CardTransaction1FailedEmail), Conn)
            Try
                Command.CommandType = CommandType.Text
                Using dReader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                    Do While dReader.Read()
                        Reply.ModelList.Add(CardScheduleLineProxy.ReadLookup(dReader))
                    Loop
                End Using

            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return Reply
    End Function

    ''' <summary>
    ''' Last lookup of the set, filtered on CardTransaction2FailedEmail, with the same validation,
    ''' error handling and reply shape.
    ''' </summary>
    Public Async Function CardScheduleLineLookupByCardTransaction2FailedEmailAsync(CardTransaction2FailedEmail As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
        Dim Reply As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
        Dim GlobalResults = ValidateLocalTable(UseMasterDatabase)
        If GlobalResults.Success = False Then
            Reply.Success = False
            Reply.ErrorContext = GlobalResults.ErrorContext
            Return Reply
        End If

        Dim tableName As String = "tblCardScheduleLine"
        If UseMasterDatabase = True Then tableName += "Master"

        Dim SQL As String = ""
        Dim lk As String = GetLookupListSortOrder()
        If lk = "" Then lk = "order by CardSchedule"
        SQL = LookupSQL(UseMasterDatabase)
        ' The filter value is formatted into the text the same way, so the same text-matching rule
        ' applies.
        SQL += " where CardTransaction2FailedEmail = '{0}' and " & tableName & ".RecordDeleted=0 " & lk

        Dim Conn As SqliteConnection = LocalDatabase.LocalDatabaseConnection
        Using Command = New SqliteCommand(String.Format(SQL, CardTransaction2FailedEmail), Conn)
            Try
                Command.CommandType = CommandType.Text
                Using dReader As SqliteDataReader = Await Command.ExecuteReaderAsync()
                    Do While dReader.Read()
                        Reply.ModelList.Add(CardScheduleLineProxy.ReadLookup(dReader))
                    Loop
                End Using

            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod().ToString)
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
            End Try
        End Using

        ' The caller gets the matching rows or an error context, never an exception from the
        ' query.
        Return Reply
    End Function

End Class
