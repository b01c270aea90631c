' Deletes pupil records and reads pupil lookup entries from SQLite, writing to "tblPupil", or to
' "tblPupilMaster" when UseMasterDatabase is set. The two delete methods share one pattern: when
' the record is already in sync the row is physically removed, otherwise it is only flagged with
' RecordDeleted = 1. Both run inside a transaction that commits after the branch runs. Lookups go
' through PupilLookupAsync, which always filters out flagged rows, and PupilLookupItemAsync
' narrows that same query to one PupilID.
Imports System.Data
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class PupilProxy

    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Handles one pupil; RecordInSync chooses between a hard delete and a soft-delete flag. Errors
    ''' are caught and returned in the reply instead of being thrown.
    ''' </summary>
    Public Async Function DeletePupilToSyncAsync(ByVal RecordInSync As Boolean, ByVal PupilID As Guid) As Task(Of ServerReplyContext)

        Dim scResults As New ServerReplyContext
        Dim sqlTablename As String
        sqlTablename = "tblPupil"

        ' The table name is chosen before any SQL is built, so both branches and every query in
        ' this class target the same table.
        If Me.UseMasterDatabase = True Then
            sqlTablename += "Master"
        End If

        Using sqlConn As New DatabaseConnection
            ' Commit runs after whichever branch was taken, even when that branch's command raised
            ' an exception that was caught into scResults.
            Using sqlTrans = sqlConn.Connection.BeginTransaction(True)

                If RecordInSync = True Then

                    Using sqlCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & sqlTablename & " where [PupilID] = @PupilID", sqlConn.Connection, sqlTrans)
                        Try
                            sqlCmd.CommandType = Data.CommandType.Text

                            ' The Guid is bound as its string form, so the stored PupilID values
                            ' are compared as text.
                            sqlCmd.Parameters.AddWithValue("@PupilID", PupilID.ToString())
                            Await sqlCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            scResults.Success = False
                            scResults.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            scResults.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try

                    End Using

                Else

                    ' Keeps the row but marks it deleted, so the lookup queries' "RecordDeleted =
                    ' 0" filter hides it from then on.
                    Using sqlCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & sqlTablename & " Set RecordDeleted = 1 where [PupilID] = @PupilID", sqlConn.Connection, sqlTrans)
                        Try
                            sqlCmd.CommandType = Data.CommandType.Text

                            sqlCmd.Parameters.AddWithValue("@PupilID", PupilID.ToString)
                            Await sqlCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            scResults.Success = False
                            scResults.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            scResults.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try

                    End Using

                End If

                sqlTrans.Commit()

            End Using
        End Using

        Return scResults

    End Function

    ''' <summary>
    ''' Does the same work as DeletePupilToSyncAsync for many pupils in one statement, with the IDs
    ''' written directly into an IN list instead of bound parameters.
    ''' </summary>
    Public Async Function DeletePupilListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPupilIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim scResults As New ServerReplyContext
        Dim sqlTablename As String
        sqlTablename = "tblPupil"

        If Me.UseMasterDatabase = True Then
            sqlTablename += "Master"
        End If

        ' For Guids a and b the loop yields "'a','b'": a comma goes before every item except the
        ' first, and each ID is quoted. An empty list leaves the string empty, so the statement
        ' ends in "In ()".
        Dim sqlPupilIDList As String = ""

        For Each itm In syncPupilIDGuids
            If sqlPupilIDList <> "" Then
                sqlPupilIDList += ","
            End If
            sqlPupilIDList += "'" + itm.ToString + "'"
        Next

        Using sqlConn As New DatabaseConnection
            Using sqlTrans = sqlConn.Connection.BeginTransaction(True)

                If RecordInSync = True Then

                    Using sqlCmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & sqlTablename & " where [PupilID] In (" & sqlPupilIDList & ")", sqlConn.Connection, sqlTrans)
                        Try
                            sqlCmd.CommandType = Data.CommandType.Text

                            Await sqlCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            scResults.Success = False
                            scResults.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            scResults.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try

                    End Using

                Else

                    Using sqlCmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & sqlTablename & " Set RecordDeleted = 1 where [PupilID] In (" & sqlPupilIDList & ")", sqlConn.Connection, sqlTrans)
                        Try
                            sqlCmd.CommandType = Data.CommandType.Text

                            Await sqlCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            scResults.Success = False
                            scResults.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            scResults.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
                        End Try

                    End Using

                End If

                ' Both branches share one transaction, so the whole list is deleted or flagged by
                ' a single statement.
                sqlTrans.Commit()

            End Using
        End Using

        Return scResults

    End Function

#Region "Pupil Lookups"
    ''' <summary>
    ''' Predicate is raw SQL placed before the deleted-row filter and wrapped in parentheses, so an
    ''' OR inside it cannot bypass "RecordDeleted = 0".
    ''' </summary>
    Public Async Function PupilLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        'Get the name of the tables. 
        Dim scResults As New ServerLKModelListReplyContext(Of LKPupilModel)

        Dim lResults As New List(Of LKPupilModel)

        Dim sqlTableName As String
        sqlTableName = "tblPupil"

        If Me.UseMasterDatabase = True Then
            sqlTableName += "Master"
        End If

        Dim strSQL As String = ""
        strSQL = ""
        ' The configured sort order is used when present; an empty result falls back to ordering
        ' by PupilNo.
        Dim strSQLSort As String = GetLookupListSortOrder()

        If strSQLSort = "" Then
            strSQLSort = "order by " & sqlTableName & ".PupilNo"
        End If

        ' LookupSQL supplies the start of the statement, and the where clause and sort are
        ' appended to its text.
        strSQL = LookupSQL()

        If Predicate = "" Then
            strSQL += " where " & sqlTableName & ".RecordDeleted = 0 " & strSQLSort
        Else
            ' With Predicate "x = 1" on the master table, this appends " where (x = 1) and
            ' tblPupilMaster.RecordDeleted = 0 order by tblPupilMaster.PupilNo".
            strSQL += " where (" & Predicate & ") and " & sqlTableName & ".RecordDeleted = 0 " & strSQLSort
        End If

        Using sqlConn As New DatabaseConnection
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(strSQL, sqlConn.Connection)
                Try
                    cmd.CommandType = Data.CommandType.Text

                    Using tdr = Await cmd.ExecuteReaderAsync()
                        Do While tdr.Read

                            ' ReadLookup turns each current reader row into one LKPupilModel.
                            lResults.Add(ReadLookup(tdr))
                        Loop
                    End Using

                    ' ModelList is assigned only after every row has been read, so a failure
                    ' partway through leaves it unset.
                    scResults.ModelList = lResults

                Catch ex As Exception
                    scResults.Success = False
                    scResults.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    scResults.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try

            End Using
        End Using
        Return scResults


    End Function

    ''' <summary>
    ''' Reuses PupilLookupAsync with an equality predicate, so a pupil flagged as deleted comes back
    ''' with no model.
    ''' </summary>
    Public Async Function PupilLookupItemAsync(ByVal PupilID As Guid) As Task(Of ServerLKModelReplyContext(Of LKPupilModel))
        Dim scResults As New ServerLKModelReplyContext(Of LKPupilModel)

        Dim sqlTablename As String
        sqlTablename = "tblPupil"

        If Me.UseMasterDatabase = True Then
            sqlTablename += "Master"
        End If

        ' The Guid is formatted into quotes as text, which matches the string form the delete
        ' methods bind.
        Dim lkupResults = Await PupilLookupAsync(String.Format(sqlTablename & ".PupilID = '{0}'", PupilID))


        If lkupResults.Success = True Then
            ' FirstOrDefault gives Nothing when no row matched, so a missing pupil still counts as
            ' success with an empty Model.
            scResults.Model = lkupResults.ModelList.FirstOrDefault()
        Else
            ' On failure the inner lookup's error context is passed into this reply.
            scResults.SetError(lkupResults.ErrorContext, "")
        End If


        Return scResults

    End Function

#End Region

End Class
