' Fetches applicant lookup rows for one activity plan from the local SQLite store, using either
' the regular table or its Master copy. It first validates the local table, then appends a filter
' and sort to LookupSQL's query and maps each row through ReadLookup. Failures come back in the
' reply context instead of being thrown.
Imports Microsoft.Data.Sqlite
Imports System.Reflection
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Lookups"
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function TuitionApplicantLookupByActivityPlanAsync(ActivityPlan As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKTuitionApplicantModel))
        Dim context As New ServerModelListReplyContext(Of LKTuitionApplicantModel)
        Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateLocalTableReply.Success Then
            context.Success = False
            context.ErrorContext = ValidateLocalTableReply.ErrorContext
            Return context
        End If

        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then
            ' The where clause qualifies columns with this name, so it must match the table
            ' LookupSQL selects from for the same flag, e.g. tblTuitionApplicantMaster.
            TableName += "Master"
        End If
        Dim SQL As String = ""
        Dim OrderBy As String = GetLookupListSortOrder()
        ' With no configured sort order, rows fall back to being ordered by PupilID.
        If OrderBy = "" Then
            OrderBy = $"order by {TableName}.PupilID"
        End If
        SQL = LookupSQL(UseMasterDatabase)
        SQL += $" where {TableName}.ActivityPlan = @ActivityPlan and {TableName}.RecordDeleted=0 {OrderBy}"

        Using cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                ' The Guid is bound as its string form.
                cmd.Parameters.AddWithValue("@ActivityPlan", ActivityPlan.ToString())
                Using Reader As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    Do While Reader.Read()
                        context.ModelList.Add(ReadLookup(Reader))
                    Loop
                End Using
            Catch ex As Exception
                context.Success = False
                context.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' ModelList may still hold rows that were read before the exception.
                context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return context
    End Function
#End Region

End Class
