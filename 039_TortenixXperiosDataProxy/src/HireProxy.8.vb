' Removes hire records for sync, either deleting rows outright or flagging them with RecordDeleted
' = 1, and reads hire lookup models while skipping flagged rows. Each method picks tblHire or
' tblHireMaster from UseMasterDatabase, so deletes and lookups address the same table for a given
' proxy state. The delete methods run one command inside a transaction on a new DatabaseConnection
' and report failures through the reply object instead of throwing. The single-item lookup calls
' the list lookup with a HireID predicate, so both share the same base SQL, deleted-row filter and
' sort order.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite

Partial Public Class HireProxy
    Inherits TortenixBaseProxy

#Region "Delete To Sync"

    ''' <summary>
    ''' RecordInSync True removes the row; False keeps it and sets RecordDeleted to 1, which
    ''' HireLookupAsync then filters out.
    ''' </summary>
    Public Async Function DeleteHireToSyncAsync(ByVal RecordInSync As Boolean, ByVal HireID As Guid) As Task(Of ServerReplyContext)

        Dim syncReply As New ServerReplyContext()
        Dim tblName = "tblHire"
        If Me.UseMasterDatabase() = True Then
            ' Appending gives tblHireMaster, the same name HireLookupItemAsync spells out in full.
            tblName &= "Master"
        End If
        Using dbc As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so no write
            ' lock is taken until the statement runs.
            Using transaction = dbc.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Dim cmdDelete As New SqliteCommand("Delete from " & tblName & " where [HireID] = @HireID", dbc.Connection, transaction)
                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            ' The Guid is bound as its default hyphenated string, so a row matches
                            ' only if HireID is stored as text in that same form.
                            cmdDelete.Parameters.AddWithValue("@HireID", HireID.ToString())
                            Await cmdDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            syncReply.Success = False
                            ' Errors are captured into the reply rather than rethrown, with the
                            ' command text attached, so callers must check Success.
                            syncReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            syncReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Dim cmdUpdate As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [HireID] = @HireID", dbc.Connection, transaction)
                    Using cmdUpdate
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            cmdUpdate.Parameters.AddWithValue("@HireID", HireID.ToString())
                            Await cmdUpdate.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            syncReply.Success = False
                            syncReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            syncReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If
                ' Commit is reached after either branch, also after a caught error, because the
                ' catch blocks do not leave the Using.
                transaction.Commit()
            End Using
        End Using

        Return syncReply

    End Function

    ''' <summary>
    ''' Same choice between removing rows and setting RecordDeleted, applied to many IDs in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteHireListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncHireIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim syncReply As New ServerReplyContext()
        Dim tblName = "tblHire"
        If Me.UseMasterDatabase() = True Then
            tblName &= "Master"
        End If
        Dim guidString = ""
        ' Two Guids g1 and g2 give 'g1','g2'; an empty list leaves the string empty and the
        ' statement ends with In ().
        For Each g As Guid In syncHireIDGuids
            If guidString <> "" Then guidString = guidString & ","
            guidString = guidString & "'" & g.ToString() & "'"
        Next
        Using dbc As New DatabaseConnection
            Using transaction = dbc.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' The ID list is written into the SQL text, so no parameters are added to this
                    ' command.
                    Dim cmdDelete As New SqliteCommand("Delete from " & tblName & " where [HireID] In (" & guidString & ")", dbc.Connection, transaction)
                    Using cmdDelete
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            Await cmdDelete.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            syncReply.Success = False
                            syncReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            syncReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Dim cmdUpdate As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [HireID] In (" & guidString & ")", dbc.Connection, transaction)
                    Using cmdUpdate
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            Await cmdUpdate.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            syncReply.Success = False
                            syncReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            syncReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If
                transaction.Commit()
            End Using
        End Using

        Return syncReply

    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Predicate is an SQL fragment inserted as written; callers may qualify columns with the table
    ''' name, as HireLookupItemAsync does.
    ''' </summary>
    Public Async Function HireLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKHireModel))

        Dim lReply As New ServerLKModelListReplyContext(Of LKHireModel)
        Dim lData As New List(Of LKHireModel)

        Dim tblName = "tblHire"
        If Me.UseMasterDatabase() = True Then
            tblName &= "Master"
        End If

        Dim SQL As String = ""
        Dim sortOrder = Me.GetLookupListSortOrder()
        ' With no configured order, rows sort by ApplicationDateTime, e.g. order by
        ' tblHireMaster.ApplicationDateTime on the master table.
        If sortOrder = "" Then sortOrder = "order by " & tblName & ".ApplicationDateTime"

        SQL = Me.LookupSQL()
        If Predicate = "" Then
            SQL = SQL & " where " & tblName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' The parentheses keep an OR inside the predicate from escaping the deleted-row
            ' filter: a or b becomes (a or b) and RecordDeleted = 0.
            SQL = SQL & " where (" & Predicate & ") and " & tblName & ".RecordDeleted = 0 " & sortOrder
        End If

        Using dbc As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, dbc.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using dr = Await cmd.ExecuteReaderAsync()
                        Do While dr.Read()
                            ' ReadLookup maps each row, so its column reads must match the select
                            ' list from LookupSQL.
                            lData.Add(ReadLookup(dr))
                        Loop
                    End Using
                    lReply.ModelList = lData
                    Return lReply
                Catch ex As Exception
                    ' On failure ModelList is not assigned here, and the reply carries the error
                    ' plus the command text.
                    lReply.Success = False
                    lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return lReply
                End Try
            End Using
        End Using

    End Function

    Public Async Function HireLookupItemAsync(ByVal HireID As Guid) As Task(Of ServerLKModelReplyContext(Of LKHireModel))

        Dim lReply As New ServerLKModelReplyContext(Of LKHireModel)
        Dim tblName = If(Me.UseMasterDatabase() = True, "tblHireMaster", "tblHire")
        ' Going through the list lookup means the RecordDeleted filter applies, so a flagged hire
        ' is not found here.
        Dim lrm = Await Me.HireLookupAsync(String.Format(tblName & ".HireID = '{0}'", HireID))
        If lrm.Success Then
            ' FirstOrDefault gives Nothing when no row matches, so a missing hire is not reported
            ' as an error.
            lReply.Model = lrm.ModelList.FirstOrDefault()
        Else
            ' A failed list lookup passes its error context on to this single-item reply.
            lReply.SetError(lrm.ErrorContext, "")
        End If
        Return lReply

    End Function

#End Region

End Class
