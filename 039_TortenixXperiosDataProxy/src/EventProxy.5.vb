' Removes or soft-deletes event rows in the local SQLite store, reads event lookup rows from it,
' and fetches an online-availability list from the cloud service. Each local method picks its
' table from UseMasterDatabase, opens a DatabaseConnection and runs one command. Errors raised by
' that command are caught and recorded in the returned reply context rather than rethrown. The two
' delete methods run their single statement inside a transaction. The lookup builds its SQL from
' LookupSQL, an optional predicate and a sort order, and turns each row into a model through
' ReadLookup.
Imports System.Runtime.CompilerServices
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

#Region "Sync Fix Deleted Records"

    ''' <summary>
    ''' Deletes an event from the local database when the record is in sync, otherwise marks it as deleted
    ''' </summary>
    Public Overloads Async Function DeleteEventToSyncAsync(RecordInSync As Boolean, EventID As Guid) As Task(Of ServerReplyContext)

        ' Success is set to False only in the catch blocks, so on success the context keeps
        ' whatever ServerReplyContext starts with.
        Dim MyContext As New ServerReplyContext
        Dim TableName As String = "tblEvent"
        ' With UseMasterDatabase True, every statement below targets tblEventMaster instead of
        ' tblEvent.
        If UseMasterDatabase Then TableName = TableName & "Master"

        Using DatabaseConn As New DatabaseConnection
            Using SQLTransaction As SqliteTransaction = DatabaseConn.Connection.BeginTransaction(True)

                ' A record in sync is physically removed. Otherwise RecordDeleted is set to 1, so
                ' the row stays in the table but EventLookupAsync, which filters on RecordDeleted
                ' = 0, stops returning it.
                If RecordInSync Then

                    Using UpdateSQLCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [EventID] = @EventID", DatabaseConn.Connection, SQLTransaction)
                        Try
                            UpdateSQLCommand.CommandType = CommandType.Text
                            ' The Guid is bound as its string form, so EventID is compared as
                            ' text, and the value never becomes part of the SQL text.
                            UpdateSQLCommand.Parameters.AddWithValue("@EventID", EventID.ToString)

                            Await UpdateSQLCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            MyContext.Success = False
                            ' The error context records the exception together with this method's
                            ' name, and the next line attaches a description of the failing
                            ' command.
                            MyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            MyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
                        End Try
                    End Using

                Else

                    Using UpdateSQLCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventID] = @EventID", DatabaseConn.Connection, SQLTransaction)
                        Try
                            UpdateSQLCommand.CommandType = CommandType.Text
                            UpdateSQLCommand.Parameters.AddWithValue("@EventID", EventID.ToString)

                            Await UpdateSQLCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            MyContext.Success = False
                            MyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            MyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
                        End Try
                    End Using

                End If

                ' Commit is reached whether or not the command failed, because the catch records
                ' the error without rethrowing.
                SQLTransaction.Commit()

            End Using
        End Using

        Return MyContext

    End Function

    ''' <summary>
    ''' Deletes a list of events from the local database when the records are in sync, otherwise marks them as deleted
    ''' </summary>
    Public Overloads Async Function DeleteEventListToSyncAsync(RecordInSync As Boolean, syncEventIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim MyContext As New ServerReplyContext
        Dim TableName As String = "tblEvent"
        If UseMasterDatabase Then TableName = TableName & "Master"

        'Append a list to be turned into a string that looks like ('blah', 'blah', 'blah')
        Dim EventListString As String = ""
        ' The loop builds the IN list by hand, e.g. two Guids g1 and g2 give 'g1','g2', and the
        ' statement ends with [EventID] In ('g1','g2'). An empty list leaves the string empty.
        For Each myGuid As Guid In syncEventIDGuids
            If EventListString <> "" Then EventListString += ","
            EventListString += "'" & myGuid.ToString & "'"
        Next

        Using DatabaseConn As New DatabaseConnection
            Using SQLTransaction As SqliteTransaction = DatabaseConn.Connection.BeginTransaction(True)

                If RecordInSync Then

                    ' The Guids are inlined as quoted literals instead of parameters.
                    ' Guid.ToString yields only hex digits and hyphens, so the single quotes wrap
                    ' each value intact.
                    Using UpdateSQLCommand As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [EventID] In (" & EventListString & ")", DatabaseConn.Connection, SQLTransaction)
                        Try
                            UpdateSQLCommand.CommandType = CommandType.Text

                            Await UpdateSQLCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            MyContext.Success = False
                            MyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            MyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
                        End Try
                    End Using

                Else

                    ' This is the same soft delete as the single-record method, applied to every
                    ' Guid in the list within one transaction.
                    Using UpdateSQLCommand As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [EventID] In (" & EventListString & ")", DatabaseConn.Connection, SQLTransaction)
                        Try
                            UpdateSQLCommand.CommandType = CommandType.Text

                            Await UpdateSQLCommand.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            MyContext.Success = False
                            MyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            MyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
                        End Try
                    End Using

                End If

                ' As in the single-record method, the commit runs even when the statement raised,
                ' since the error is only recorded.
                SQLTransaction.Commit()

            End Using
        End Using

        Return MyContext

    End Function

#End Region

#Region "Event Views"

    ''' <summary>
    ''' From the Cloud: Select On Line Availability
    ''' </summary>
    Public Overloads Async Function SelectOnLineAvailabilityAsync(ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of Event_SelectOnLineAvailabilityModel))

        ' The Guid is formatted in its default hyphenated form, giving a query string such as
        ' ServiceType=xxxxxxxx-xxxx-....
        Dim Parameters As String = String.Format("ServiceType={0}", ServiceType)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetModelListAsync(Of Event_SelectOnLineAvailabilityModel)("Event/SelectOnLineAvailability", Parameters).ConfigureAwait(False)

    End Function

#End Region

#Region "EventLookup"


    ''' <summary>
    ''' Event Lookup from the local database.
    ''' </summary>
    Public Overloads Async Function EventLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKEventModel))

        Dim MyContext As New ServerLKModelListReplyContext(Of LKEventModel)
        Dim ReturnModels As New List(Of LKEventModel)

        'Build the SQL String for Retrieving

        Dim TableName As String = "tblEvent"
        If UseMasterDatabase Then TableName = TableName & "Master"

        Dim SQLString As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        ' When GetLookupListSortOrder returns nothing, the rows are ordered by the event
        ' description column of the chosen table.
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".EventDsc"

        SQLString = LookupSQL()

        If Predicate = "" Then
            ' Deleted rows are always filtered out, whether or not a predicate is given.
            SQLString = SQLString & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the deleted
            ' filter. For example, A or B becomes where (A or B) and tblEvent.RecordDeleted = 0.
            ' The predicate text is inserted into the SQL as given.
            SQLString = SQLString & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using DatabaseConn As New DatabaseConnection
            Using SQLCommand As New SqliteCommand(SQLString, DatabaseConn.Connection)
                Try
                    SQLCommand.CommandType = CommandType.Text

                    Using SQLReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                        While SQLReader.Read
                            ' ReadLookup maps the current reader row to one LKEventModel, and rows
                            ' are appended in the order the sort clause produces.
                            ReturnModels.Add(ReadLookup(SQLReader))
                        End While
                    End Using

                    MyContext.ModelList = ReturnModels
                    ' Returning inside the Using blocks still disposes the command and connection
                    ' on exit.
                    Return MyContext

                Catch ex As Exception
                    MyContext.Success = False
                    MyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    MyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
                    ' On failure the context is returned with an empty ModelList, because
                    ' ModelList is assigned only after all rows have been read.
                    Return MyContext
                End Try
            End Using
        End Using

    End Function


#End Region

End Class
