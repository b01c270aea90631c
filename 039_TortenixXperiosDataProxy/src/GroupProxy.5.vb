' Deletes group rows from a SQLite store and looks them up, choosing at each call between the
' tblGroup table and its Master counterpart according to UseMasterDatabase. The two delete
' functions either remove rows outright, when the record is already in sync, or only set
' RecordDeleted = 1 so the deletion can still be synchronised. Each delete runs in its own
' transaction on a new DatabaseConnection. The lookups return only rows whose RecordDeleted is 0,
' and the single-item lookup builds a predicate and reuses the list lookup. Errors are caught and
' reported through the returned reply context instead of being thrown.
Option Explicit On
Option Strict On

Imports System.Data.Common
Imports System.Reflection

Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

#Region " DeleteGroupListToSyncAsync(syncGroupIDGuids) "
    Public Async Function DeleteGroupToSyncAsync(RecordInSync As Boolean, GroupID As Guid) As Task(Of ServerReplyContext)
        Dim cmDelete As SqliteCommand
        Dim cmDeleteGroup As SqliteCommand

        Dim context As New ServerReplyContext

        Dim strTableName As String = "tblGroup"

        ' With UseMasterDatabase set, the table name becomes tblGroupMaster. Otherwise it stays
        ' tblGroup.
        If Me.UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Using conn As New DatabaseConnection
            Using trn = conn.Connection.BeginTransaction(True)

                If RecordInSync = True Then

                    cmDeleteGroup = New SqliteCommand("Delete from " & strTableName & " where [GroupID] = @GroupID", conn.Connection, trn)
                    Using cmDeleteGroup
                        Try
                            cmDeleteGroup.CommandType = CommandType.Text
                            cmDeleteGroup.Parameters.AddWithValue("@GroupID", GroupID.ToString)
                            Await cmDeleteGroup.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDeleteGroup)
                        End Try
                    End Using
                Else

                    cmDelete = New SqliteCommand("Update " + strTableName + " Set RecordDeleted = 1 where [GroupID] = @GroupID", conn.Connection, trn)
                    Using cmDelete
                        Try
                            cmDelete.CommandType = CommandType.Text
                            cmDelete.Parameters.AddWithValue("@GroupID", GroupID.ToString)
                            Await cmDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)
                        End Try
                    End Using
                End If
                ' Commit follows either branch, even after a caught failure. The outcome is known
                ' to callers only through context.
                trn.Commit()
            End Using
        End Using

        Return context
    End Function

    ''' <summary>
    ''' Makes the same in-sync or flag-only choice as DeleteGroupToSyncAsync, but for many IDs in a
    ''' single statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteGroupListToSyncAsync(RecordInSync As Boolean, syncGroupIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim cmDelete As SqliteCommand
        Dim cmDeleteGroup As SqliteCommand

        Dim context As New ServerReplyContext

        Dim strTableName As String = "tblGroup"

        If Me.UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Dim strItemList As String = ""

        ' Builds the In list from quoted GUID strings, adding a comma before every item except the
        ' first. For example, two IDs give 'id1','id2'. The values go into the SQL text rather
        ' than into parameters.
        For Each gde As Guid In syncGroupIDGuids
            If strItemList <> "" Then
                strItemList = strItemList + ","
            End If
            strItemList = strItemList + "'" + gde.ToString + "'"
        Next

        Using conn As New DatabaseConnection
            Using trn = conn.Connection.BeginTransaction(True)

                If RecordInSync = True Then

                    cmDeleteGroup = New SqliteCommand("Delete from " & strTableName & " where [GroupID] In (" + strItemList + ")", conn.Connection, trn)
                    Using cmDeleteGroup
                        Try
                            cmDeleteGroup.CommandType = CommandType.Text
                            ' No parameters are added because the IDs are already part of the
                            ' command text.
                            Await cmDeleteGroup.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDeleteGroup)
                        End Try
                    End Using
                Else

                    cmDelete = New SqliteCommand("Update " + strTableName + " Set RecordDeleted = 1 where [GroupID] In (" + strItemList + ")", conn.Connection, trn)
                    Using cmDelete
                        Try
                            cmDelete.CommandType = CommandType.Text
                            Await cmDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            context.Success = False
                            context.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                            context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)
                        End Try
                    End Using
                End If
                ' As in the single-ID version, the commit runs whether or not the command failed.
                trn.Commit()
            End Using
        End Using

        Return context
    End Function
#End Region

#Region " lookup"
    ''' <summary>
    ''' Predicate is a raw SQL condition appended to the text from LookupSQL. An empty Predicate
    ''' returns every group that is not flagged deleted.
    ''' </summary>
    Public Async Function GroupLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim _rc As New ServerLKModelListReplyContext(Of LKGroupModel)
        Dim ListOfGroups As New List(Of LKGroupModel)

        Dim strTableName As String = "tblGroup"

        If Me.UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Dim strSQL As String = ""
        Dim strOrderBy As String = Me.GetLookupListSortOrder

        ' An empty sort order from GetLookupListSortOrder falls back to ordering by the table's
        ' GroupDsc column.
        If strOrderBy = "" Then
            strOrderBy = "order by " + strTableName + ".GroupDsc"
        End If

        strSQL = LookupSQL()

        If Predicate = "" Then
            strSQL = strSQL & " where " + strTableName + ".RecordDeleted = 0 " & strOrderBy
        Else
            ' The predicate is wrapped in parentheses so that an Or inside it cannot bypass the
            ' deleted filter. For example, "A or B" becomes "where (A or B) and
            ' tblGroup.RecordDeleted = 0".
            strSQL = strSQL & " where (" & Predicate & ") and " + strTableName + ".RecordDeleted = 0 " & strOrderBy
        End If

        Using conn As New DatabaseConnection
            Using cm As New SqliteCommand(strSQL, conn.Connection)
                Try
                    cm.CommandType = CommandType.Text
                    Using rdr As SqliteDataReader = Await cm.ExecuteReaderAsync
                        Do While rdr.Read
                            ' Each row is mapped to an LKGroupModel by ReadLookup.
                            ListOfGroups.Add(GroupProxy.ReadLookup(rdr))
                        Loop
                    End Using
                    ' ModelList is assigned only after every row has been read, so this method
                    ' does not assign it when reading fails.
                    _rc.ModelList = ListOfGroups
                Catch ex As Exception
                    _rc.Success = False
                    _rc.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    _rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
                End Try
            End Using
        End Using

        Return _rc
    End Function

    ''' <summary>
    ''' Finds a single group by passing the list lookup a predicate of the form tblGroup.GroupID =
    ''' '&lt;guid&gt;', or tblGroupMaster.GroupID in master mode.
    ''' </summary>
    Public Async Function GroupLookupItemAsync(GroupID As Guid) As Task(Of ServerLKModelReplyContext(Of LKGroupModel))
        Dim _rc As New ServerLKModelReplyContext(Of LKGroupModel)
        Dim strTableName As String

        strTableName = If(Me.UseMasterDatabase, "tblGroupMaster", "tblGroup")

        Dim _rcm As ServerLKModelListReplyContext(Of LKGroupModel) = Await Me.GroupLookupAsync(String.Format(strTableName & ".GroupID = '{0}'", GroupID))

        If _rcm.Success Then
            ' FirstOrDefault yields Nothing when no non-deleted group has that ID.
            _rc.Model = _rcm.ModelList.FirstOrDefault
        Else
            ' On failure, the error context from the list lookup is passed on through SetError.
            _rc.SetError(_rcm.ErrorContext)
        End If

        Return _rc
    End Function
#End Region

End Class
