' Reads group lookup models from the local SQLite group table, filtered by one Guid column:
' TeacherID, ActivitySection, ServiceType or GroupID. Every lookup follows the same path. It
' validates the local table, picks the normal or Master table name, and takes the shared sort
' order or falls back to GroupDsc. It then appends a where clause to the select text from
' LookupSQL, formats the Guid into it, and maps each row through ReadLookup. Failures come back
' inside the reply instead of being thrown.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.Data.Sqlite

Imports Tortenix.Models
Imports Tortenix.Core


Partial Public Class GroupProxy
    Inherits TortenixBaseProxy


#Region "Lookups"

    '*********************************************
    ' Lookup by TeacherID
    '*********************************************
    Public Async Function GroupLookupByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))

        ' The reply is created first so that a validation failure or a query error can travel back
        ' to the caller in it instead of as an exception.
        Dim sReply As New ServerModelListReplyContext(Of LKGroupModel)

        ' Make sure a valid local database exists
        Dim oValidationReply = ValidateLocalTable(UseMasterDatabase)
        ' On a failed validation the method returns before any SQL is built. ModelList stays as
        ' constructed and the caller gets the validation's error context.
        If Not oValidationReply.Success Then
            sReply.Success = False
            sReply.ErrorContext = oValidationReply.ErrorContext
            Return sReply
        End If

        ' Look up the local table reference.
        Dim sTable As String = "tblGroup"
        ' The table name only qualifies the RecordDeleted test. For example,
        ' UseMasterDatabase=True gives "tblGroupMaster.RecordDeleted=0", matching the variant that
        ' ValidateLocalTable and LookupSQL were asked for.
        If UseMasterDatabase Then
            sTable = sTable & "Master"
        End If

        Dim sSQL As String = ""
        Dim sSortOrder As String = GetLookupListSortOrder()
        ' An empty sort order from GetLookupListSortOrder means none is configured, so results
        ' fall back to ascending GroupDsc order.
        If sSortOrder = "" Then
            sSortOrder = "order by GroupDsc"
        End If

        '' Get the appropriate select statement
        sSQL = LookupSQL(UseMasterDatabase)

        '' Apply the filter to the select statement
        sSQL = sSQL & " where TeacherID = '{0}' and " & sTable & ".RecordDeleted=0 " & sSortOrder

        ' String.Format inserts the Guid's default text: 32 lowercase hex digits in 8-4-4-4-12
        ' groups, wrapped in the quotes of the clause. The comparison is textual, so it matches
        ' only rows whose TeacherID is stored in that same form.
        Using oCmd As New SqliteCommand(String.Format(sSQL, TeacherID), LocalDatabase.LocalDatabaseConnection)
            Try
                oCmd.CommandType = Data.CommandType.Text
                Using oReader = Await oCmd.ExecuteReaderAsync
                    ' Each row is mapped by ReadLookup and appended, so ModelList keeps the order
                    ' given by the sort clause. No matching rows leaves the list empty with no
                    ' error raised.
                    Do While oReader.Read
                        sReply.ModelList.Add(GroupProxy.ReadLookup(oReader))
                    Loop
                End Using

            Catch ex As Exception
                ' Any rows read before the exception stay in ModelList. Callers should check
                ' Success before trusting the list.
                sReply.Success = False
                sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' The failing command is documented in AdditionalInformation so the formatted SQL
                ' can be seen alongside the exception.
                sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
            End Try
        End Using

        ' Reached after both a successful read and a caught exception, because the Catch block
        ' does not return early.
        Return sReply

    End Function

    '*********************************************
    ' Lookup by ActivitySection
    '*********************************************
    Public Async Function GroupLookupByActivitySectionAsync(ByVal ActivitySection As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))

        Dim sReply As New ServerModelListReplyContext(Of LKGroupModel)

        ' Make sure a valid local database exists
        Dim oValidationReply = ValidateLocalTable(UseMasterDatabase)
        ' Same early return as the other lookups: no query runs against a table that failed
        ' validation.
        If Not oValidationReply.Success Then
            sReply.Success = False
            sReply.ErrorContext = oValidationReply.ErrorContext
            Return sReply
        End If

        ' Look up the local table reference.
        Dim sTable As String = "tblGroup"
        If UseMasterDatabase Then
            sTable = sTable & "Master"
        End If

        Dim sSQL As String = ""
        Dim sSortOrder As String = GetLookupListSortOrder()
        ' An empty configured sort order falls back to GroupDsc, as in the other lookups.
        If sSortOrder = "" Then
            sSortOrder = "order by GroupDsc"
        End If

        '' Get the appropriate select statement
        sSQL = LookupSQL(UseMasterDatabase)

        '' Apply the filter to the select statement
        sSQL = sSQL & " where ActivitySection = '{0}' and " & sTable & ".RecordDeleted=0 " & sSortOrder

        ' ActivitySection is matched as Guid text in the same lowercase hyphenated form, so stored
        ' values in another case or format will not match.
        Using oCmd As New SqliteCommand(String.Format(sSQL, ActivitySection), LocalDatabase.LocalDatabaseConnection)
            Try
                oCmd.CommandType = Data.CommandType.Text
                Using oReader = Await oCmd.ExecuteReaderAsync
                    Do While oReader.Read
                        sReply.ModelList.Add(GroupProxy.ReadLookup(oReader))
                    Loop
                End Using

            Catch ex As Exception
                ' Errors are captured the same way as in the other lookups, and any rows read
                ' before the failure stay in the list.
                sReply.Success = False
                sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
            End Try
        End Using

        Return sReply

    End Function

    '*********************************************
    ' Lookup by Service Type
    '*********************************************
    Public Async Function GroupLookupByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))

        Dim sReply As New ServerModelListReplyContext(Of LKGroupModel)

        ' Make sure a valid local database exists
        Dim oValidationReply = ValidateLocalTable(UseMasterDatabase)
        ' Validation failure short-circuits before the sort order and SQL are resolved.
        If Not oValidationReply.Success Then
            sReply.Success = False
            sReply.ErrorContext = oValidationReply.ErrorContext
            Return sReply
        End If

        ' Look up the local table reference.
        Dim sTable As String = "tblGroup"
        If UseMasterDatabase Then
            sTable = sTable & "Master"
        End If

        Dim sSQL As String = ""
        Dim sSortOrder As String = GetLookupListSortOrder()
        If sSortOrder = "" Then
            sSortOrder = "order by GroupDsc"
        End If

        '' Get the appropriate select statement
        sSQL = LookupSQL(UseMasterDatabase)

        '' Apply the filter to the select statement
        sSQL = sSQL & " where ServiceType = '{0}' and " & sTable & ".RecordDeleted=0 " & sSortOrder

        ' The ServiceType Guid replaces the {0} placeholder. The sort clause ends the text, after
        ' the RecordDeleted filter.
        Using oCmd As New SqliteCommand(String.Format(sSQL, ServiceType), LocalDatabase.LocalDatabaseConnection)
            Try
                oCmd.CommandType = Data.CommandType.Text
                Using oReader = Await oCmd.ExecuteReaderAsync
                    Do While oReader.Read
                        sReply.ModelList.Add(GroupProxy.ReadLookup(oReader))
                    Loop
                End Using

            Catch ex As Exception
                ' The reply carries the error context from this method's own name, so ServiceType
                ' failures can be told apart from the other lookups.
                sReply.Success = False
                sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
            End Try
        End Using

        Return sReply

    End Function

    '*********************************************
    ' Lookup by GroupID
    '*********************************************
    Public Async Function GroupLookupByGroupIDAsync(ByVal GroupID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))

        Dim sReply As New ServerModelListReplyContext(Of LKGroupModel)

        ' Make sure a valid local database exists
        Dim oValidationReply = ValidateLocalTable(UseMasterDatabase)
        ' A failed validation returns at once, with the error context from ValidateLocalTable.
        If Not oValidationReply.Success Then
            sReply.Success = False
            sReply.ErrorContext = oValidationReply.ErrorContext
            Return sReply
        End If

        ' Look up the local table reference.
        Dim sTable As String = "tblGroup"
        If UseMasterDatabase Then
            sTable = sTable & "Master"
        End If

        Dim sSQL As String = ""
        Dim sSortOrder As String = GetLookupListSortOrder()
        If sSortOrder = "" Then
            sSortOrder = "order by GroupDsc"
        End If

        '' Get the appropriate select statement
        sSQL = LookupSQL(UseMasterDatabase)

        '' Apply the filter to the select statement
        sSQL = sSQL & " where GroupID = '{0}' and " & sTable & ".RecordDeleted=0 " & sSortOrder

        ' GroupID uses the same list reply as the other lookups. A caller wanting one group reads
        ' ModelList and must handle an empty list when no undeleted row matches.
        Using oCmd As New SqliteCommand(String.Format(sSQL, GroupID), LocalDatabase.LocalDatabaseConnection)
            Try
                oCmd.CommandType = Data.CommandType.Text
                Using oReader = Await oCmd.ExecuteReaderAsync
                    Do While oReader.Read
                        sReply.ModelList.Add(GroupProxy.ReadLookup(oReader))
                    Loop
                End Using

            Catch ex As Exception
                ' The exception becomes an error context on the reply, so callers check Success
                ' instead of catching.
                sReply.Success = False
                sReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                sReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oCmd)
            End Try
        End Using

        ' The list is sorted the same way as the other lookups even though it is filtered by
        ' GroupID.
        Return sReply

    End Function

#End Region

End Class
