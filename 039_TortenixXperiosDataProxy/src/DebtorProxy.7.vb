' Removes debtor rows from the local SQLite store and reads debtor lookup rows from it, using
' tblDebtor, or tblDebtorMaster when UseMasterDatabase is set. The two delete methods either
' delete rows outright or only set their RecordDeleted flag, depending on RecordInSync, and each
' runs in its own transaction. DebtorLookupItemAsync builds a key predicate and passes it to
' DebtorLookupAsync, which always adds the RecordDeleted = 0 filter. Failures are reported through
' the reply context's Success and ErrorContext rather than thrown.
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Deletes the row when RecordInSync is True, otherwise only marks it with RecordDeleted = 1 so
    ''' the row is kept. A database error is caught and recorded in res, with the command text
    ''' attached.
    ''' </summary>
    Public Async Function DeleteDebtorToSyncAsync(ByVal RecordInSync As Boolean, ByVal Debtor As Guid) As Task(Of Core.ServerReplyContext)

        Dim res As New Core.ServerReplyContext
        Dim SQL As String
        Dim table As String = "tblDebtor"
        ' The master flag only adds a suffix, so "tblDebtor" becomes "tblDebtorMaster" and both
        ' tables need the same columns.
        If UseMasterDatabase Then table &= "Master"
        Dim conn As DatabaseConnection
        conn = New DatabaseConnection

        Using conn
            ' With Microsoft.Data.Sqlite, passing True asks for a deferred transaction, which
            ' takes its lock at the first statement rather than at once.
            Using Trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    SQL = "Delete from " & table & " where [Debtor] = @Debtor"
                    Using delCmd As New SqliteCommand(SQL, conn.Connection, Trans)
                        delCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound as Guid.ToString text, so it matches only if the
                            ' stored Debtor values use the same hyphenated text format.
                            delCmd.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                            Await delCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                        End Try
                    End Using
                Else
                    SQL = "Update " & table & " Set RecordDeleted = 1 where [Debtor] = @Debtor"
                    Using updCmd As New SqliteCommand(SQL, conn.Connection, Trans)
                        updCmd.CommandType = CommandType.Text
                        Try
                            updCmd.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                            Await updCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
                        End Try
                    End Using
                End If
                ' The commit runs after either branch, including when the catch above recorded an
                ' error.
                Trans.Commit()
            End Using
        End Using

        Return res

    End Function


    ''' <summary>
    ''' Works like DeleteDebtorToSyncAsync, but acts on a set of debtors with one IN statement in a
    ''' single transaction.
    ''' </summary>
    Public Async Function DeleteDebtorListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDebtorGuids As List(Of Guid)) As Task(Of Core.ServerReplyContext)

        Dim res As New Core.ServerReplyContext
        Dim SQL As String
        Dim table As String = "tblDebtor"
        If UseMasterDatabase Then table &= "Master"
        Dim strDebts As String = ""
        ' Builds the IN list text. For two GUIDs a and b, strDebts becomes 'a','b', with a comma
        ' only before the second and later items.
        For Each g As Guid In syncDebtorGuids
            If strDebts <> "" Then strDebts &= ","
            strDebts &= "'" & g.ToString & "'"
        Next
        Dim conn As DatabaseConnection
        conn = New DatabaseConnection

        Using conn
            Using Trans As SqliteTransaction = conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The GUIDs are written into the SQL text itself rather than bound, so this
                    ' command has no parameters.
                    SQL = "Delete from " & table & " where [Debtor] In (" & strDebts & ")"
                    Using delCmd As New SqliteCommand(SQL, conn.Connection, Trans)
                        delCmd.CommandType = CommandType.Text
                        Try
                            Await delCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(delCmd)
                        End Try
                    End Using
                Else
                    SQL = "Update " & table & " Set RecordDeleted = 1 where [Debtor] In (" & strDebts & ")"
                    Using updCmd As New SqliteCommand(SQL, conn.Connection, Trans)
                        updCmd.CommandType = CommandType.Text
                        Try
                            Await updCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updCmd)
                        End Try
                    End Using
                End If
                Trans.Commit()
            End Using
        End Using

        Return res

    End Function


    ''' <summary>
    ''' Returns the lookup rows that are not soft-deleted, optionally narrowed by a SQL predicate on
    ''' the debtor table, in the configured sort order.
    ''' </summary>
    Public Async Function DebtorLookupAsync(Optional ByVal Predicate As String = "") As Task(Of Core.ServerLKModelListReplyContext(Of LKDebtorModel))

        Dim res As New Core.ServerLKModelListReplyContext(Of LKDebtorModel)
        Dim lst As New List(Of LKDebtorModel)
        Dim tbl As String = "tblDebtor"
        If UseMasterDatabase Then tbl &= "Master"
        Dim sCommand As String = ""
        Dim strOrderBy As String = GetLookupListSortOrder()
        ' When no lookup sort order is configured, rows fall back to ordering by AccountNo.
        If strOrderBy = "" Then strOrderBy = "order by " & tbl & ".AccountNo"
        sCommand = LookupSQL()
        If Predicate = "" Then
            sCommand &= " where " & tbl & ".RecordDeleted = 0 " & strOrderBy
        Else
            ' The caller's predicate is wrapped in parentheses, so an OR inside it cannot bypass
            ' the RecordDeleted = 0 filter.
            sCommand &= " where (" & Predicate & ") and " & tbl & ".RecordDeleted = 0 " & strOrderBy
        End If
        Dim conn As DatabaseConnection = New DatabaseConnection
        Using conn
            Using cmd As New SqliteCommand(sCommand, conn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using r As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While r.Read
                            ' ReadLookup maps each row of the LookupSQL result into a
                            ' LKDebtorModel.
                            lst.Add(ReadLookup(r))
                        End While
                    End Using
                    ' ModelList is only assigned once every row has been read; after an error it
                    ' keeps its initial value.
                    res.ModelList = lst
                Catch ex As Exception
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using

        Return res

    End Function

    ''' <summary>
    ''' Returns a single debtor lookup model by key, reusing the list lookup, so soft-deleted
    ''' debtors are not returned.
    ''' </summary>
    Public Async Function DebtorLookupItemAsync(ByVal Debtor As Guid) As Task(Of Core.ServerLKModelReplyContext(Of LKDebtorModel))

        Dim res As New Core.ServerLKModelReplyContext(Of LKDebtorModel)

        Dim Tbl As String
        Tbl = If(UseMasterDatabase, "tblDebtorMaster", "tblDebtor")
        ' The predicate is qualified with the table name, giving for example tblDebtor.Debtor =
        ' '<guid>' for DebtorLookupAsync to wrap.
        Dim lkRes = Await DebtorLookupAsync(String.Format(Tbl & ".Debtor = '{0}'", Debtor))
        If lkRes.Success Then
            ' FirstOrDefault returns Nothing when no matching row exists, so a missing debtor
            ' still counts as a successful reply.
            res.Model = lkRes.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error context into this reply.
            res.SetError(lkRes.ErrorContext, "")
        End If

        Return res

    End Function

End Class
