' Looks up non-deleted vision assignment rows in a local SQLite table, matching VisionPeriod
' together with one other Guid column: workflow, teacher, partner or moderator. Each lookup checks
' the local table with ValidateLocalTable, chooses the plain or Master table, and appends a where
' clause and sort order to the text from LookupSQL. It then formats both Guids into the SQL, runs
' it on the shared LocalDatabase connection, and maps each row through ReadLookup into ModelList.
' Errors do not throw: they come back as Success set to False with an ErrorContext, and the
' command is disposed on every path.
Imports System.Data
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models

Partial Public Class VisionAssignmentProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Returns every non-deleted row whose VisionPeriod and VisionWorkflow both match. An empty
    ''' ModelList means no match rather than failure, because Success is only set to False on the
    ''' validation and exception paths.
    ''' </summary>
    Public Async Function VisionAssignmentLookupByVisionPeriodVisionWorkflowAsync(ByVal VisionPeriod As Guid, ByVal VisionWorkflow As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

        Dim LocalReply As ServerObjectReplyContext(Of Boolean)

        Dim TableName As String
        Dim SQL As String
        Dim ListSortOrder As String
        Dim LocalCommand As SqliteCommand
        Dim PassEx As Exception

        'Validate that there is a local table to handle this request
        LocalReply = ValidateLocalTable(UseMasterDatabase)
        ' Validation runs before any SQL is built. A missing table is reported through the
        ' validator's own ErrorContext, and no command is created, so the Finally block never runs
        ' for this case.
        If LocalReply.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalReply.ErrorContext
            Return ReplyContext
        End If

        TableName = "tblVisionAssignment"
        ' The RecordDeleted qualifier must name the same table that LookupSQL reads. That is why
        ' the Master suffix is driven by the same flag passed to LookupSQL.
        If UseMasterDatabase = True Then TableName += "Master"

        SQL = ""
        ListSortOrder = GetLookupListSortOrder()
        ' A blank sort order from GetLookupListSortOrder falls back to VisionPeriod. The value is
        ' appended straight after the filter, so it must be a complete order by fragment.
        If ListSortOrder = "" Then ListSortOrder = "order by VisionPeriod"

        SQL = LookupSQL(UseMasterDatabase)
        SQL += " where (VisionPeriod = '{0}'and VisionWorkflow = '{1}') and " & TableName & ".RecordDeleted=0 " & ListSortOrder
        ' String.Format calls Guid.ToString, which gives the 36-character hyphenated lowercase
        ' form, such as 3f2504e0-4f89-11d3-9a0c-0305e82c3301. Stored values must use that same
        ' text form for the equality tests to match.
        LocalCommand = New SqliteCommand(String.Format(SQL, VisionPeriod, VisionWorkflow), LocalDatabase.LocalDatabaseConnection)

        Try
            LocalCommand.CommandType = CommandType.Text
            ' ReadLookup maps rows in reader order, so ModelList keeps the sequence set by the
            ' order by clause.
            Using LocalReader = Await LocalCommand.ExecuteReaderAsync()
                Do While LocalReader.Read
                    ReplyContext.ModelList.Add(ReadLookup(LocalReader))
                Loop
            End Using
            Return ReplyContext
        Catch ex As Exception
            PassEx = ex
            ReplyContext.Success = False
            ' The error context is built before Finally disposes the command, so
            ' DocumentSQLiteCommand can still read the command that was sent.
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(PassEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommand)
            Return ReplyContext
        Finally
            ' Finally also runs after both Return statements, so the command is disposed on
            ' success and on failure. The shared connection is left open.
            If LocalCommand IsNot Nothing Then LocalCommand.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Uses the same steps as the workflow lookup, but the second Guid is matched against
    ''' TeacherID. A teacher with no rows in the period gives an empty list with Success left
    ''' unchanged.
    ''' </summary>
    Public Async Function VisionAssignmentLookupByVisionPeriodTeacherIDAsync(ByVal VisionPeriod As Guid, ByVal TeacherID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

        Dim LocalReply As ServerObjectReplyContext(Of Boolean)

        Dim TableName As String
        Dim SQL As String
        Dim ListSortOrder As String
        Dim LocalCommand As SqliteCommand
        Dim PassEx As Exception

        'Validate that there is a local table to handle this request
        LocalReply = ValidateLocalTable(UseMasterDatabase)
        If LocalReply.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalReply.ErrorContext
            Return ReplyContext
        End If

        TableName = "tblVisionAssignment"
        If UseMasterDatabase = True Then TableName += "Master"

        SQL = ""
        ListSortOrder = GetLookupListSortOrder()
        If ListSortOrder = "" Then ListSortOrder = "order by VisionPeriod"

        SQL = LookupSQL(UseMasterDatabase)
        ' The space before ListSortOrder keeps the qualified RecordDeleted test apart from the
        ' order by fragment. Without it the two would run together into one token.
        SQL += " where (VisionPeriod = '{0}'and TeacherID = '{1}') and " & TableName & ".RecordDeleted=0 " & ListSortOrder
        LocalCommand = New SqliteCommand(String.Format(SQL, VisionPeriod, TeacherID), LocalDatabase.LocalDatabaseConnection)

        Try
            LocalCommand.CommandType = CommandType.Text
            Using LocalReader = Await LocalCommand.ExecuteReaderAsync()
                Do While LocalReader.Read
                    ReplyContext.ModelList.Add(ReadLookup(LocalReader))
                Loop
            End Using
            Return ReplyContext
        Catch ex As Exception
            PassEx = ex
            ReplyContext.Success = False
            ' The error carries this method's name from reflection, which separates teacher
            ' lookups from the other three in logged failures.
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(PassEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommand)
            Return ReplyContext
        Finally
            ' The command is disposed here, and the reader is already closed by its Using block
            ' before Return or Catch is reached.
            If LocalCommand IsNot Nothing Then LocalCommand.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Uses the same steps as the other lookups, matching the second Guid against the Partner
    ''' column.
    ''' </summary>
    Public Async Function VisionAssignmentLookupByVisionPeriodPartnerAsync(ByVal VisionPeriod As Guid, ByVal Partner As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

        Dim LocalReply As ServerObjectReplyContext(Of Boolean)

        Dim TableName As String
        Dim SQL As String
        Dim ListSortOrder As String
        Dim LocalCommand As SqliteCommand
        Dim PassEx As Exception

        'Validate that there is a local table to handle this request
        LocalReply = ValidateLocalTable(UseMasterDatabase)
        If LocalReply.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalReply.ErrorContext
            Return ReplyContext
        End If

        TableName = "tblVisionAssignment"
        If UseMasterDatabase = True Then TableName += "Master"

        SQL = ""
        ListSortOrder = GetLookupListSortOrder()
        If ListSortOrder = "" Then ListSortOrder = "order by VisionPeriod"

        SQL = LookupSQL(UseMasterDatabase)
        ' With UseMasterDatabase True and no configured sort order, the appended text reads: where
        ' (VisionPeriod = '<guid>'and Partner = '<guid>') and
        ' tblVisionAssignmentMaster.RecordDeleted=0 order by VisionPeriod.
        SQL += " where (VisionPeriod = '{0}'and Partner = '{1}') and " & TableName & ".RecordDeleted=0 " & ListSortOrder
        LocalCommand = New SqliteCommand(String.Format(SQL, VisionPeriod, Partner), LocalDatabase.LocalDatabaseConnection)

        Try
            LocalCommand.CommandType = CommandType.Text
            Using LocalReader = Await LocalCommand.ExecuteReaderAsync()
                Do While LocalReader.Read
                    ReplyContext.ModelList.Add(ReadLookup(LocalReader))
                Loop
            End Using
            Return ReplyContext
        Catch ex As Exception
            PassEx = ex
            ' Rows read before an exception stay in ModelList, so callers should check Success
            ' before trusting the list.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(PassEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommand)
            Return ReplyContext
        Finally
            If LocalCommand IsNot Nothing Then LocalCommand.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Uses the same steps as the other lookups, matching the second Guid against the Moderator
    ''' column. A caller wanting several roles makes one call per role and merges the results.
    ''' </summary>
    Public Async Function VisionAssignmentLookupByVisionPeriodModeratorAsync(ByVal VisionPeriod As Guid, ByVal Moderator As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKVisionAssignmentModel))

        Dim ReplyContext As New ServerModelListReplyContext(Of LKVisionAssignmentModel)

        Dim LocalReply As ServerObjectReplyContext(Of Boolean)

        Dim TableName As String
        Dim SQL As String
        Dim ListSortOrder As String
        Dim LocalCommand As SqliteCommand
        Dim PassEx As Exception

        'Validate that there is a local table to handle this request
        LocalReply = ValidateLocalTable(UseMasterDatabase)
        If LocalReply.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalReply.ErrorContext
            Return ReplyContext
        End If

        TableName = "tblVisionAssignment"
        If UseMasterDatabase = True Then TableName += "Master"

        SQL = ""
        ListSortOrder = GetLookupListSortOrder()
        ' Every lookup shares this fallback, so results without a configured order are grouped by
        ' period even though the period is fixed by the filter.
        If ListSortOrder = "" Then ListSortOrder = "order by VisionPeriod"

        SQL = LookupSQL(UseMasterDatabase)
        ' Only rows with RecordDeleted equal to 0 are returned. Soft-deleted moderator assignments
        ' stay hidden even when both Guids match.
        SQL += " where (VisionPeriod = '{0}'and Moderator = '{1}') and " & TableName & ".RecordDeleted=0 " & ListSortOrder
        LocalCommand = New SqliteCommand(String.Format(SQL, VisionPeriod, Moderator), LocalDatabase.LocalDatabaseConnection)

        Try
            LocalCommand.CommandType = CommandType.Text
            Using LocalReader = Await LocalCommand.ExecuteReaderAsync()
                Do While LocalReader.Read
                    ReplyContext.ModelList.Add(ReadLookup(LocalReader))
                Loop
            End Using
            Return ReplyContext
        Catch ex As Exception
            PassEx = ex
            ReplyContext.Success = False
            ' GetErrorContext receives the caught exception, and AdditionalInformation is filled
            ' in afterwards. The context object must therefore exist before that property is set.
            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(PassEx, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocalCommand)
            Return ReplyContext
        Finally
            If LocalCommand IsNot Nothing Then LocalCommand.Dispose()
        End Try
    End Function


End Class
