' Looks up debtor records in the local SQLite database by exact email or work email address. Each
' method checks the local table first, then picks either the normal or the master debtor table. It
' adds a filter for the address and for rows not marked deleted to the base lookup query, then
' sorts the result. Each row that matches is read into a model and added to the reply list. Any
' failure is reported through the reply's error context rather than thrown.
Imports Tortenix.Models
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports System.Reflection
Imports Microsoft.Data.Sqlite

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

#Region "Email"

    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function DebtorLookupByEmailAsync(ByVal Email As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDebtorModel))

        Dim ReplyContext = New ServerModelListReplyContext(Of LKDebtorModel)
        Dim SQL As String
        Dim LocalValidationReply As ServerObjectReplyContext(Of Boolean)

        ' If validation fails, the method returns that error context at once and runs no query.
        LocalValidationReply = ValidateLocalTable(UseMasterDatabase)

        If LocalValidationReply.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalValidationReply.ErrorContext
            Return ReplyContext
        End If

        ' With UseMasterDatabase True the name becomes "tblDebtorMaster", and it is used to
        ' qualify the AccountNo and RecordDeleted columns below.
        Dim tableName = "tblDebtor"
        If UseMasterDatabase = True Then
            tableName += "Master"
        End If

        SQL = ""

        Dim SortOrder = GetLookupListSortOrder()

        ' An empty configured sort order falls back to account number, for example "order by
        ' tblDebtor.AccountNo".
        If SortOrder = "" Then
            SortOrder =
                "order by " & tableName &
                ".AccountNo"
        End If

        SQL = LookupSQL(UseMasterDatabase)
        ' The filter is added after the base lookup query and before the sort, so only rows with
        ' RecordDeleted=0 whose Email matches the parameter are returned.
        SQL &= " where (Email = @Email) and " & tableName & ".RecordDeleted=0 " & SortOrder

        Using cmd = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' A Nothing email is sent as an empty string, so it matches rows whose Email is ""
                ' rather than failing.
                cmd.Parameters.AddWithValue("@Email", If(Email, ""))
                Using rdr = Await cmd.ExecuteReaderAsync
                    While rdr.Read()
                        ' When no rows match, the list stays empty.
                        ReplyContext.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
            Catch ex As Exception
                ' Rows read before an exception stay in ModelList, so a failed reply can still
                ' hold some results.
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' The command, including its SQL and parameters, is documented into the error
                ' context to help diagnose the failure.
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ReplyContext
            End Try
        End Using

        Return ReplyContext
    End Function
#End Region

#Region "WorkEmail"

    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function DebtorLookupByWorkEmailAsync(ByVal WorkEmail As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDebtorModel))

        Dim ReplyContext = New ServerModelListReplyContext(Of LKDebtorModel)
        Dim SQL As String
        Dim LocalValidationReply As ServerObjectReplyContext(Of Boolean)

        LocalValidationReply = ValidateLocalTable(UseMasterDatabase)

        If LocalValidationReply.Success = False Then
            ReplyContext.Success = False
            ReplyContext.ErrorContext = LocalValidationReply.ErrorContext
            Return ReplyContext
        End If

        Dim tableName = "tblDebtor"
        If UseMasterDatabase = True Then
            tableName += "Master"
        End If

        SQL = ""

        Dim SortOrder = GetLookupListSortOrder()

        If SortOrder = "" Then
            SortOrder =
                "order by " & tableName &
                ".AccountNo"
        End If

        SQL = LookupSQL(UseMasterDatabase)
        ' This filters on the WorkEmail column in the same way the Email lookup filters on Email.
        SQL &= " where (WorkEmail = @WorkEmail) and " & tableName & ".RecordDeleted=0 " & SortOrder

        Using cmd = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' A Nothing work email is bound as an empty string here too.
                cmd.Parameters.AddWithValue("@WorkEmail", If(WorkEmail, ""))
                Using rdr = Await cmd.ExecuteReaderAsync
                    While rdr.Read()
                        ReplyContext.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
            Catch ex As Exception
                ReplyContext.Success = False
                ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ReplyContext
            End Try
        End Using

        Return ReplyContext
    End Function
#End Region

End Class
