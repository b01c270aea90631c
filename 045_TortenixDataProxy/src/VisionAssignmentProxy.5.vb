' Writes vision assignment sync records into a local SQLite table and deletes single records from
' it. The table is either tblVisionAssignment or, when UseMasterDatabase is set,
' tblVisionAssignmentMaster. The update method looks up each model's key with a select, then
' updates the matching row or inserts a new one. It picks timestamp values by whether the record
' is already in sync. The delete method removes the row outright when in sync, or otherwise sets
' RecordDeleted = 1. Both methods validate the local table first and report SQL failures through
' the returned ServerReplyContext.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class VisionAssignmentProxy
    Inherits TortenixBaseProxy
#Region "Local Database Implementation"


#Region "Update Functions"

    ''' <summary>
    ''' Upserts each model in list order and returns at the first failing statement. No transaction
    ''' wraps the loop, so rows written before a failure stay written.
    ''' </summary>
    Public Async Function UpdateVisionAssignmentListToSyncAsync(RecordInSync As Boolean, syncVisionAssignmentModels As List(Of syncVisionAssignmentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' If the table check fails, its reply is converted and returned before any command is
        ' built, so the Finally block below never runs on a null command.
        Dim TableCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (TableCheck.Success = False) Then
            Return TableCheck.ToServerReplyContext
        End If
        Dim TableName As String = "tblVisionAssignment"
        ' For example, the default False keeps "tblVisionAssignment", while True yields
        ' "tblVisionAssignmentMaster". Every command below uses this name.
        If (UseMasterDatabase = True) Then
            TableName = String.Concat(TableName, "Master")
        End If


        'Create Sqlite local to method to avoid concurrency issues in async and await
        Dim localPathCheck As New SqliteCommand(String.Concat("Select [VisionAssignment] from ", TableName, " where VisionAssignment = @VisionAssignment"), LocalDatabase.LocalDatabaseConnection)
        localPathCheck.CommandType = CommandType.Text
        ' Every column except RecordDeleted is overwritten, so an updated row keeps whatever
        ' RecordDeleted value it already had.
        Dim UpdatelocalPath As New SqliteCommand(String.Concat("Update ", TableName, " Set [VisionAssignment] = @VisionAssignment,[VisionPeriod] = @VisionPeriod,[VisionWorkflow] = @VisionWorkflow,[TeacherID] = @TeacherID,[Partner] = @Partner,[PartnerRequested] = @PartnerRequested,[PartnerResponseDate] = @PartnerResponseDate,[PartnerResponse] = @PartnerResponse,[PartnerResponseNote] = @PartnerResponseNote,[Moderator] = @Moderator,[ModeratorRequested] = @ModeratorRequested,[ModeratorResponseDate] = @ModeratorResponseDate,[ModeratorResponse] = @ModeratorResponse,[ModeratorResponseNote] = @ModeratorResponseNote,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionAssignment]= @VisionAssignment"), LocalDatabase.LocalDatabaseConnection)
        UpdatelocalPath.CommandType = CommandType.Text
        ' A new row is always created with RecordDeleted set to 0.
        Dim InsertlocalPath As New SqliteCommand(String.Concat("Insert into ", TableName, "([VisionAssignment],[VisionPeriod],[VisionWorkflow],[TeacherID],[Partner],[PartnerRequested],[PartnerResponseDate],[PartnerResponse],[PartnerResponseNote],[Moderator],[ModeratorRequested],[ModeratorResponseDate],[ModeratorResponse],[ModeratorResponseNote],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionAssignment,@VisionPeriod,@VisionWorkflow,@TeacherID,@Partner,@PartnerRequested,@PartnerResponseDate,@PartnerResponse,@PartnerResponseNote,@Moderator,@ModeratorRequested,@ModeratorResponseDate,@ModeratorResponse,@ModeratorResponseNote,@ModifiedDateTime,@LastSyncDateTime,0)"), LocalDatabase.LocalDatabaseConnection)
        InsertlocalPath.CommandType = CommandType.Text
        ' Only the failure paths set fields on this reply, so a run where every statement succeeds
        ' returns it as constructed.
        Dim replyContext As New ServerReplyContext
        Try
            Dim CreateResult As Boolean = False
            ' The three commands are built once and reused for every model, so each one's
            ' parameters must be cleared before refilling. An empty list runs no statements and
            ' returns the reply untouched.
            For Each syncModel As syncVisionAssignmentModel In syncVisionAssignmentModels
                CreateResult = False
                ' A new database skips the lookup, so every model goes to the insert path.
                If LocalDatabase.IsNewDatabase = True Then
                    CreateResult = False
                Else
                    localPathCheck.Parameters.Clear()

                    localPathCheck.Parameters.AddWithValue("@VisionAssignment", syncModel.VisionAssignment.ToString)
                    'New Code Reader
                    Try
                        ' Any returned row sets CreateResult to True, which sends the model to the
                        ' update branch. No row leaves it False and the model is inserted.
                        Using Reader As SqliteDataReader = Await localPathCheck.ExecuteReaderAsync
                            While Reader.Read
                                CreateResult = True
                            End While
                        End Using 'Dispose Reader 
                    Catch ex As Exception
                        ' A failed lookup returns at once with the select text attached, and the
                        ' remaining models are not processed.
                        replyContext.Success = False
                        replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(localPathCheck)
                        Return replyContext
                    End Try
                End If

                ' True here means the key already exists in the table.
                If CreateResult = True Then
                    'Perform Update - for case when a row is being reactivated
                    UpdatelocalPath.Parameters.Clear()

                    Try
                        ' Keys are written as text via ToString, the same form used by the lookup,
                        ' so the select and the update's Where clause compare like with like.
                        UpdatelocalPath.Parameters.AddWithValue("@VisionAssignment", syncModel.VisionAssignment.ToString)
                        UpdatelocalPath.Parameters.AddWithValue("@VisionPeriod", syncModel.VisionPeriod.ToString)
                        UpdatelocalPath.Parameters.AddWithValue("@VisionWorkflow", syncModel.VisionWorkflow.ToString)
                        UpdatelocalPath.Parameters.AddWithValue("@TeacherID", syncModel.TeacherID.ToString)
                        ' The nullable Guid, DateTime and Byte fields go through SetSQLiteNullable
                        ' with a type label. The note fields and ModeratorResponse are passed
                        ' directly.
                        UpdatelocalPath.Parameters.AddWithValue("@Partner", SetSQLiteNullable(syncModel.Partner, "Guid"))
                        UpdatelocalPath.Parameters.AddWithValue("@PartnerRequested", SetSQLiteNullable(syncModel.PartnerRequested, "DateTime"))
                        UpdatelocalPath.Parameters.AddWithValue("@PartnerResponseDate", SetSQLiteNullable(syncModel.PartnerResponseDate, "DateTime"))
                        UpdatelocalPath.Parameters.AddWithValue("@PartnerResponse", SetSQLiteNullable(syncModel.PartnerResponse, "Byte"))
                        UpdatelocalPath.Parameters.AddWithValue("@PartnerResponseNote", syncModel.PartnerResponseNote)
                        UpdatelocalPath.Parameters.AddWithValue("@Moderator", SetSQLiteNullable(syncModel.Moderator, "Guid"))
                        UpdatelocalPath.Parameters.AddWithValue("@ModeratorRequested", SetSQLiteNullable(syncModel.ModeratorRequested, "DateTime"))
                        UpdatelocalPath.Parameters.AddWithValue("@ModeratorResponseDate", SetSQLiteNullable(syncModel.ModeratorResponseDate, "DateTime"))
                        UpdatelocalPath.Parameters.AddWithValue("@ModeratorResponse", syncModel.ModeratorResponse)
                        UpdatelocalPath.Parameters.AddWithValue("@ModeratorResponseNote", syncModel.ModeratorResponseNote)

                        ' When in sync, ModifiedDateTime is cleared and LastSyncDateTime becomes
                        ' the current time. Otherwise, ModifiedDateTime becomes now and the
                        ' model's own LastSyncDateTime is kept. Both are formatted to the minute,
                        ' so a time of 14:05:59 is stored as its date plus "14:05".
                        If RecordInSync = True Then
                            UpdatelocalPath.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdatelocalPath.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdatelocalPath.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdatelocalPath.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncModel.LastSyncDateTime))
                        End If
                        'Perform Update
                        Await UpdatelocalPath.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' A failed update returns immediately, with the update command's text and
                        ' parameters attached.
                        replyContext.Success = False
                        replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdatelocalPath)
                        Return replyContext
                    End Try
                Else
                    'Create
                    'Create Record
                    Try
                        ' Parameters are cleared inside the Try, so a failure while filling them
                        ' is reported like a failed insert.
                        InsertlocalPath.Parameters.Clear()

                        InsertlocalPath.Parameters.AddWithValue("@VisionAssignment", syncModel.VisionAssignment.ToString)
                        InsertlocalPath.Parameters.AddWithValue("@VisionPeriod", syncModel.VisionPeriod.ToString)
                        InsertlocalPath.Parameters.AddWithValue("@VisionWorkflow", syncModel.VisionWorkflow.ToString)
                        InsertlocalPath.Parameters.AddWithValue("@TeacherID", syncModel.TeacherID.ToString)
                        InsertlocalPath.Parameters.AddWithValue("@Partner", SetSQLiteNullable(syncModel.Partner, "Guid"))
                        InsertlocalPath.Parameters.AddWithValue("@PartnerRequested", SetSQLiteNullable(syncModel.PartnerRequested, "DateTime"))
                        InsertlocalPath.Parameters.AddWithValue("@PartnerResponseDate", SetSQLiteNullable(syncModel.PartnerResponseDate, "DateTime"))
                        InsertlocalPath.Parameters.AddWithValue("@PartnerResponse", SetSQLiteNullable(syncModel.PartnerResponse, "Byte"))
                        InsertlocalPath.Parameters.AddWithValue("@PartnerResponseNote", syncModel.PartnerResponseNote)
                        InsertlocalPath.Parameters.AddWithValue("@Moderator", SetSQLiteNullable(syncModel.Moderator, "Guid"))
                        InsertlocalPath.Parameters.AddWithValue("@ModeratorRequested", SetSQLiteNullable(syncModel.ModeratorRequested, "DateTime"))
                        InsertlocalPath.Parameters.AddWithValue("@ModeratorResponseDate", SetSQLiteNullable(syncModel.ModeratorResponseDate, "DateTime"))
                        InsertlocalPath.Parameters.AddWithValue("@ModeratorResponse", syncModel.ModeratorResponse)
                        InsertlocalPath.Parameters.AddWithValue("@ModeratorResponseNote", syncModel.ModeratorResponseNote)

                        ' These are the same timestamp rules as the update branch, so a row's sync
                        ' state looks the same whether it was inserted or updated.
                        If RecordInSync = True Then
                            InsertlocalPath.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertlocalPath.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertlocalPath.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertlocalPath.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncModel.LastSyncDateTime))
                        End If

                        'Perform Insert
                        Await InsertlocalPath.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ' Unlike the other failures, this one leaves the loop with Exit For and
                        ' reaches the final Return through Finally. The remaining models are
                        ' skipped in the same way.
                        replyContext.Success = False
                        replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertlocalPath)
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches anything not handled inside the loop and attaches the connection string
            ' instead of a command.
            replyContext.Success = False
            replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            replyContext.ErrorContext.AdditionalInformation = String.Concat("Connection String : ", LocalDatabase.LocalDatabaseConnection.ConnectionString)
        Finally
            ' Runs on every exit path, including the Returns inside the loop, so the three
            ' commands are always disposed.
            localPathCheck.Dispose()
            UpdatelocalPath.Dispose()
            InsertlocalPath.Dispose()
        End Try
        Return replyContext
    End Function

#End Region
#Region "Delete Functions"

    ''' <summary>
    ''' Removes one vision assignment by key. RecordInSync decides whether the row is physically
    ''' deleted or only flagged.
    ''' </summary>
    Public Async Function DeleteVisionAssignmentToSyncAsync(RecordInSync As Boolean, VisionAssignment As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' A failed table check returns its converted reply before any command is created.
        Dim TableCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (TableCheck.Success = False) Then
            Return TableCheck.ToServerReplyContext
        End If
        'Setup table name
        Dim TableName As String = "tblVisionAssignment"
        If (UseMasterDatabase = True) Then
            TableName = String.Concat(TableName, "Master")
        End If
        Dim replyContext As New ServerReplyContext
        ' True deletes the row. False sets RecordDeleted to 1, so the row stays in the table. A
        ' key with no matching row affects nothing and raises no error.
        If (RecordInSync) Then
            Using cmd As New SqliteCommand(String.Concat("Delete from ", TableName, " where [VisionAssignment] = @VisionAssignment"), LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    ' The key is passed as text, matching the form in which the update method
                    ' stores it.
                    cmd.Parameters.AddWithValue("@VisionAssignment", VisionAssignment.ToString)
                    'Perform Delete
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ' An error is recorded on the reply without returning early, so control still
                    ' reaches the single Return below.
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' Only RecordDeleted is changed here, and ModifiedDateTime and LastSyncDateTime keep
            ' their stored values.
            Using cmd As New SqliteCommand(String.Concat("Update ", TableName, " Set RecordDeleted = 1 where [VisionAssignment] = @VisionAssignment"), LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@VisionAssignment", VisionAssignment.ToString)
                    'Perform Update to set record as deleted
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        ' On success the reply is returned as constructed, and on failure it carries the error and
        ' the command text.
        Return replyContext
    End Function

#End Region

#End Region

End Class
