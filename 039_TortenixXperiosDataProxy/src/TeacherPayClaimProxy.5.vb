' Handles sync deletion, lookups and processed-pay-claim queries for teacher pay claim records. It
' works mostly against a local SQLite table whose name gains a "Master" suffix when
' UseMasterDatabase is set. The delete method joins the given Guids into a quoted list and, inside
' one transaction, either removes the rows or sets RecordDeleted. The single-item and
' activity-plan-year lookups build a predicate and pass it to TeacherPayClaimLookupAsync, which
' adds it to LookupSQL with the RecordDeleted filter and sort order and maps each row through
' ReadLookup. The processed query goes through GetModelListAsync instead, and command failures
' come back in the reply's Success and ErrorContext rather than being rethrown.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimProxy
    Inherits TortenixBaseProxy

#Region " Delete Sync "

    ''' <summary>
    '''   Deletes TeacherPayClaim records based on passed list of Guids.
    ''' </summary>
    ''' <param name="RecordInSync">If true, the records are permanently deleted, else they are marked as deleted.</param>
    ''' <param name="syncTeacherPayClaimGuids">List of Guid that we want to Delete from table</param>
    Public Async Function DeleteTeacherPayClaimListToSyncAsync(
            ByVal RecordInSync As Boolean,
            ByVal syncTeacherPayClaimGuids As List(Of Guid)
            ) As Task(Of ServerReplyContext)

        Dim result As New ServerReplyContext
        Dim tableName As String = "tblTeacherPayClaim"
        ' Every method here repeats this check so that its SQL or predicate names the same table
        ' as the other queries.
        If UseMasterDatabase Then tableName &= "Master"

        ' Builds the In list by quoting each Guid as text; for Guids A and B the result is
        ' 'A','B'.
        Dim CSV As String = ""
        For Each item In syncTeacherPayClaimGuids
            If CSV <> "" Then CSV &= ","
            CSV &= "'" & item.ToString & "'"
        Next

        Using databaseConn As New DatabaseConnection
            ' Both the hard and soft delete branches run inside this one transaction, which is
            ' committed below.
            Using trn As SqliteTransaction = databaseConn.Connection.BeginTransaction(True)
                ' True removes the rows outright; False only flags them with RecordDeleted = 1, so
                ' the lookups below stop returning them.
                If RecordInSync = True Then
                    Using cmd As New SqliteCommand("Delete from " & tableName & " where [TeacherPayClaim] In (" & CSV & ")", databaseConn.Connection, trn)
                        Try
                            cmd.CommandType = CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            ' Failure is recorded on the reply together with the command text from
                            ' DocumentSQLiteCommand, and the method carries on to the commit.
                            result.Success = False
                            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TeacherPayClaim] In (" & CSV & ")", databaseConn.Connection, trn)
                        Try
                            cmd.CommandType = CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Commit runs after whichever branch executed, including after a caught exception.
                trn.Commit()
            End Using
        End Using
        Return result

    End Function

#End Region

#Region " Lookups "

    ''' <summary>
    ''' Retrieves the TeacherPayClaim Lookup list asynchronously.
    ''' </summary>
    ''' <param name="Predicate">Optional SQL predicate used to filter the results, in addition to the RecordDeleted constraint.
    ''' Default: ''.</param>
    ''' <returns>List of <see cref="LKTeacherPayClaimModel"/></returns>
    Public Async Function TeacherPayClaimLookupAsync(
            Optional ByVal Predicate As String = ""
            ) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))

        Dim result As New ServerLKModelListReplyContext(Of LKTeacherPayClaimModel)
        Dim resultList As New List(Of LKTeacherPayClaimModel)
        Dim tableName As String = "tblTeacherPayClaim"
        If UseMasterDatabase Then tableName &= "Master"
        Dim SQL As String = ""
        ' A non-empty sort order from GetLookupListSortOrder is used as is; otherwise rows are
        ' ordered by SourceType.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & tableName & ".SourceType"

        SQL = LookupSQL()
        ' The caller's predicate is wrapped in parentheses so that an Or inside it still stays
        ' bound by the deleted filter; for example "a=1 or b=2" becomes "where (a=1 or b=2) and
        ' tblTeacherPayClaim.RecordDeleted = 0".
        If Predicate = "" Then
            SQL &= " where " & tableName & ".RecordDeleted = 0 " & SortOrder
        Else
            SQL &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using databaseConn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, databaseConn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        ' Each row is mapped through ReadLookup, and ModelList is set only after
                        ' the reader has been fully consumed.
                        Do While rdr.Read
                            resultList.Add(TeacherPayClaimProxy.ReadLookup(rdr))
                        Loop
                    End Using
                    result.ModelList = resultList
                    Return result

                Catch ex As Exception
                    ' On failure ModelList is left unset, so callers must check Success before
                    ' reading it.
                    result.Success = False
                    result.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                    Return result

                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Retrieves the TeacherPayClaim Lookup list item asynchronously.
    ''' </summary>
    ''' <param name="TeacherPayClaim">Required to return data.</param>
    ''' <returns>Returns the requested <see cref="LKTeacherPayClaimModel"/>
    ''' </returns>
    Public Async Function TeacherPayClaimLookupItemAsync(TeacherPayClaim As Guid) As Task(Of ServerLKModelReplyContext(Of LKTeacherPayClaimModel))

        Dim result As New ServerLKModelReplyContext(Of LKTeacherPayClaimModel)
        Dim tableName As String = "tblTeacherPayClaim"
        If UseMasterDatabase Then tableName &= "Master"
        ' The lookup is reused with the Guid as a quoted equality predicate, so the deleted filter
        ' and sort order still apply.
        Dim reply As ServerLKModelListReplyContext(Of LKTeacherPayClaimModel) =
            Await TeacherPayClaimLookupAsync(
                Predicate:=String.Format(tableName & ".TeacherPayClaim = '{0}'", TeacherPayClaim)
                )
        ' FirstOrDefault leaves Model as Nothing when no undeleted row matches; on failure the
        ' error context of the list reply is copied over instead.
        If reply.Success Then result.Model = reply.ModelList.FirstOrDefault() _
    Else result.SetError(reply.ErrorContext, "")
        Return result

    End Function

#End Region

#Region " Teacher Pay Claim "

    ''' <summary>
    ''' Gets and returns lookup list for Processing Pay Claims.
    ''' </summary>
    ''' <param name="TeacherID">The unique Guid for the teacher.</param>
    ''' <param name="PayClaimDate">Payclaim date</param>
    ''' <returns>List of <see cref="TeacherPayClaim_SelectPayClaimProcessedModel"/></returns>
    Public Async Function SelectPayClaimProcessedAsync(TeacherID As Guid, PayClaimDate As Date) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimProcessedModel))

        Dim ParamString As String = "TeacherID={0}&PayClaimDate={1}"
        ' The date is converted to UTC and written as an ISO 8601 timestamp with milliseconds and
        ' a trailing Z. A Date whose Kind is Unspecified is treated as local time by
        ' ToUniversalTime, and TeacherID uses the Guid's default hyphenated text.
        Dim Params As String = String.Format(ParamString, TeacherID, PayClaimDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        ' Unlike the other methods, this query goes through GetModelListAsync with a route and
        ' query string, and ConfigureAwait(False) lets the continuation run without the calling
        ' context.
        Dim result As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimProcessedModel) = Await GetModelListAsync(Of TeacherPayClaim_SelectPayClaimProcessedModel)(
            "TeacherPayClaim/SelectPayClaimProcessed",
            Params
            ).ConfigureAwait(False)
        Return result

    End Function

    ''' <summary>
    ''' Asynchronously retrieves the TeacherPayClaim  Lookup list
    ''' by the passed in ActivityPlanYear.
    ''' </summary>
    ''' <param name="ActivityPlanYear">Unique guid for ActivityPlanYear</param>
    ''' <returns>Returns the requested <see cref="LKTeacherPayClaimModel"/>
    ''' </returns>
    Public Async Function TeacherPayClaimLookupByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTeacherPayClaimModel))

        Dim result As ServerLKModelListReplyContext(Of LKTeacherPayClaimModel)
        Dim tableName As String = "tblTeacherPayClaim"
        If UseMasterDatabase Then tableName &= "Master"
        ' The activity plan year Guid is passed as a quoted equality predicate, so results are
        ' still limited to undeleted rows and sorted like any other lookup.
        result = Await TeacherPayClaimLookupAsync(
            Predicate:=String.Format("{0}.ActivityPlanYear = '{1}'", tableName, ActivityPlanYear)
            )
        Return result


    End Function
#End Region

End Class
