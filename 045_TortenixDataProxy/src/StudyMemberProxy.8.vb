' Loads study-member lookup rows from the local SQLite database, filtered by one Guid column:
' Debtor, PupilID, AuditionApplicant or LeaveReason. Each function follows the same path. It
' validates the local table, picks the normal or master table, appends a where clause and a sort
' order to the SQL from LookupSQL, and maps each row with ReadLookup into the reply's ModelList.
' Validation failures and query exceptions come back inside the reply rather than being thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Tortenix.Core
Imports Newtonsoft.Json
Imports System.Reflection

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy


#Region "Lookup"

    ''' <summary>
    ''' Returns non-deleted rows whose Debtor equals the given Guid. UseMasterDatabase switches
    ''' every table reference to the master table.
    ''' </summary>
    Async Function StudyMemberLookupByDebtorAsync(Debtor As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim sr As New ServerModelListReplyContext(Of LKStudyMemberModel)()
        ' The table check runs before any SQL is built. A failed check returns at once with the
        ' check's ErrorContext and an empty ModelList.
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not vr.Success Then
            sr.Success = False
            sr.ErrorContext = vr.ErrorContext
            Return sr
        End If

        ' The where and order-by clauses qualify columns with this name, so it follows the same
        ' flag that is handed to LookupSQL.
        Dim table As String = "tblStudyMember"
        If UseMasterDatabase Then table &= "Master"

        Dim sql As String = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        ' An empty configured sort order falls back to sorting by Study. With UseMasterDatabase
        ' True this gives "order by tblStudyMemberMaster.Study".
        If sortOrder = "" Then sortOrder = "order by " & table & ".Study"
        sql = LookupSQL(UseMasterDatabase)
        ' For example, with the master table and the fallback sort, the text becomes "... where
        ' tblStudyMemberMaster.Debtor = '{0}' and tblStudyMemberMaster.RecordDeleted=0 order by
        ' tblStudyMemberMaster.Study". String.Format then puts the Guid into the quotes in its
        ' default hyphenated form. RecordDeleted=0 leaves out soft-deleted rows.
        sql &= " where " & table & ".Debtor = '{0}' and " & table & ".RecordDeleted=0 " & sortOrder

        Using cm As New SqliteCommand(String.Format(sql, Debtor), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = System.Data.CommandType.Text

                ' Rows are added in the SQL sort order. A query matching nothing leaves ModelList
                ' empty without touching Success.
                Using r As SqliteDataReader = Await cm.ExecuteReaderAsync()
                    While r.Read()
                        sr.ModelList.Add(ReadLookup(r))
                    End While
                End Using

            Catch ex As Exception
                ' Rows read before an exception stay in ModelList, so a failed reply may still
                ' carry a partial list.
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                ' This runs inside the Using block, so the failing command is still available for
                ' the SQL text to be recorded with the error.
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using

        ' Success is only ever set False in this function. Otherwise it keeps the value the new
        ' reply context started with.
        Return sr
    End Function

    ''' <summary>
    ''' Same flow as the Debtor lookup, but it matches on the PupilID column.
    ''' </summary>
    Async Function StudyMemberLookupByPupilIDAsync(PupilID As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim sr As New ServerModelListReplyContext(Of LKStudyMemberModel)()
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not vr.Success Then
            sr.Success = False
            sr.ErrorContext = vr.ErrorContext
            Return sr
        End If

        Dim table As String = "tblStudyMember"
        If UseMasterDatabase Then table &= "Master"

        Dim sql As String = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by " & table & ".Study"
        sql = LookupSQL(UseMasterDatabase)
        ' The Guid goes into the quoted '{0}' just as in the Debtor lookup. Deleted rows are still
        ' excluded.
        sql &= " where " & table & ".PupilID = '{0}' and " & table & ".RecordDeleted=0 " & sortOrder

        Using cm As New SqliteCommand(String.Format(sql, PupilID), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = System.Data.CommandType.Text

                Using r As SqliteDataReader = Await cm.ExecuteReaderAsync()
                    While r.Read()
                        sr.ModelList.Add(ReadLookup(r))
                    End While
                End Using

            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                ' The command text is attached for diagnosis, and any rows read before the failure
                ' remain in the list.
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using

        Return sr
    End Function

    ''' <summary>
    ''' Same flow as the Debtor lookup, but it matches on the AuditionApplicant column.
    ''' </summary>
    Async Function StudyMemberLookupByAuditionApplicantAsync(AuditionApplicant As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim sr As New ServerModelListReplyContext(Of LKStudyMemberModel)()
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not vr.Success Then
            sr.Success = False
            sr.ErrorContext = vr.ErrorContext
            Return sr
        End If

        Dim table As String = "tblStudyMember"
        If UseMasterDatabase Then table &= "Master"

        Dim sql As String = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by " & table & ".Study"
        sql = LookupSQL(UseMasterDatabase)
        ' Uses the same sort fallback to Study as the other lookups, applied to whichever table
        ' was chosen.
        sql &= " where " & table & ".AuditionApplicant = '{0}' and " & table & ".RecordDeleted=0 " & sortOrder

        Using cm As New SqliteCommand(String.Format(sql, AuditionApplicant), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = System.Data.CommandType.Text

                Using r As SqliteDataReader = Await cm.ExecuteReaderAsync()
                    While r.Read()
                        sr.ModelList.Add(ReadLookup(r))
                    End While
                End Using

            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using

        ' Failure is signalled only through Success and ErrorContext, so callers must check the
        ' reply rather than catch exceptions.
        Return sr
    End Function

    ''' <summary>
    ''' Same flow as the Debtor lookup, but it matches on the LeaveReason column.
    ''' </summary>
    Async Function StudyMemberLookupByLeaveReasonAsync(LeaveReason As System.Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim sr As New ServerModelListReplyContext(Of LKStudyMemberModel)()
        Dim vr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not vr.Success Then
            sr.Success = False
            sr.ErrorContext = vr.ErrorContext
            Return sr
        End If

        Dim table As String = "tblStudyMember"
        If UseMasterDatabase Then table &= "Master"

        Dim sql As String = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        If sortOrder = "" Then sortOrder = "order by " & table & ".Study"
        sql = LookupSQL(UseMasterDatabase)
        ' A LeaveReason with no matching live rows returns an empty list, not an error.
        sql &= " where " & table & ".LeaveReason = '{0}' and " & table & ".RecordDeleted=0 " & sortOrder

        Using cm As New SqliteCommand(String.Format(sql, LeaveReason), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = System.Data.CommandType.Text

                Using r As SqliteDataReader = Await cm.ExecuteReaderAsync()
                    While r.Read()
                        sr.ModelList.Add(ReadLookup(r))
                    End While
                End Using

            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod().ToString())
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using

        ' Validation failures and query exceptions both end here or at the early return, always
        ' carried in the reply object.
        Return sr
    End Function

#End Region

End Class
