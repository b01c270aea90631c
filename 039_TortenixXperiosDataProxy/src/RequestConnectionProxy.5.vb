#Region "Imports"

Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class RequestConnectionProxy
    Inherits TortenixBaseProxy

#Region "Delete Request Connection (Permanent)"

    ''' <summary>
    ''' Deletes one request connection. It removes the row when the record is in sync, or otherwise
    ''' flags it as deleted, inside a transaction.
    ''' </summary>
    Public Async Function DeleteRequestConnectionToSyncAsync(RecordInSync As Boolean,
                                        RequestConnectionID As Guid) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        REM Declarations
        Dim tableName As String = "tblRequestConnection"
        ' With the master database in use, the table name gains the suffix, e.g.
        ' tblRequestConnection becomes tblRequestConnectionMaster. Every method here repeats this
        ' step, so they must stay in step.
        If (UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If

        REM Make The Command
        Using Database As New DatabaseConnection

            REM Start The Transaction
            Using tran As SqliteTransaction = Database.Connection.BeginTransaction(True)

                ' A synced record is removed for good; otherwise the row stays with RecordDeleted
                ' = 1 and drops out of the lookups, which only return rows where RecordDeleted =
                ' 0.
                If (RecordInSync) Then
                    Using DeleteCommand As New SqliteCommand("Delete from " & tableName & " where [RequestConnectionID] = @RequestConnectionID", Database.Connection, tran)

                        REM Set Command Type
                        DeleteCommand.CommandType = System.Data.CommandType.Text

                        REM try to execute, and return the result.
                        Try
                            REM Add The Expected Parameters
                            DeleteCommand.Parameters.AddWithValue("@RequestConnectionID", RequestConnectionID.ToString)

                            REM Execute
                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception

                            ' A failed command is reported in the reply rather than thrown,
                            ' together with the command text for diagnosis.
                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)

                        End Try
                    End Using
                Else
                    REM Make The Command
                    REM Set the delete flag
                    Using UpdateCommand As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RequestConnectionID] = @RequestConnectionID", Database.Connection, tran)

                        REM Set Command Type
                        UpdateCommand.CommandType = System.Data.CommandType.Text

                        REM try to execute, and return the result.
                        Try
                            REM Add The Expected Parameters
                            UpdateCommand.Parameters.AddWithValue("@RequestConnectionID", RequestConnectionID.ToString)

                            REM Execute
                            Await UpdateCommand.ExecuteNonQueryAsync

                        Catch ex As Exception

                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)

                        End Try
                    End Using

                End If

                REM commit
                tran.Commit()

            End Using
        End Using

        REM return
        Return reply
    End Function

    ''' <summary>
    ''' Deletes or flags every listed request connection with one command in one transaction.
    ''' </summary>
    Public Async Function DeleteRequestConnectionListToSyncAsync(RecordInSync As Boolean,
                                        syncRequestConnectionIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext

        REM Declarations
        Dim tableName As String = "tblRequestConnection"
        If (UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If

        REM convert to a string list
        Dim guidString As String = ""
        ' Builds a quoted, comma-separated list for the IN clause, e.g. two ids give
        ' '<id1>','<id2>'. An empty list leaves the IN list empty, which SQLite accepts and which
        ' matches no row.
        For Each guid As Guid In syncRequestConnectionIDGuids
            If guidString <> "" Then guidString = guidString & ","
            guidString = guidString & "'" & guid.ToString() & "'"
        Next

        REM Make The Command
        Using Database As New DatabaseConnection

            REM Start The Transaction
            Using tran As SqliteTransaction = Database.Connection.BeginTransaction(True)

                If (RecordInSync) Then
                    Using DeleteCommand As New SqliteCommand("Delete from " & tableName & " where [RequestConnectionID] In (" & guidString & ")", Database.Connection, tran)

                        REM Set Command Type
                        DeleteCommand.CommandType = System.Data.CommandType.Text

                        REM try to execute, and return the result.
                        Try
                            REM Execute
                            Await DeleteCommand.ExecuteNonQueryAsync

                        Catch ex As Exception

                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)

                        End Try
                    End Using
                Else
                    REM Make The Command
                    REM Set the delete flag
                    Using UpdateCommand As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [RequestConnectionID] In (" & guidString & ")", Database.Connection, tran)

                        REM Set Command Type
                        UpdateCommand.CommandType = System.Data.CommandType.Text

                        REM try to execute, and return the result.
                        Try
                            REM Execute
                            Await UpdateCommand.ExecuteNonQueryAsync

                        Catch ex As Exception

                            reply.Success = False
                            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)

                        End Try
                    End Using

                End If

                REM commit
                tran.Commit()

            End Using
        End Using

        REM return
        Return reply
    End Function

#End Region

#Region "Retrieve Request Connections List"

    ''' <summary>
    ''' Lists the request connections that are not flagged as deleted. It takes an optional SQL
    ''' predicate, and the caller supplies it as raw SQL.
    ''' </summary>
    Public Async Function RequestConnectionLookupAsync(Optional Predicate As String = "") _
                                        As Task(Of ServerLKModelListReplyContext(Of LKRequestConnectionModel))

        REM Function Result
        Dim Reply As New ServerLKModelListReplyContext(Of LKRequestConnectionModel)

        REM create the response struct
        Dim Result As New List(Of LKRequestConnectionModel)

        REM Setup and execute search.
        Dim tableName As String = "tblRequestConnection"
        If (UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If

        REM We are manually constructing the SQL to perform the search
        REM Don't copy this into non-system controlled code.
        REM always parameterise queries
        Dim SQLString As String = ""
        ' An empty sort order from GetLookupListSortOrder falls back to ordering by
        ' RequestConnectionStatus, so the clause always starts with "order by".
        Dim order As String = GetLookupListSortOrder()
        If (order = "") Then
            order = "order by " & tableName & ".RequestConnectionStatus"
        End If

        SQLString = LookupSQL()

        If (Predicate = "") Then
            SQLString = SQLString & " where " & tableName & ".RecordDeleted = 0 " & order
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
            ' RecordDeleted = 0 check that is joined with AND.
            SQLString = SQLString & " where (" & Predicate & ")" & " and " & tableName & ".RecordDeleted = 0 " & order
        End If

        Using database As New DatabaseConnection

            ' The read runs without a transaction because it only selects.
            Using SelectCommand As New SqliteCommand(SQLString, database.Connection)

                REM try to execute, and return the result.
                Try
                    REM Set Command Type
                    SelectCommand.CommandType = System.Data.CommandType.Text

                    REM Execute
                    Using Parameters As SqliteDataReader = Await SelectCommand.ExecuteReaderAsync

                        REM Read
                        While Parameters.Read

                            REM Add to the list
                            Result.Add(ReadLookup(Parameters))

                        End While

                    End Using

                    REM set the list
                    Reply.ModelList = Result

                    REM return
                    Return Reply

                Catch ex As Exception

                    ' Errors are returned in the reply with the SQL that ran, and the list is left
                    ' unset.
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectCommand)

                    Return Reply

                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Fetches one request connection by id through the list lookup, so deleted rows are excluded
    ''' here too.
    ''' </summary>
    Public Async Function RequestConnectionLookupItemAsync(RequestConnectionID As Guid) As Task(Of ServerLKModelReplyContext(Of LKRequestConnectionModel))

        REM create the response struct
        Dim Result As New ServerLKModelReplyContext(Of LKRequestConnectionModel)

        REM Setup and execute search.
        Dim tableName As String = "tblRequestConnection"
        If (UseMasterDatabase) Then
            tableName = tableName & "Master"
        End If
        ' String.Format writes the Guid in the same form as Guid.ToString, the form the delete and
        ' update commands bind, so all of them compare against the same text.
        Dim request As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await RequestConnectionLookupAsync(String.Format(tableName & ".RequestConnectionID = '{0}'", RequestConnectionID))

        ' A successful lookup with no matching row leaves Model as Nothing rather than setting an
        ' error.
        If request.Success Then
            REM if no rows, result will be nothing.
            REM return the first item in the collection if one exists
            Result.Model = request.ModelList.FirstOrDefault
        Else
            ' A failed lookup passes its error context on, so the caller sees the original
            ' exception and command text.
            Result.SetError(request.ErrorContext, "")
        End If

        REM return
        Return Result

    End Function

#End Region

End Class
