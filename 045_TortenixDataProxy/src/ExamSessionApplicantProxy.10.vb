' Four async lookups return the non-deleted exam session applicant rows that share one foreign-key
' value: exam centre, exam board grade, booker or exam session. Each checks the table with
' ValidateLocalTable, chooses the local or "Master" table, and adds a where clause and sort order
' to the text from LookupSQL. It then binds the Guid as text and maps each row through ReadLookup
' into the reply's ModelList. On failure, the reply carries Success = False and an ErrorContext
' rather than throwing; the text of the failing command is attached when it was the query that
' failed.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Lookup"

    ''' <summary>
    ''' Returns lookup models whose ExamCentre column equals the given Guid. If nothing matches,
    ''' ModelList stays empty and this method sets no error.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByExamCentreAsync(ByVal ExamCentre As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel))

        Dim ReturnValue As ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel) = New ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel)

        ' The check runs before any SQL is built. If it fails, the reply passes on its
        ' ErrorContext unchanged and no query runs.
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ValidateResult.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblExamSessionApplicant"
        ' The suffix must match the table that LookupSQL selects from for the same flag, because
        ' every column reference below is prefixed with this name. For example, True gives
        ' "tblExamSessionApplicantMaster".
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim SQLStatement As String = ""

        'Get the Order By Clause
        Dim OrderByClause As String = GetLookupListSortOrder()
        ' Only an empty string triggers the fallback. Any clause that is returned is appended
        ' as-is, so it must contain its own "order by" keyword.
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".ExamSession" 'Add an standard order by if required
        End If

        SQLStatement = LookupSQL(UseMasterDatabase)

        ' With the master table, the query ends in "where tblExamSessionApplicantMaster.ExamCentre
        ' = @ExamCentre and tblExamSessionApplicantMaster.RecordDeleted=0 order by
        ' tblExamSessionApplicantMaster.ExamSession". The trailing space after RecordDeleted=0
        ' separates it from the sort clause.
        SQLStatement = SQLStatement & " where " & TableName & ".ExamCentre = @ExamCentre" &
                        " and " & TableName & ".RecordDeleted=0 " & OrderByClause

        ' The command runs on the shared local connection. Building the command is outside the
        ' Try, so an exception there is not turned into a failed reply.
        Using sqc As SqliteCommand = New SqliteCommand(SQLStatement, LocalDatabase.LocalDatabaseConnection)

            Try
                sqc.CommandType = CommandType.Text
                ' Guid.ToString gives the 36-character lowercase hyphenated form, such as
                ' "00000000-0000-0000-0000-000000000000". The stored column text must use that
                ' same form for the equality to match.
                sqc.Parameters.AddWithValue("@ExamCentre", ExamCentre.ToString())
                Using sqlReader As SqliteDataReader = Await sqc.ExecuteReaderAsync
                    ' Rows are added as they are read. If an exception occurs partway through, the
                    ' rows already read stay in ModelList even though Success is set to False.
                    Do While sqlReader.Read
                        ReturnValue.ModelList.Add(ReadLookup(sqlReader))
                    Loop
                End Using

            Catch ex As Exception
                ReturnValue.Success = False
                ' The current method's signature is recorded as the error location, which
                ' identifies which of the four lookups failed.
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ' Attaches a description of the command, including its SQL and parameters, so the
                ' failing query can be reproduced.
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqc)
            End Try
        End Using

        ' On success, Success is left as the reply object set it at construction.
        Return ReturnValue

    End Function

    ''' <summary>
    ''' Same sequence as the exam centre lookup, but filters on ExamBoardGrade. The default sort is
    ''' still by ExamSession.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByExamBoardGradeAsync(ByVal ExamBoardGrade As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel))

        Dim ReturnValue As ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel) = New ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel)

        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ValidateResult.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim SQLStatement As String = ""

        'Get the Order By Clause
        Dim OrderByClause As String = GetLookupListSortOrder()
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".ExamSession" 'Add an standard order by if required
        End If

        SQLStatement = LookupSQL(UseMasterDatabase)

        ' Only the filtered column and its parameter name differ from the other lookups. The
        ' parameter name here must match the one added below, or the query fails at execution.
        SQLStatement = SQLStatement & " where " & TableName & ".ExamBoardGrade = @ExamBoardGrade" &
                        " and " & TableName & ".RecordDeleted=0 " & OrderByClause

        Using sqc As SqliteCommand = New SqliteCommand(SQLStatement, LocalDatabase.LocalDatabaseConnection)

            Try
                sqc.CommandType = CommandType.Text
                sqc.Parameters.AddWithValue("@ExamBoardGrade", ExamBoardGrade.ToString())
                Using sqlReader As SqliteDataReader = Await sqc.ExecuteReaderAsync
                    Do While sqlReader.Read
                        ReturnValue.ModelList.Add(ReadLookup(sqlReader))
                    Loop
                End Using

            Catch ex As Exception
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqc)
            End Try
        End Using

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Same sequence as the other lookups, but filters on the Booker column and by default returns
    ''' that booker's applications ordered by ExamSession.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByBookerAsync(ByVal Booker As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel))

        Dim ReturnValue As ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel) = New ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel)

        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ValidateResult.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim SQLStatement As String = ""

        'Get the Order By Clause
        Dim OrderByClause As String = GetLookupListSortOrder()
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".ExamSession" 'Add an standard order by if required
        End If

        SQLStatement = LookupSQL(UseMasterDatabase)

        ' The Booker filter is combined with RecordDeleted=0, so soft-deleted rows are excluded
        ' even when the Guid matches.
        SQLStatement = SQLStatement & " where " & TableName & ".Booker = @Booker" &
                        " and " & TableName & ".RecordDeleted=0 " & OrderByClause

        Using sqc As SqliteCommand = New SqliteCommand(SQLStatement, LocalDatabase.LocalDatabaseConnection)

            Try
                sqc.CommandType = CommandType.Text
                sqc.Parameters.AddWithValue("@Booker", Booker.ToString())
                Using sqlReader As SqliteDataReader = Await sqc.ExecuteReaderAsync
                    Do While sqlReader.Read
                        ReturnValue.ModelList.Add(ReadLookup(sqlReader))
                    Loop
                End Using

            Catch ex As Exception
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqc)
            End Try
        End Using

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Filters on ExamSession, the same column used by the default sort. When
    ''' GetLookupListSortOrder returns nothing, the rows therefore come back in no defined order
    ''' beyond what SQLite gives.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByExamSessionAsync(ByVal ExamSession As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel))

        Dim ReturnValue As ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel) = New ServerModelListReplyContext(Of Models.LKExamSessionApplicantModel)

        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ValidateResult.Success = False Then
            ReturnValue.Success = False
            ReturnValue.ErrorContext = ValidateResult.ErrorContext
            Return ReturnValue
        End If

        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim SQLStatement As String = ""

        'Get the Order By Clause
        Dim OrderByClause As String = GetLookupListSortOrder()
        If OrderByClause = "" Then
            OrderByClause = "order by " & TableName & ".ExamSession" 'Add an standard order by if required
        End If

        SQLStatement = LookupSQL(UseMasterDatabase)

        ' The @ExamSession placeholder gets its value only through the parameter added below,
        ' never through string concatenation. Only the table name and sort clause are spliced into
        ' the text.
        SQLStatement = SQLStatement & " where " & TableName & ".ExamSession = @ExamSession" &
                        " and " & TableName & ".RecordDeleted=0 " & OrderByClause

        Using sqc As SqliteCommand = New SqliteCommand(SQLStatement, LocalDatabase.LocalDatabaseConnection)

            Try
                sqc.CommandType = CommandType.Text
                sqc.Parameters.AddWithValue("@ExamSession", ExamSession.ToString())
                ' Each row is mapped by ReadLookup, so the columns it reads must be the ones
                ' LookupSQL selects for the same UseMasterDatabase flag.
                Using sqlReader As SqliteDataReader = Await sqc.ExecuteReaderAsync
                    Do While sqlReader.Read
                        ReturnValue.ModelList.Add(ReadLookup(sqlReader))
                    Loop
                End Using

            Catch ex As Exception
                ReturnValue.Success = False
                ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqc)
            End Try
        End Using

        ' The reply is returned in every case. Callers must check Success and ErrorContext,
        ' because an empty list can also mean the query failed.
        Return ReturnValue

    End Function

#End Region

End Class
