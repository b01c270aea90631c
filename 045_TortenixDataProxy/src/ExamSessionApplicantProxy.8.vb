' Provides lookup queries over the exam session applicant table, each returning
' LKExamSessionApplicantModel rows filtered by one Guid column. Every method follows the same
' path: ValidateLocalTable gates the call, the table name is chosen between the local and the
' Master copy, and LookupSQL's text gets a where clause and a sort appended. The Guid is bound as
' a text parameter, and rows are mapped one by one through ReadLookup into the reply's ModelList.
' Failures are not thrown to the caller; they are reported through Success and ErrorContext on the
' returned reply.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Lookups "

    ''' <summary>
    ''' Returns the non-deleted applicant rows for one pupil; UseMasterDatabase switches every table
    ''' reference to the Master table.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByPupilIDAsync(ByVal PupilID As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim rStr As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)

        ' Validation runs before any SQL is built, so a failed check returns an empty list
        ' carrying the validation error instead of querying.
        Dim ValidationReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReply.Success Then
            rStr.Success = False
            rStr.ErrorContext = ValidationReply.ErrorContext
            Return rStr
        End If

        Dim TName As String = "tblExamSessionApplicant"
        ' For example, True turns the name into tblExamSessionApplicantMaster; the where and
        ' default order clauses qualify columns with this name, so it has to match the table
        ' LookupSQL selects from for the same flag.
        If UseMasterDatabase Then TName = TName & "Master"

        Dim sSQL As String = ""
        Dim sSort = GetLookupListSortOrder()
        ' A non-empty value from GetLookupListSortOrder is appended as is, so it must carry its
        ' own order by keyword; only the empty string falls back to sorting by ExamSession.
        If sSort = "" Then sSort = "order by " & TName & ".ExamSession"

        sSQL = LookupSQL(UseMasterDatabase)
        ' RecordDeleted=0 leaves out soft-deleted rows, and the sort clause is appended last so it
        ' directly follows the where clause.
        sSQL = sSQL & _
        " where " & TName & ".PupilID = @PupilID and " & TName & ".RecordDeleted=0 " & sSort
        Using cmd As New SqliteCommand(String.Format(sSQL, PupilID), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' The Guid is bound as its ToString text (lowercase, hyphenated), so only rows
                ' whose PupilID column holds that same text form match.
                cmd.Parameters.AddWithValue("@PupilID", PupilID.ToString())
                Using dbresult = Await cmd.ExecuteReaderAsync
                    ' Each row becomes one model through ReadLookup; a pupil with no rows yields
                    ' an empty ModelList and Success is left as the reply set it.
                    While dbresult.Read
                        rStr.ModelList.Add(ReadLookup(dbresult))
                    End While
                End Using
            Catch ex As Exception
                ' Rows read before the exception stay in ModelList, so callers should check
                ' Success rather than the list count.
                rStr.Success = False
                rStr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' DocumentSQLiteCommand records the failing command into AdditionalInformation;
                ' cmd is still in scope here because the Try sits inside its Using block.
                rStr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return rStr
    End Function
    ''' <summary>
    ''' Same flow as the pupil lookup, filtering on the Subject column instead.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupBySubjectAsync(ByVal Subject As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim rStr As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)

        Dim ValidationReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReply.Success Then
            rStr.Success = False
            rStr.ErrorContext = ValidationReply.ErrorContext
            Return rStr
        End If

        Dim TName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then TName = TName & "Master"

        Dim sSQL As String = ""
        Dim sSort = GetLookupListSortOrder()
        If sSort = "" Then sSort = "order by " & TName & ".ExamSession"

        sSQL = LookupSQL(UseMasterDatabase)
        sSQL = sSQL & _
        " where " & TName & ".Subject = @Subject and " & TName & ".RecordDeleted=0 " & sSort
        Using cmd As New SqliteCommand(String.Format(sSQL, Subject), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' Subject is matched by its Guid text, as with PupilID above.
                cmd.Parameters.AddWithValue("@Subject", Subject.ToString())
                Using dbresult = Await cmd.ExecuteReaderAsync
                    While dbresult.Read
                        rStr.ModelList.Add(ReadLookup(dbresult))
                    End While
                End Using
            Catch ex As Exception
                rStr.Success = False
                rStr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rStr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return rStr
    End Function
    ''' <summary>
    ''' Same flow, filtering on DiscountCodeID; rows whose DiscountCodeID is null never satisfy the
    ''' equality test.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByDiscountCodeIDAsync(ByVal DiscountCodeID As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim rStr As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)

        Dim ValidationReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReply.Success Then
            rStr.Success = False
            rStr.ErrorContext = ValidationReply.ErrorContext
            Return rStr
        End If

        Dim TName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then TName = TName & "Master"

        Dim sSQL As String = ""
        Dim sSort = GetLookupListSortOrder()
        ' Default ordering by ExamSession applies only when no list sort order is configured.
        If sSort = "" Then sSort = "order by " & TName & ".ExamSession"

        sSQL = LookupSQL(UseMasterDatabase)
        sSQL = sSQL & _
        " where " & TName & ".DiscountCodeID = @DiscountCodeID and " & TName & ".RecordDeleted=0 " & sSort
        Using cmd As New SqliteCommand(String.Format(sSQL, DiscountCodeID), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString())
                Using dbresult = Await cmd.ExecuteReaderAsync
                    While dbresult.Read
                        rStr.ModelList.Add(ReadLookup(dbresult))
                    End While
                End Using
            Catch ex As Exception
                rStr.Success = False
                rStr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rStr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using
        Return rStr
    End Function
    ''' <summary>
    ''' Same flow, filtering on InterestSource; the parameter name in the SQL and in AddWithValue
    ''' must stay identical or the command fails at execution.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByInterestSourceAsync(ByVal InterestSource As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim rStr As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)

        Dim ValidationReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ValidationReply.Success Then
            rStr.Success = False
            rStr.ErrorContext = ValidationReply.ErrorContext
            Return rStr
        End If

        Dim TName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then TName = TName & "Master"

        Dim sSQL As String = ""
        Dim sSort = GetLookupListSortOrder()
        If sSort = "" Then sSort = "order by " & TName & ".ExamSession"

        sSQL = LookupSQL(UseMasterDatabase)
        sSQL = sSQL & _
        " where " & TName & ".InterestSource = @InterestSource and " & TName & ".RecordDeleted=0 " & sSort
        Using cmd As New SqliteCommand(String.Format(sSQL, InterestSource), LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@InterestSource", InterestSource.ToString())
                Using dbresult = Await cmd.ExecuteReaderAsync
                    While dbresult.Read
                        rStr.ModelList.Add(ReadLookup(dbresult))
                    End While
                End Using
            Catch ex As Exception
                rStr.Success = False
                rStr.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                rStr.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using
        ' The reply is returned on success and failure alike; Success and ErrorContext tell the
        ' two apart.
        Return rStr
    End Function

#End Region

End Class
