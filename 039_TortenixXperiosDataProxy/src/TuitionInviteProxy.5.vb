' Deletes and looks up tuition invite rows in SQLite, using the table name with "Master" appended
' whenever UseMasterDatabase is set. The two delete methods either remove rows outright or set
' RecordDeleted = 1, depending on RecordInSync, inside a transaction opened on a
' DatabaseConnection. The lookups build their SQL from LookupSQL, add a where clause that hides
' soft-deleted rows plus an ordering, and map each row through ReadLookup. The single-item lookup
' reuses the list lookup with a key predicate. Errors are caught and written into the reply's
' ErrorContext, together with the documented command, instead of being thrown.
Option Explicit On
Option Infer On
Option Strict On


Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' When RecordInSync is True the row is physically deleted. Otherwise it is kept with
    ''' RecordDeleted = 1, and the lookups below then filter it out.
    ''' </summary>
    Public Async Function DeleteTuitionInviteToSyncAsync(ByVal RecordInSync As Boolean, ByVal TuitionInvite As System.Guid) As Task(Of ServerReplyContext)

        Dim resp As New ServerReplyContext
        Dim MainSQLTable As String
        MainSQLTable = "tblTuitionInvite"

        ' For example, with UseMasterDatabase set the statement targets tblTuitionInviteMaster
        ' instead of tblTuitionInvite.
        If UseMasterDatabase Then
            MainSQLTable = MainSQLTable & "Master"
        End If

        Using dbConnection As New DatabaseConnection

            Dim transaction As Microsoft.Data.Sqlite.SqliteTransaction

            ' Both branches run their statement on this transaction, so the command must be given
            ' it explicitly.
            transaction = dbConnection.Connection.BeginTransaction(True)
            If RecordInSync Then
                ' The Guid is bound as a parameter in its ToString form, so the column is compared
                ' against text.
                Using comm As New SqliteCommand("Delete from " & MainSQLTable & " where [TuitionInvite] = @TuitionInvite", dbConnection.Connection, transaction)
                    Try
                        comm.CommandType = System.Data.CommandType.Text

                        'Parameters
                        comm.Parameters.AddWithValue("@TuitionInvite", TuitionInvite.ToString)
                        'Execute
                        Await comm.ExecuteNonQueryAsync()

                    Catch ex As System.Exception
                        ' The caller sees the failure only through resp, which records the method
                        ' name from reflection and the command as described by ProxyHelper.
                        resp.Success = False
                        resp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        resp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                    End Try
                End Using
            Else
                Using comm As New SqliteCommand("Update " & MainSQLTable & " Set RecordDeleted = 1 where [TuitionInvite] = @TuitionInvite", dbConnection.Connection, transaction)
                    Try
                        comm.CommandType = System.Data.CommandType.Text

                        'Parameters
                        comm.Parameters.AddWithValue("@TuitionInvite", TuitionInvite.ToString)

                        'Execute
                        Await comm.ExecuteNonQueryAsync()

                    Catch ex As System.Exception
                        resp.Success = False
                        resp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        resp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                    End Try
                End Using
            End If

            ' Commit is reached after either branch, because exceptions from the command are
            ' caught inside the Using blocks.
            transaction.Commit()

        End Using

        Return resp

    End Function


    ''' <summary>
    ''' Follows the same hard-or-soft choice as the single-item delete, but one statement covers
    ''' every Guid in the list.
    ''' </summary>
    Public Async Function DeleteTuitionInviteListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTuitionInviteGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim resp As New ServerReplyContext
        Dim MainSQLTable As String
        MainSQLTable = "tblTuitionInvite"

        If UseMasterDatabase Then
            MainSQLTable = MainSQLTable & "Master"
        End If

        ' Builds a comma-separated list of quoted Guid strings. For two Guids the result is
        ' 'g1','g2': the comma goes in only before the second and later items.
        Dim inlist As String = ""
        For Each val As Guid In syncTuitionInviteGuids
            If inlist <> "" Then
                inlist &= ","
            End If
            inlist &= "'" & val.ToString & "'"
        Next

        Using dbConnection As New DatabaseConnection

            Dim transaction As Microsoft.Data.Sqlite.SqliteTransaction

            transaction = dbConnection.Connection.BeginTransaction(True)
            If RecordInSync Then
                ' The list is spliced into the SQL text rather than bound, so the statement
                ' carries no parameters.
                Using comm As New SqliteCommand("Delete from " & MainSQLTable & " where [TuitionInvite] In (" & inlist & ")", dbConnection.Connection, transaction)
                    Try
                        comm.CommandType = System.Data.CommandType.Text
                        'Execute
                        Await comm.ExecuteNonQueryAsync()
                    Catch ex As System.Exception
                        resp.Success = False
                        resp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        resp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                    End Try
                End Using
            Else
                Using comm As New SqliteCommand("Update " & MainSQLTable & " Set RecordDeleted = 1 where [TuitionInvite] In (" & inlist & ")", dbConnection.Connection, transaction)
                    Try
                        comm.CommandType = System.Data.CommandType.Text
                        'Execute
                        Await comm.ExecuteNonQueryAsync()
                    Catch ex As System.Exception
                        resp.Success = False
                        resp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        resp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                    End Try
                End Using
            End If
            transaction.Commit()
        End Using

        Return resp
    End Function


    ''' <summary>
    ''' Returns every non-deleted row matching the optional Predicate, which is raw SQL text placed
    ''' into the where clause.
    ''' </summary>
    Public Async Function TuitionInviteLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTuitionInviteModel))
        Dim resp As New ServerLKModelListReplyContext(Of LKTuitionInviteModel)
        Dim DataList As New List(Of LKTuitionInviteModel)
        Dim MainSQLTable As String = "tblTuitionInvite"

        If UseMasterDatabase Then
            MainSQLTable &= "Master"
        End If

        Dim SQL As String = ""
        Dim ListSortOrder As String = GetLookupListSortOrder()
        ' When GetLookupListSortOrder yields an empty string, rows are ordered by PupilID of the
        ' chosen table.
        If ListSortOrder = "" Then
            ListSortOrder = "order by " & MainSQLTable & ".PupilID"
        End If

        SQL = LookupSQL()

        ' The predicate is parenthesised so that an OR inside it cannot bypass the RecordDeleted
        ' filter. For example, "a or b" becomes "(a or b) and tblTuitionInvite.RecordDeleted = 0
        ' order by ...". An empty predicate leaves only the filter and ordering.
        SQL &= " where " &
            If(String.IsNullOrEmpty(Predicate), $"{MainSQLTable}.RecordDeleted = 0 {ListSortOrder}", $"({Predicate}) and {MainSQLTable}.RecordDeleted = 0 {ListSortOrder}")


        Using dbConnection As New DatabaseConnection

            Using comm As New SqliteCommand(SQL, dbConnection.Connection)
                Try
                    comm.CommandType = System.Data.CommandType.Text
                    Using reader As SqliteDataReader = Await comm.ExecuteReaderAsync()
                        While reader.Read = True
                            ' Each row is mapped through ReadLookup in reader order, so DataList
                            ' keeps the sort applied by the SQL.
                            DataList.Add(ReadLookup(reader))
                        End While
                    End Using
                    ' ModelList is set only after every row has been read. If reading throws,
                    ' DataList is not assigned to it.
                    resp.ModelList = DataList
                Catch ex As System.Exception
                    resp.Success = False
                    resp.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    resp.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(comm)
                End Try
            End Using
        End Using
        Return resp
    End Function

    ''' <summary>
    ''' Fetches one lookup model by key, reusing the list lookup's SQL, soft-delete filter and
    ''' ordering.
    ''' </summary>
    Public Async Function TuitionInviteLookupItemAsync(ByVal TuitionInvite As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKTuitionInviteModel))
        Dim resp As New ServerLKModelReplyContext(Of LKTuitionInviteModel)

        Dim MainSQLTable As String
        If UseMasterDatabase Then
            MainSQLTable = "tblTuitionInviteMaster"
        Else
            MainSQLTable = "tblTuitionInvite"
        End If

        ' The predicate compares the table's TuitionInvite column with the Guid's string form in
        ' quotes.
        Dim resplist As ServerLKModelListReplyContext(Of LKTuitionInviteModel) = Await TuitionInviteLookupAsync(String.Format(MainSQLTable & ".TuitionInvite = '{0}'", TuitionInvite))
        If resplist.Success Then
            ' FirstOrDefault yields Nothing when no row matches, which also covers a soft-deleted
            ' row.
            resp.Model = resplist.ModelList.FirstOrDefault
        Else
            ' The list call's error context is passed on, so the caller sees the original failure
            ' details.
            resp.SetError(resplist.ErrorContext, "")
        End If
        Return resp
    End Function

End Class
