' Maintains the local SQLite copy of user groups used for synchronisation. Reading rows to sync
' goes through GetToSyncAsync. Writes go straight to tblUserGroup or tblUserGroupMaster on the
' shared LocalDatabase connection. Every method first calls ValidateLocalTable, which may create
' the table, and stops with its error reply if that fails. The RecordInSync flag sets the meaning
' of each write: True records the server's state, clearing ModifiedDateTime and deleting rows
' outright. False records a local change, stamping ModifiedDateTime and only flagging deleted rows
' with RecordDeleted = 1.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns rows changed since LastSyncDateTime in pages of Take starting at Offset, as produced
    ''' by GetToSyncAsync for the UserGroup entity. The validation reply object is passed along; it
    ''' is False when ValidateLocalTable has just created the table and True otherwise.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function GetUserGroupToSyncAsync(LastSyncDateTime As Date, Offset As Integer,
                                           Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncUserGroupModel))

        Dim lResult As ServerLKModelListReplyContext(Of syncUserGroupModel)

        Dim vrn = ValidateLocalTable(UseMasterDatabase)
        If vrn.Success Then
            lResult = Await GetToSyncAsync(Of syncUserGroupModel)("UserGroup",
                                               vrn.ReplyObject,
                                                 LastSyncDateTime,
                                                 Offset, Take,
                                                 UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On validation failure, an empty list reply carries the validation error instead of
            ' any rows.
            lResult = New ServerLKModelListReplyContext(Of syncUserGroupModel)()
            lResult.SetError(vrn.ErrorContext, "")
        End If

        Return lResult

    End Function


    ''' <summary>
    ''' Wraps one model in a single-item list so inserts and updates share one code path and one
    ''' kind of result.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function UpdateUserGroupToSyncAsync(RecordInSync As Boolean,
                                              syncUserGroupModel As syncUserGroupModel,
                                              Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)


        Dim syncList = New List(Of syncUserGroupModel)
        syncList.Add(syncUserGroupModel)

        Return Await UpdateUserGroupListToSyncAsync(RecordInSync, syncList, UseMasterDatabase)

    End Function


    ''' <summary>
    ''' Upserts each model in list order: it looks the key up, updates the row when found and
    ''' inserts it otherwise. Processing stops at the first failing model and returns that model's
    ''' error, and rows already written for earlier models are not undone here. An empty list
    ''' returns a successful reply without touching the table.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function UpdateUserGroupListToSyncAsync(RecordInSync As Boolean,
                                              syncUserGroupModels As List(Of syncUserGroupModel),
                                              Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim vrn = ValidateLocalTable(UseMasterDatabase)
        If Not vrn.Success Then Return vrn.ToServerReplyContext()

        '----------------------------------------------------
        '   The statements created here can become shared
        '   variables, if you can be certain that the 
        '   statements will always update & retrieve the 
        '   same record set
        Dim tableName As String = "tblUserGroup"
        If UseMasterDatabase Then tableName &= "Master"

        ' The three commands are created once and reused for every model, so their parameters are
        ' cleared before each use and all three are disposed in the Finally block.
        Dim SelectCmd As New SqliteCommand("Select [UserGroup] from " & tableName & " where UserGroup = @UserGroup", LocalDatabase.LocalDatabaseConnection)
        SelectCmd.CommandType = CommandType.Text

        Dim UpdateCmd As New SqliteCommand("Update " & tableName & " Set [UserGroup] = @UserGroup,[UserGroupDsc] = @UserGroupDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [UserGroup]= @UserGroup", LocalDatabase.LocalDatabaseConnection)
        UpdateCmd.CommandType = CommandType.Text

        Dim InsertCmd As New SqliteCommand("Insert into " & tableName & "([UserGroup],[UserGroupDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@UserGroup,@UserGroupDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCmd.CommandType = CommandType.Text
        '---------------------------------------------------
        Dim lResult As New ServerReplyContext
        Try
            For Each model In syncUserGroupModels
                Dim UpdateRecord As Boolean = False
                ' When IsNewDatabase is set, the lookup is skipped and UpdateRecord stays False,
                ' so every model is inserted.
                If Not LocalDatabase.IsNewDatabase Then
                    SelectCmd.Parameters.Clear()
                    SelectCmd.Parameters.AddWithValue("@UserGroup", model.UserGroup.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await SelectCmd.ExecuteReaderAsync
                            ' Any returned row means the key already exists; the row contents
                            ' themselves are not read.
                            Do While sdr.Read
                                UpdateRecord = True
                            Loop
                        End Using
                    Catch ex As Exception
                        lResult.Success = False
                        lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SelectCmd)
                        ' Returning from inside the Try still runs the outer Finally, so the
                        ' commands are disposed on every exit path.
                        Return lResult
                    End Try
                End If

                If UpdateRecord Then
                    UpdateCmd.Parameters.Clear()
                    Try
                        UpdateCmd.Parameters.AddWithValue("@UserGroup", model.UserGroup.ToString)
                        UpdateCmd.Parameters.AddWithValue("@UserGroupDsc", model.UserGroupDsc)

                        UpdateCmd.Parameters.AddWithValue("@Archive", model.Archive)

                        ' With RecordInSync, the row now matches the server: ModifiedDateTime is
                        ' cleared and LastSyncDateTime becomes the current time. Otherwise
                        ' ModifiedDateTime is stamped now and the model's own LastSyncDateTime is
                        ' kept.
                        If RecordInSync Then
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as text to the minute, so a clock reading of
                            ' 14:05:59 is written as 14:05 after the date and the seconds are
                            ' lost.
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                        End If

                        Await UpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lResult.Success = False
                        lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateCmd)
                        Return lResult
                    End Try
                Else
                    InsertCmd.Parameters.Clear()
                    Try
                        InsertCmd.Parameters.AddWithValue("@UserGroup", model.UserGroup.ToString)
                        InsertCmd.Parameters.AddWithValue("@UserGroupDsc", model.UserGroupDsc)

                        InsertCmd.Parameters.AddWithValue("@Archive", model.Archive)

                        ' Same timestamp rules as the update branch; the insert also fixes
                        ' RecordDeleted at 0 so the new row appears in lookups.
                        If RecordInSync Then
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", model.LastSyncDateTime))
                        End If

                        Await InsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        lResult.Success = False
                        lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertCmd)
                        Return lResult
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Reached for failures outside the inner handlers, such as a Nothing list or binding
            ' the lookup parameter; the connection string is attached instead of a command dump.
            lResult.Success = False
            lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            lResult.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            SelectCmd.Dispose()
            UpdateCmd.Dispose()
            InsertCmd.Dispose()
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' Removes one user group by key. With RecordInSync the row is physically deleted. Otherwise
    ''' RecordDeleted is set to 1, which hides the row from lookups that filter on RecordDeleted = 0
    ''' while keeping it in the table. A key with no matching row changes nothing and still returns
    ''' success.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function DeleteUserGroupToSyncAsync(RecordInSync As Boolean,
                                              UserGroup As Guid,
                                              Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim vrn = ValidateLocalTable(UseMasterDatabase)
        If Not vrn.Success Then Return vrn.ToServerReplyContext()


        Dim tableName As String = "tblUserGroup"
        If UseMasterDatabase Then tableName &= "Master"

        '----------------------------------------------------
        '   The statements created here can become shared
        '   variables, if you can be certain that the 
        '   statements will always update & retrieve the 
        '   same record set
        Dim lResult As New ServerReplyContext
        If RecordInSync Then
            Using DeleteCmd As New SqliteCommand("Delete from " & tableName & " where [UserGroup] = @UserGroup", LocalDatabase.LocalDatabaseConnection)
                DeleteCmd.CommandType = CommandType.Text
                Try
                    DeleteCmd.Parameters.AddWithValue("@UserGroup", UserGroup.ToString)
                    Await DeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' Errors are recorded in the reply rather than thrown; control still falls
                    ' through to the final Return.
                    lResult.Success = False
                    lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                End Try
            End Using
        Else
            ' The row stays in the table with RecordDeleted = 1, and its other columns, including
            ' both timestamps, are left as they were.
            Using DeleteCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [UserGroup] = @UserGroup", LocalDatabase.LocalDatabaseConnection)
                DeleteCmd.CommandType = CommandType.Text
                Try
                    DeleteCmd.Parameters.AddWithValue("@UserGroup", UserGroup.ToString)
                    Await DeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    lResult.Success = False
                    lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                End Try
            End Using
        End If

        '---------------------------------------------------

        Return lResult
    End Function

    ''' <summary>
    ''' Makes the same delete-or-flag choice as the single-item version, applied to a whole list of
    ''' keys in one statement.
    ''' </summary>
    <DebuggerStepThrough>
    Public Async Function DeleteUserGroupListToSyncAsync(RecordInSync As Boolean,
                                              syncUserGroupGuids As List(Of Guid),
                                              Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim vrn = ValidateLocalTable(UseMasterDatabase)
        If Not vrn.Success Then Return vrn.ToServerReplyContext()

        '----------------------------------------------------
        '   The statements created here can become shared
        '   variables, if you can be certain that the 
        '   statements will always update & retrieve the 
        '   same record set
        Dim tableName As String = "tblUserGroup"
        If UseMasterDatabase Then tableName &= "Master"

        Dim UserGroupList As String = ""
        ' Builds a comma-separated list of quoted GUID strings for the IN clause; two ids give
        ' 'first','second', in the same ToString form the upsert writes as the key.
        For Each id In syncUserGroupGuids
            If UserGroupList <> "" Then UserGroupList &= ","
            UserGroupList &= "'" & id.ToString & "'"
        Next

        Dim lResult As New ServerReplyContext
        If RecordInSync Then
            ' No parameters are bound here, because the keys are already inside the command text.
            Using DeleteCmd As New SqliteCommand("Delete from " & tableName & " where [UserGroup] In (" & UserGroupList & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteCmd.CommandType = CommandType.Text
                Try
                    Await DeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    lResult.Success = False
                    lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                End Try
            End Using
        Else
            Using DeleteCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [UserGroup] In (" & UserGroupList & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteCmd.CommandType = CommandType.Text
                Try
                    Await DeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    lResult.Success = False
                    lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(DeleteCmd)
                End Try
            End Using
        End If

        '---------------------------------------------------

        Return lResult
    End Function

End Class
