' Reads and removes group rows in the local SQLite database, working against either the "tblGroup"
' table or, when UseMasterDatabase is True, "tblGroupMaster". Each method first calls
' ValidateLocalTable and stops with its error if validation fails. Each then builds SQL text, runs
' it on the shared LocalDatabase.LocalDatabaseConnection and returns a reply context instead of
' throwing. Lookups build their query from LookupSQL, turn each row into a model with ReadLookup
' and leave out rows whose RecordDeleted flag is set. On a database exception the reply gets
' Success = False, an error context named after the current method, and a description of the
' failed command from ProxyHelper.DocumentSQLiteCommand.
Imports System.Reflection.MethodBase
Imports System.Reflection.MethodInfo
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite


Partial Public Class GroupProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Either deletes the given groups outright (RecordInSync True) or marks them RecordDeleted = 1
    ''' so the lookups below stop returning them.
    ''' </summary>
    Public Async Function DeleteGroupListToSyncAsync(RecordInSync As Boolean,
                                                  syncGroupIDGuids As List(Of Guid),
                                                  Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String
        Dim IDList As String
        Dim DeleteCommand As SqliteCommand
        Dim UpdateCommand As SqliteCommand
        Dim DAOException As Exception
        Dim LoopSyncGroupIDGuid As Guid
        Dim ReturnObject As ServerReplyContext

        ValidateResult = ValidateLocalTable(UseMasterDatabase)
        ' A failed validation is returned at once, before any SQL is built.
        If ValidateResult.Success = False Then Return ValidateResult.ToServerReplyContext

        TableName = "tblGroup"
        If UseMasterDatabase = True Then TableName = TableName & "Master"
        IDList = ""
        ' Builds a quoted, comma-separated list for the IN clause; two GUIDs a and b give
        ' "'a','b'". An empty list leaves IDList empty, so the statement ends in "In ()".
        For Each LoopSyncGroupIDGuid In syncGroupIDGuids
            If IDList <> "" Then
                IDList = IDList & ","
            End If
            IDList = IDList & "'" & LoopSyncGroupIDGuid.ToString & "'"
        Next
        ' Success is set only on failure below, so a successful run returns the context as
        ' constructed.
        ReturnObject = New ServerReplyContext
        'If this isn't a permanent delete then we should just update the record to indicate that it was deleted and will need to be deleted later on.
        If RecordInSync Then
            DeleteCommand = New SqliteCommand("Delete from " & TableName & " where [GroupID] In (" & IDList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCommand.CommandType = Data.CommandType.Text
                Await DeleteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                DAOException = ex
                ReturnObject.Success = False
                ' The error context records the failed method, and the command text is attached so
                ' the exact statement can be seen.
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(DAOException, GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
            Finally
                ' The Finally block disposes the command whether or not the delete threw.
                If Not DeleteCommand Is Nothing Then
                    DeleteCommand.Dispose()
                End If
            End Try
        Else
            ' A soft delete keeps the row, and the RecordDeleted = 0 filters in the lookups hide
            ' it.
            UpdateCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupID] In (" & IDList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                UpdateCommand.CommandType = Data.CommandType.Text
                Await UpdateCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                DAOException = ex
                ReturnObject.Success = False
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(DAOException, GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
            Finally
                If Not UpdateCommand Is Nothing Then
                    UpdateCommand.Dispose()
                End If
            End Try
        End If
        Return ReturnObject
    End Function

    ''' <summary>
    ''' Returns every non-deleted group, optionally narrowed by a caller-supplied SQL condition, in
    ''' the configured lookup sort order.
    ''' </summary>
    Public Async Function GroupLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKGroupModel))
        Dim ReturnObject As New ServerLKModelListReplyContext(Of LKGroupModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String
        Dim LookupSortOrder As String
        Dim SQL As String
        Dim LookupCommand As SqliteCommand
        Dim LoopException As Exception

        ' Unlike the other methods, this one does not return early; the validation result is
        ' checked after the table name is set.
        ValidateResult = ValidateLocalTable(UseMasterDatabase)
        TableName = "tblGroup"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        If ValidateResult.Success = True Then
            SQL = ""
            LookupSortOrder = GetLookupListSortOrder()
            ' The default sort is qualified with the table name, e.g. "order by
            ' tblGroupMaster.GroupDsc" when the master table is used.
            If LookupSortOrder = "" Then LookupSortOrder = "order by " & TableName & ".GroupDsc"
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                'No Filter.
                SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & LookupSortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
                ' deleted-row filter: "A=1 or B=2" becomes "where (A=1 or B=2) and
                ' tblGroup.RecordDeleted = 0 order by ...".
                SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & LookupSortOrder
            End If
            LookupCommand = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                LookupCommand.CommandType = CommandType.Text
                Using LookupReader = Await LookupCommand.ExecuteReaderAsync
                    While LookupReader.Read

                        ' Rows already added stay in ModelList if a later read throws, so a failed
                        ' reply can still carry a partial list.
                        ReturnObject.ModelList.Add(ReadLookup(LookupReader))
                    End While
                End Using

            Catch ex As Exception
                LoopException = ex
                ReturnObject.Success = False
                ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(LoopException, GetCurrentMethod.ToString)
                ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCommand)
            Finally
                If Not LookupCommand Is Nothing Then LookupCommand.Dispose()
            End Try
        Else
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ValidateResult.ErrorContext
        End If
        Return ReturnObject
    End Function

    ''' <summary>
    ''' Looks up one non-deleted group by its GroupID.
    ''' </summary>
    Public Async Function GroupLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKGroupModel))
        Dim ReturnObject As ServerLKModelReplyContext(Of LKGroupModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String

        Dim LookupCommand As SqliteCommand
        Dim LoopException As Exception

        ValidateResult = ValidateLocalTable(UseMasterDatabase)
        ' On a failed validation a new reply carrying only the failure is returned, and no command
        ' is created.
        If ValidateResult.Success = False Then Return New ServerLKModelReplyContext(Of LKGroupModel) With {.Success = False, .ErrorContext = ValidateResult.ErrorContext}
        TableName = "tblGroup"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        ReturnObject = New ServerLKModelReplyContext(Of LKGroupModel)

        ' The GUID goes into the quoted placeholder via String.Format, giving "where GroupID =
        ' '<guid>' and tblGroup.RecordDeleted=0".
        LookupCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where GroupID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
            LookupCommand.CommandType = CommandType.Text
            Using LookupReader = Await LookupCommand.ExecuteReaderAsync
                ' Each row read overwrites Model, so if several rows matched the last one would
                ' win; if none match, Model is never assigned.
                While LookupReader.Read
                    ReturnObject.Model = ReadLookup(LookupReader)
                End While
            End Using
        Catch ex As Exception
            LoopException = ex
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(LoopException, GetCurrentMethod.ToString)
            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCommand)
        Finally
            If Not LookupCommand Is Nothing Then LookupCommand.Dispose()
        End Try
        Return ReturnObject
    End Function

    ''' <summary>
    ''' Returns the non-deleted groups whose ActivityRate column equals the given GUID, in lookup
    ''' sort order.
    ''' </summary>
    Public Async Function GroupLookupByActivityRateAsync(ActivityRate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))
        Dim ReturnObject As New ServerModelListReplyContext(Of LKGroupModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean)
        Dim TableName As String
        Dim LookupSortOrder As String
        Dim SQL As String
        Dim LookupCommand As SqliteCommand
        Dim LoopException As Exception

        ValidateResult = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ValidateResult.ErrorContext
            Return ReturnObject
        End If

        TableName = "tblGroup"
        If UseMasterDatabase = True Then TableName = TableName & "Master"

        SQL = ""
        LookupSortOrder = GetLookupListSortOrder()
        ' This default sort names GroupDsc without the table prefix, unlike GroupLookupAsync.
        If LookupSortOrder = "" Then LookupSortOrder = "order by GroupDsc"
        SQL = LookupSQL(UseMasterDatabase)

        ' The {0} placeholder is left in the text and filled by String.Format on the next
        ' statement with the ActivityRate GUID.
        SQL = SQL & " where ActivityRate = '{0}' and " & TableName & ".RecordDeleted=0 " & LookupSortOrder

        LookupCommand = New SqliteCommand(String.Format(SQL, ActivityRate), LocalDatabase.LocalDatabaseConnection)
        Try
            LookupCommand.CommandType = CommandType.Text
            Using LookupReader = Await LookupCommand.ExecuteReaderAsync
                While LookupReader.Read

                    ' As in GroupLookupAsync, rows added before a failure remain in ModelList.
                    ReturnObject.ModelList.Add(ReadLookup(LookupReader))
                End While
            End Using

        Catch ex As Exception
            LoopException = ex
            ReturnObject.Success = False
            ReturnObject.ErrorContext = ProxyHelper.GetErrorContext(LoopException, GetCurrentMethod.ToString)
            ReturnObject.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupCommand)
        Finally
            ' The command is disposed on both the success and the failure path.
            If Not LookupCommand Is Nothing Then LookupCommand.Dispose()
        End Try
        Return ReturnObject
    End Function
End Class
