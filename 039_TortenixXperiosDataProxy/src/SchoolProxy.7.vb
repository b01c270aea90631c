' Deletes school rows for synchronisation and serves school lookup lists. Each method picks
' tblSchool or tblSchoolMaster from UseMasterDatabase and opens its own DatabaseConnection.
' Database errors are caught and reported by setting the reply's Success flag and ErrorContext
' rather than thrown. The two delete methods choose between removing rows and setting
' RecordDeleted, inside a transaction. SchoolLookupItemAsync builds a predicate, calls
' SchoolLookupAsync and takes the first row.
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' When RecordInSync is True the row is physically removed; otherwise only RecordDeleted is set
    ''' to 1, so the row remains in the table.
    ''' </summary>
    Public Async Function DeleteSchoolToSyncAsync(ByVal RecordInSync As Boolean, ByVal SchoolID As Guid) As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext()
        ' For example, with UseMasterDatabase True the name becomes tblSchoolMaster; every method
        ' here applies the same suffix rule.
        Dim tableName As String = "tblSchool"

        If Me.UseMasterDatabase = True Then
            tableName &= "Master"
        End If
        Using dbx As New DatabaseConnection
            ' In Microsoft.Data.Sqlite the True argument requests a deferred transaction.
            Using tx As SqliteTransaction = dbx.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    Using UpdateCommand As New SqliteCommand("Delete from " & tableName &
                                                                " where [SchoolID] = @SchoolID", dbx.Connection, tx)
                        UpdateCommand.CommandType = CommandType.Text
                        Try
                            ' The ID is bound in its string form, so stored SchoolID values must
                            ' match Guid.ToString's lowercase hyphenated format to be found.
                            UpdateCommand.Parameters.AddWithValue("@SchoolID", SchoolID.ToString)
                            Await UpdateCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        End Try
                    End Using
                Else
                    Using UpdateCommand As New SqliteCommand("Update " & tableName &
                                                                " Set RecordDeleted = 1" &
                                                                " where [SchoolID] = @SchoolID", dbx.Connection, tx)
                        UpdateCommand.CommandType = CommandType.Text
                        Try
                            UpdateCommand.Parameters.AddWithValue("@SchoolID", SchoolID.ToString)
                            Await UpdateCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        End Try
                    End Using
                End If
                ' Commit runs even when the command threw, because the exception was caught above;
                ' the caller sees a failure only through reply.Success and ErrorContext.
                tx.Commit()
            End Using

            Return reply
        End Using
    End Function

    ''' <summary>
    ''' Makes the same delete-or-flag choice as DeleteSchoolToSyncAsync, but for many IDs in a
    ''' single statement.
    ''' </summary>
    Public Async Function DeleteSchoolListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncSchoolIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext()
        Dim TableName As String = "tblSchool"
        Dim GuidList As String = ""


        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' Builds a quoted, comma-separated list; two IDs give 'id1','id2'. The empty-string check
        ' keeps a comma from being placed before the first entry.
        For Each guid In syncSchoolIDGuids
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList &= "'" & guid.ToString & "'"
        Next

        Using DBx As New DatabaseConnection
            Using Tx As SqliteTransaction = DBx.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Commit the delete in the database
                    Using Cmd As New SqliteCommand("Delete from " & TableName &
                                                   " where [SchoolID] In (" & GuidList & ")", DBx.Connection, Tx)
                        Cmd.CommandType = CommandType.Text
                        Try
                            ' No parameters are added; the IDs are written directly into the IN
                            ' clause text built above.
                            Await Cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                        End Try
                    End Using
                Else
                    'Set Deleted Record Flag
                    Using Cmd As New SqliteCommand("Update " & TableName &
                                                   " Set RecordDeleted = 1" &
                                                   " where [SchoolID] In (" & GuidList & ")", DBx.Connection, Tx)
                        Cmd.CommandType = CommandType.Text
                        Try
                            ' Matching rows stay in the table with RecordDeleted = 1, which the
                            ' lookup queries below filter out.
                            Await Cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                        End Try
                    End Using
                End If

                ' As in the single-ID method, the commit follows a caught failure too, so the
                ' reply is the only sign that the statement did not run.
                Tx.Commit()
            End Using

            Return Reply
        End Using

    End Function

    '=====> Lookups
    Public Async Function SchoolLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
        ' Predicate is raw SQL placed into the WHERE clause. It is wrapped in parentheses so that
        ' an OR inside it cannot bypass the RecordDeleted filter.
        Dim Reply As New ServerLKModelListReplyContext(Of LKSchoolModel)
        Dim ModelList As New List(Of LKSchoolModel)

        Dim TableName As String = "tblSchool"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If


        Dim SQL As String = ""
        ' A non-empty value is used as the complete ORDER BY clause; an empty one falls back to
        ' ordering by DFENumber.
        Dim SortOrder As String = Me.GetLookupListSortOrder()

        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".DFENumber"
        End If

        ' The WHERE clause is appended directly to whatever LookupSQL returns.
        SQL = LookupSQL()
        If Predicate = "" Then
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using DBx As New DatabaseConnection
            Using Cmd As New SqliteCommand(SQL, DBx.Connection)
                Try
                    Cmd.CommandType = CommandType.Text
                    Using reader = Await Cmd.ExecuteReaderAsync()
                        ' Each row is mapped by ReadLookup. ModelList is assigned only after the
                        ' reader completes, so this method leaves it unset when the query fails.
                        While (reader.Read())
                            ModelList.Add(ReadLookup(reader))
                        End While
                    End Using
                    Reply.ModelList = ModelList
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
                End Try
            End Using
        End Using

        Return Reply
    End Function
    ''' <summary>
    ''' Looks up one school by ID by reusing the list lookup, so the same RecordDeleted filter and
    ''' error handling apply.
    ''' </summary>
    Public Async Function SchoolLookupItemAsync(ByVal SchoolID As Guid) As Task(Of ServerLKModelReplyContext(Of LKSchoolModel))
        Dim Reply As New ServerLKModelReplyContext(Of LKSchoolModel)
        Dim TableName As String = "tblSchool"
        If Me.UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' Produces a predicate such as tblSchool.SchoolID = '<guid>'. The list lookup then adds
        ' RecordDeleted = 0, so a soft-deleted school yields no row.
        Dim ModelReply = Await Me.SchoolLookupAsync(String.Format(TableName & ".SchoolID = '{0}'", SchoolID))
        If ModelReply.Success = True Then
            ' If no row matches, FirstOrDefault gives Nothing and no error is set.
            Reply.Model = ModelReply.ModelList.FirstOrDefault
        Else
            ' Passes the list lookup's error context on to this reply.
            Reply.SetError(ModelReply.ErrorContext, "")
        End If
        Return Reply
    End Function

End Class
