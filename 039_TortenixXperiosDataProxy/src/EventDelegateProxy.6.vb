' Deletes and looks up event delegate rows in a SQLite table named tblEventDelegate, or
' tblEventDelegateMaster when UseMasterDatabase is True. Each delete method opens a new
' DatabaseConnection, runs one statement inside a transaction and then commits. When the record is
' in sync, that statement removes the rows. Otherwise it sets RecordDeleted = 1 so the rows stay
' in the table. Lookups join LookupSQL with a filter that skips rows marked RecordDeleted and a
' sort order, and map each row with ReadLookup; the single-item lookup reuses the list lookup with
' a key predicate. Errors thrown while running a command are caught and returned in the reply's
' ErrorContext along with a description of the command.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Text.Json

Imports System.Data
Imports System.Text.Json.Serialization

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Removes or soft-deletes the row for one EventDelegate key, choosing the statement by
    ''' RecordInSync.
    ''' </summary>
    Public Async Function DeleteEventDelegateToSyncAsync(ByVal RecordInSync As Boolean, ByVal EventDelegate As Guid) As Task(Of ServerReplyContext)
        Dim retVal As New ServerReplyContext()
        Dim tblPrefix As String
        tblPrefix = "tblEventDelegate"
        ' For example, with UseMasterDatabase True the table name becomes
        ' "tblEventDelegateMaster"; every method here builds its name this same way.
        If UseMasterDatabase = True Then
            tblPrefix = tblPrefix & "Master"
        End If
        Using db As DatabaseConnection = New DatabaseConnection()
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                ' A record already in sync is removed outright; any other record only gets
                ' RecordDeleted = 1, which the lookups below filter out.
                If RecordInSync = True Then
                    Dim sqlDeleteSync As SqliteCommand
                    sqlDeleteSync = New SqliteCommand("Delete from " & tblPrefix & " where [EventDelegate] = @EventDelegate", db.Connection, trans)

                    Using sqlDeleteSync
                        sqlDeleteSync.CommandType = CommandType.Text
                        Try
                            ' The key is bound as a parameter in its Guid text form.
                            sqlDeleteSync.Parameters.AddWithValue("@EventDelegate", EventDelegate.ToString())
                            Await sqlDeleteSync.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            retVal.Success = False
                            ' Success is only ever set here, to False, and the error context names
                            ' the current method.
                            retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDeleteSync)
                        End Try
                    End Using
                Else
                    Dim sqlDeleteSync As SqliteCommand
                    sqlDeleteSync = New SqliteCommand("Update " & tblPrefix & " Set RecordDeleted = 1 where [EventDelegate] = @EventDelegate", db.Connection, trans)
                    Using sqlDeleteSync
                        sqlDeleteSync.CommandType = CommandType.Text
                        Try
                            sqlDeleteSync.Parameters.AddWithValue("@EventDelegate", EventDelegate.ToString())
                            Await sqlDeleteSync.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            retVal.Success = False
                            retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDeleteSync)
                        End Try
                    End Using
                End If
                ' Commits whatever the chosen statement changed within this transaction.
                trans.Commit()
            End Using
        End Using
        Return retVal
    End Function
    ''' <summary>
    ''' Does the same as the single-key delete, but for many keys in one statement and one
    ''' transaction.
    ''' </summary>
    Public Async Function DeleteEventDelegateListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncEventDelegateGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim retVal As New ServerReplyContext()
        Dim tblPrefix As String
        tblPrefix = "tblEventDelegate"
        If UseMasterDatabase = True Then
            tblPrefix = tblPrefix & "Master"
        End If
        ' Builds a quoted, comma-separated key list, so two Guids a and b become 'a','b'. An empty
        ' input list leaves objList empty, and the statement then reads In ().
        Dim objList As String = ""
        For Each obj In syncEventDelegateGuids
            If objList <> "" Then
                objList = objList & ","
            End If
            objList = objList & "'" & obj.ToString() & "'"
        Next
        Using db As DatabaseConnection = New DatabaseConnection()
            Using trans As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Dim sqlDeleteSync As SqliteCommand
                    ' The key list is placed inline in the SQL text, so no parameters are added to
                    ' this command.
                    sqlDeleteSync = New SqliteCommand("Delete from " & tblPrefix & " where [EventDelegate] In (" & objList & ")", db.Connection, trans)

                    Using sqlDeleteSync
                        sqlDeleteSync.CommandType = CommandType.Text
                        Try

                            Await sqlDeleteSync.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            retVal.Success = False
                            retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDeleteSync)
                        End Try
                    End Using
                Else
                    Dim sqlDeleteSync As SqliteCommand
                    sqlDeleteSync = New SqliteCommand("Update " & tblPrefix & " Set RecordDeleted = 1 where [EventDelegate] In (" & objList & ")", db.Connection, trans)
                    Using sqlDeleteSync
                        sqlDeleteSync.CommandType = CommandType.Text
                        Try

                            Await sqlDeleteSync.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            retVal.Success = False
                            retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlDeleteSync)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using
        Return retVal
    End Function

    ''' <summary>
    ''' Returns every row not marked RecordDeleted, optionally narrowed by an SQL condition in
    ''' Predicate, read into LKEventDelegateModel items.
    ''' </summary>
    Public Async Function EventDelegateLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateModel))
        Dim retVal As New ServerLKModelListReplyContext(Of LKEventDelegateModel)
        Dim Readings As List(Of LKEventDelegateModel) = New List(Of LKEventDelegateModel)
        Dim tblPrefix As String
        tblPrefix = "tblEventDelegate"
        If UseMasterDatabase = True Then
            tblPrefix = tblPrefix & "Master"
        End If
        Dim strSql As String = ""
        ' An empty string from GetLookupListSortOrder falls back to ordering by EventID.
        Dim sort As String = GetLookupListSortOrder()
       If sort = "" Then
            sort = "order by " & tblPrefix & ".EventID"
        End If
        ' LookupSQL supplies the start of the query; the where clause and sort are appended after
        ' it.
        strSql = LookupSQL()
        If Predicate = "" Then
            strSql = strSql & " where " & tblPrefix & ".RecordDeleted = 0 " & sort
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass the
            ' RecordDeleted = 0 filter.
            strSql = strSql & " where (" & Predicate & ") and " & tblPrefix & ".RecordDeleted = 0 " & sort
        End If
        Using db As DatabaseConnection = New DatabaseConnection()
            Using sqlLookup As SqliteCommand = New SqliteCommand(strSql, db.Connection)
                Try
                    sqlLookup.CommandType = CommandType.Text
                    Using reader = Await sqlLookup.ExecuteReaderAsync()
                        ' ReadLookup turns the reader's current row into one model item.
                        While reader.Read()
                            Readings.Add(ReadLookup(reader))
                        End While
                    End Using
                    ' ModelList is assigned only when every row was read without an exception.
                    retVal.ModelList = Readings
                Catch ex As Exception
                    retVal.Success = False
                    retVal.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookup)
                End Try
            End Using
        End Using
        Return retVal
    End Function

    ''' <summary>
    ''' Fetches a single lookup item by key by running the list lookup with an equality predicate on
    ''' the EventDelegate column.
    ''' </summary>
    Public Async Function EventDelegateLookupItemAsync(ByVal EventDelegate As Guid) As Task(Of ServerLKModelReplyContext(Of LKEventDelegateModel))
        Dim retVal As New ServerLKModelReplyContext(Of LKEventDelegateModel)
        Dim tblPrefix As String
        tblPrefix = "tblEventDelegate"
        If UseMasterDatabase = True Then
            tblPrefix = tblPrefix & "Master"
        End If
        ' The Guid is formatted into the predicate string, giving for example
        ' tblEventDelegate.EventDelegate = '<guid>'.
        Dim lookup = Await EventDelegateLookupAsync(String.Format(tblPrefix & ".EventDelegate = '{0}'", EventDelegate))
        If lookup.Success = True Then
            ' FirstOrDefault yields Nothing when no row matches or the row is soft-deleted.
            retVal.Model = lookup.ModelList.FirstOrDefault()
        Else
            ' On failure, the list lookup's error context is passed on unchanged.
            retVal.SetError(lookup.ErrorContext, "")
        End If
        Return retVal
    End Function

End Class
