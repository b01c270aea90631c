Imports Tortenix.Core
Imports System.Reflection
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the non-deleted delegates whose LeaveReason matches, in lookup sort order; a query
    ''' that finds no rows returns an empty list, not an error.
    ''' </summary>
    Public Async Function EventDelegateLookupByLeaveReasonAsync(ByVal LeaveReason As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))
        Dim LookupReply As New ServerModelListReplyContext(Of LKEventDelegateModel)
        Dim ValidateReply As ServerObjectReplyContext(Of Boolean)
        Dim QueryString As String
        Dim TableName As String
        Dim strLookupOrderBy As String

        ' The table check runs first so a failed check returns its own error before any query is
        ' built.
        ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            ' send it back (definitely an error)...
            LookupReply.Success = False
            LookupReply.ErrorContext = ValidateReply.ErrorContext
            Return LookupReply

        End If

        TableName = "tblEventDelegate"

        If (UseMasterDatabase) Then
            ' Local and master tables are read through the same connection and differ only in
            ' name, so the where and order clauses must use TableName.
            TableName = TableName & "Master"

        End If
        QueryString = ""

        '!! EDIT !!
        ' get the sort order for the lookup list, if there is a sort order available...
        strLookupOrderBy = GetLookupListSortOrder()

        ' With no configured sort order, results fall back to EventID order.
        If strLookupOrderBy = "" Then
            strLookupOrderBy = "order by " & TableName & ".EventID"

        End If

        ' start with "select" and the built select statement for this object		
        QueryString = LookupSQL(UseMasterDatabase)

        '!! EDIT !!
        ' add the "where" clause...
        QueryString = QueryString & " where " & TableName & ".LeaveReason = '{0}' and " & TableName & ".RecordDeleted=0 " & strLookupOrderBy
        ' The Guid fills {0} in its default hyphenated text form, so only rows stored in that same
        ' text form match.
        Using cmdLookup As New SqliteCommand(String.Format(QueryString, LeaveReason), LocalDatabase.LocalDatabaseConnection)
            Try
                ' create the command...
                cmdLookup.CommandType = CommandType.Text
                ' run the query...
                Using readerLookup = Await cmdLookup.ExecuteReaderAsync
                    ' read each item...
                    Do While readerLookup.Read()
                        ' create the item and add it to the list...
                        LookupReply.ModelList.Add(ReadLookup(readerLookup))

                    Loop
                End Using
                Return LookupReply

            Catch ex As Exception
                ' record the error...
                LookupReply.Success = False
                LookupReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' The command text, including the formatted Guid, is kept with the error.
                LookupReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdLookup)
                Return LookupReply

            End Try
        End Using
    End Function

End Class
