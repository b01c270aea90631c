' Writes a batch of audition records into the local SQLite table and removes single records from
' it, choosing either the normal audition table or its master copy. The upsert method validates
' the table first, then builds three commands on the shared local connection. Each item is looked
' up by its key and then either updated or inserted, and the first failure is reported through a
' ServerReplyContext. The RecordInSync flag is used by both methods. In the write it decides which
' timestamp is stamped with the current time. In the delete it chooses between removing the row
' and marking it as deleted.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class AuditionProxy
    Inherits TortenixBaseProxy

#Region "Sql Proxy Functionality"

#Region "Synchornise Data From Database"


    ''' <summary>
    ''' Upserts every item of syncAuditionModels in list order and returns a single reply for the
    ''' whole batch. Items already written before a failure stay written. An empty list runs no
    ''' command and returns the reply unchanged from its constructor.
    ''' </summary>
    Public Async Function UpdateAuditionListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionModels As List(Of syncAuditionModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)


        ' The table check runs before any command is built. If it fails, its reply is converted
        ' and returned without touching the database.
        Dim validateResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If validateResults.Success = False Then
            Return validateResults.ToServerReplyContext
        End If

        ' The table name is joined into the SQL text rather than passed as a parameter, because
        ' SQLite cannot bind identifiers. It can only be "tblAudition" or "tblAuditionMaster", so
        ' the command text has just these two forms.
        Dim tblName As String = "tblAudition"
        If UseMasterDatabase = True Then
            tblName = tblName & "Master"
        End If
        ' An existence probe on the key column. The key is bound as the Guid's string form,
        ' matching how the update and insert store it, so the text comparison finds rows written
        ' by this class.
        Dim selectCmdText As String = "Select [Audition] from " & tblName & " where Audition = @Audition"
        Dim selectCmd As New SqliteCommand(selectCmdText, LocalDatabase.LocalDatabaseConnection)
        selectCmd.CommandType = CommandType.Text

        ' Despite its variable name, this is the UPDATE used for rows that already exist. It
        ' rewrites every column except RecordDeleted, so a row previously marked deleted keeps
        ' that mark after being refreshed.
        Dim insertCmdText As String = "Update " & tblName & " Set " &
            "[Audition] = @Audition," &
            "[AuditionDsc] = @AuditionDsc," &
            "[AuditionCode] = @AuditionCode," &
            "[ServiceType] = @ServiceType," &
            "[StartDate] = @StartDate," &
            "[EndDate] = @EndDate," &
            "[FullDsc] = @FullDsc," &
            "[Audience] = @Audience," &
            "[ActivitySection] = @ActivitySection," &
            "[ActivityLevel] = @ActivityLevel," &
            "[MinimumRequirements] = @MinimumRequirements," &
            "[Instructions] = @Instructions," &
            "[AgeFrom] = @AgeFrom," &
            "[AgeTo] = @AgeTo," &
            "[Cost] = @Cost," &
            "[LedgerCode] = @LedgerCode," &
            "[AuditionStatus] = @AuditionStatus," &
            "[VATCode] = @VATCode," &
            "[AdditionalInformationForm] = @AdditionalInformationForm," &
            "[EvidenceRequired] = @EvidenceRequired," &
            "[EvidenceDsc] = @EvidenceDsc," &
            "[RequestExperience] = @RequestExperience," &
            "[RequestReason] = @RequestReason," &
            "[OpenDate] = @OpenDate," &
            "[CloseDate] = @CloseDate," &
            "[CourseStartDate] = @CourseStartDate," &
            "[AuditionResultForm] = @AuditionResultForm," &
            "[ImageExists] = @ImageExists," &
            "[Archive] = @Archive," &
            "[ModifiedDateTime] = @ModifiedDateTime, " &
            "[LastSyncDateTime] = @LastSyncDateTime " &
            "Where  [Audition]= @Audition"
        Dim insertCmd As New SqliteCommand(insertCmdText, LocalDatabase.LocalDatabaseConnection)
        insertCmd.CommandType = CommandType.Text

        ' A first-time insert for rows the probe did not find. RecordDeleted is written as the
        ' literal 0, so every newly synced row starts out as not deleted.
        Dim insertFirstTimeCmdText As String = "Insert into " & tblName & "([Audition],[AuditionDsc],[AuditionCode],[ServiceType],[StartDate],[EndDate],[FullDsc],[Audience],[ActivitySection],[ActivityLevel],[MinimumRequirements],[Instructions],[AgeFrom],[AgeTo],[Cost],[LedgerCode],[AuditionStatus],[VATCode],[AdditionalInformationForm],[EvidenceRequired],[EvidenceDsc],[RequestExperience],[RequestReason],[OpenDate],[CloseDate],[CourseStartDate],[AuditionResultForm],[ImageExists],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Audition,@AuditionDsc,@AuditionCode,@ServiceType,@StartDate,@EndDate,@FullDsc,@Audience,@ActivitySection,@ActivityLevel,@MinimumRequirements,@Instructions,@AgeFrom,@AgeTo,@Cost,@LedgerCode,@AuditionStatus,@VATCode,@AdditionalInformationForm,@EvidenceRequired,@EvidenceDsc,@RequestExperience,@RequestReason,@OpenDate,@CloseDate,@CourseStartDate,@AuditionResultForm,@ImageExists,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
        Dim insertFirstTimeCmd As New SqliteCommand(insertFirstTimeCmdText, LocalDatabase.LocalDatabaseConnection)
        insertFirstTimeCmd.CommandType = CommandType.Text
        ' This flag is reset at the top of each iteration. Without the reset, one found row would
        ' make every later item take the update path.
        Dim bolAuditionExists As Boolean
        Dim result As New ServerReplyContext
        Try
            ' All three commands are reused across iterations, so each branch clears its
            ' parameters before binding. Otherwise AddWithValue would pile up duplicate names from
            ' the previous item.
            For Each auditionItem In syncAuditionModels
                bolAuditionExists = False
                ' A freshly created database cannot hold any audition yet, so the probe is skipped
                ' and every item goes straight to the insert.
                If LocalDatabase.IsNewDatabase = True Then
                    bolAuditionExists = False
                Else
                    selectCmd.Parameters.Clear()
                    selectCmd.Parameters.AddWithValue("@Audition", auditionItem.Audition.ToString)
                    Try
                        ' The reader is only used to detect whether any row exists. Any row at all
                        ' sets the flag, and the Using closes the reader before the next command
                        ' runs on the same connection.
                        Using result1 As SqliteDataReader = Await selectCmd.ExecuteReaderAsync
                            While result1.Read
                                bolAuditionExists = True
                            End While
                        End Using
                    Catch ex As Exception

                        ' A failed probe stops the whole batch at this item. The Return still
                        ' passes through the outer Finally, so all three commands are disposed.
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)

                        Return result
                    End Try
                End If
                If bolAuditionExists = True Then

                    ' Update path. The parameter names must match the placeholders in
                    ' insertCmdText one for one, including @Audition, which is used both in SET
                    ' and in WHERE.
                    insertCmd.Parameters.Clear()
                    Try

                        insertCmd.Parameters.AddWithValue("@Audition", auditionItem.Audition.ToString)
                        insertCmd.Parameters.AddWithValue("@AuditionDsc", auditionItem.AuditionDsc)
                        insertCmd.Parameters.AddWithValue("@AuditionCode", auditionItem.AuditionCode)
                        insertCmd.Parameters.AddWithValue("@ServiceType", auditionItem.ServiceType.ToString)
                        ' Dates are stored as text in year-month-day hour:minute form, so seconds
                        ' are dropped. For example, a start time of 14:05:59 is stored with 14:05
                        ' after its date.
                        insertCmd.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.StartDate))
                        insertCmd.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.EndDate))
                        insertCmd.Parameters.AddWithValue("@FullDsc", auditionItem.FullDsc)
                        insertCmd.Parameters.AddWithValue("@Audience", auditionItem.Audience)
                        ' Optional Guid columns are passed through the helper with a type hint
                        ' rather than bound directly, as are AdditionalInformationForm,
                        ' AuditionResultForm and the DateTime CourseStartDate further down.
                        insertCmd.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(auditionItem.ActivitySection, "Guid"))
                        insertCmd.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(auditionItem.ActivityLevel, "Guid"))
                        insertCmd.Parameters.AddWithValue("@MinimumRequirements", auditionItem.MinimumRequirements)
                        insertCmd.Parameters.AddWithValue("@Instructions", auditionItem.Instructions)
                        insertCmd.Parameters.AddWithValue("@AgeFrom", auditionItem.AgeFrom)
                        insertCmd.Parameters.AddWithValue("@AgeTo", auditionItem.AgeTo)
                        insertCmd.Parameters.AddWithValue("@Cost", auditionItem.Cost)
                        insertCmd.Parameters.AddWithValue("@LedgerCode", auditionItem.LedgerCode.ToString)
                        insertCmd.Parameters.AddWithValue("@AuditionStatus", auditionItem.AuditionStatus)
                        insertCmd.Parameters.AddWithValue("@VATCode", auditionItem.VATCode.ToString)
                        insertCmd.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(auditionItem.AdditionalInformationForm, "Guid"))
                        insertCmd.Parameters.AddWithValue("@EvidenceRequired", auditionItem.EvidenceRequired)
                        insertCmd.Parameters.AddWithValue("@EvidenceDsc", auditionItem.EvidenceDsc)
                        insertCmd.Parameters.AddWithValue("@RequestExperience", auditionItem.RequestExperience)
                        insertCmd.Parameters.AddWithValue("@RequestReason", auditionItem.RequestReason)
                        insertCmd.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.OpenDate))
                        insertCmd.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.CloseDate))
                        insertCmd.Parameters.AddWithValue("@CourseStartDate", ProxyHelper.SetSQLiteNullable(auditionItem.CourseStartDate, "DateTime"))
                        insertCmd.Parameters.AddWithValue("@AuditionResultForm", ProxyHelper.SetSQLiteNullable(auditionItem.AuditionResultForm, "Guid"))
                        insertCmd.Parameters.AddWithValue("@ImageExists", auditionItem.ImageExists)
                        insertCmd.Parameters.AddWithValue("@Archive", auditionItem.Archive)
                        ' When the record arrives already in sync, ModifiedDateTime is set to NULL
                        ' and LastSyncDateTime to the current time. Otherwise the row is stamped
                        ' as locally modified now and keeps the item's own LastSyncDateTime. Both
                        ' values use the same minute-level text format.
                        If RecordInSync = True Then
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.LastSyncDateTime))
                        End If
                        ' This UPDATE is keyed on Audition. If the row disappeared after the
                        ' probe, it affects zero rows and no error is raised.
                        Await insertCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception

                        ' An update failure returns at once with the command's details attached,
                        ' so the remaining items are not processed.
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)

                        Return result
                    End Try
                Else
                    Try
                        ' Insert path. The binding block mirrors the update path one for one, so a
                        ' column added to one SQL text needs the same parameter in both blocks.
                        insertFirstTimeCmd.Parameters.Clear()

                        insertFirstTimeCmd.Parameters.AddWithValue("@Audition", auditionItem.Audition.ToString)
                        insertFirstTimeCmd.Parameters.AddWithValue("@AuditionDsc", auditionItem.AuditionDsc)
                        insertFirstTimeCmd.Parameters.AddWithValue("@AuditionCode", auditionItem.AuditionCode)
                        insertFirstTimeCmd.Parameters.AddWithValue("@ServiceType", auditionItem.ServiceType.ToString)
                        insertFirstTimeCmd.Parameters.AddWithValue("@StartDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.StartDate))
                        insertFirstTimeCmd.Parameters.AddWithValue("@EndDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.EndDate))
                        insertFirstTimeCmd.Parameters.AddWithValue("@FullDsc", auditionItem.FullDsc)
                        insertFirstTimeCmd.Parameters.AddWithValue("@Audience", auditionItem.Audience)
                        insertFirstTimeCmd.Parameters.AddWithValue("@ActivitySection", ProxyHelper.SetSQLiteNullable(auditionItem.ActivitySection, "Guid"))
                        insertFirstTimeCmd.Parameters.AddWithValue("@ActivityLevel", ProxyHelper.SetSQLiteNullable(auditionItem.ActivityLevel, "Guid"))
                        insertFirstTimeCmd.Parameters.AddWithValue("@MinimumRequirements", auditionItem.MinimumRequirements)
                        insertFirstTimeCmd.Parameters.AddWithValue("@Instructions", auditionItem.Instructions)
                        insertFirstTimeCmd.Parameters.AddWithValue("@AgeFrom", auditionItem.AgeFrom)
                        insertFirstTimeCmd.Parameters.AddWithValue("@AgeTo", auditionItem.AgeTo)
                        insertFirstTimeCmd.Parameters.AddWithValue("@Cost", auditionItem.Cost)
                        insertFirstTimeCmd.Parameters.AddWithValue("@LedgerCode", auditionItem.LedgerCode.ToString)
                        insertFirstTimeCmd.Parameters.AddWithValue("@AuditionStatus", auditionItem.AuditionStatus)
                        insertFirstTimeCmd.Parameters.AddWithValue("@VATCode", auditionItem.VATCode.ToString)
                        insertFirstTimeCmd.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(auditionItem.AdditionalInformationForm, "Guid"))
                        insertFirstTimeCmd.Parameters.AddWithValue("@EvidenceRequired", auditionItem.EvidenceRequired)
                        insertFirstTimeCmd.Parameters.AddWithValue("@EvidenceDsc", auditionItem.EvidenceDsc)
                        insertFirstTimeCmd.Parameters.AddWithValue("@RequestExperience", auditionItem.RequestExperience)
                        insertFirstTimeCmd.Parameters.AddWithValue("@RequestReason", auditionItem.RequestReason)
                        insertFirstTimeCmd.Parameters.AddWithValue("@OpenDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.OpenDate))
                        insertFirstTimeCmd.Parameters.AddWithValue("@CloseDate", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.CloseDate))
                        insertFirstTimeCmd.Parameters.AddWithValue("@CourseStartDate", ProxyHelper.SetSQLiteNullable(auditionItem.CourseStartDate, "DateTime"))
                        insertFirstTimeCmd.Parameters.AddWithValue("@AuditionResultForm", ProxyHelper.SetSQLiteNullable(auditionItem.AuditionResultForm, "Guid"))
                        insertFirstTimeCmd.Parameters.AddWithValue("@ImageExists", auditionItem.ImageExists)
                        insertFirstTimeCmd.Parameters.AddWithValue("@Archive", auditionItem.Archive)
                        ' Same timestamp rule as the update path, so a row reads the same whether
                        ' it was inserted or updated under the same RecordInSync value.
                        If RecordInSync = True Then
                            insertFirstTimeCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertFirstTimeCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            insertFirstTimeCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insertFirstTimeCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", auditionItem.LastSyncDateTime))
                        End If
                        Await insertFirstTimeCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception

                        ' Unlike the probe and update failures, an insert failure leaves the loop
                        ' with Exit For instead of returning. Control then reaches the Finally and
                        ' the final Return, carrying this error context.
                        result.Success = False
                        result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertFirstTimeCmd)
                        Exit For
                    End Try

                End If
            Next
        Catch ex As Exception
            ' This catches anything raised outside the inner Try blocks, for example while reading
            ' an item's properties. It records the connection string instead of a command dump.
            result.Success = False
            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            result.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early Returns inside the loop, so none of the
            ' three commands outlives the call.
            selectCmd.Dispose()
            insertCmd.Dispose()
            insertFirstTimeCmd.Dispose()
        End Try


        ' Success and ErrorContext are only set by the catch blocks above, so a clean run returns
        ' the reply exactly as it was constructed.
        Return result

    End Function


    ''' <summary>
    ''' Removes one audition by key. The table check and table-name choice follow the same rules as
    ''' the upsert.
    ''' </summary>
    Public Async Function DeleteAuditionToSyncAsync(ByVal RecordInSync As Boolean, ByVal Audition As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validateResults As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If validateResults.Success = False Then
            Return validateResults.ToServerReplyContext
        End If

        Dim tblName As String = "tblAudition"
        If UseMasterDatabase = True Then
            tblName = tblName & "Master"
        End If


        ' A single reply object is shared by both branches below. Errors are recorded in it and
        ' returned rather than thrown to the caller.
        Dim result As New ServerReplyContext

        ' When the record is in sync, the row is physically removed. A key with no matching row
        ' simply affects nothing and still returns the reply untouched.
        If RecordInSync Then
            Using deleteCmd As New SqliteCommand("Delete from " & tblName & " where [Audition] = @Audition", LocalDatabase.LocalDatabaseConnection)
                deleteCmd.CommandType = CommandType.Text
                Try

                    deleteCmd.Parameters.AddWithValue("@Audition", Audition.ToString)
                    Await deleteCmd.ExecuteNonQueryAsync()
                Catch ex As Exception

                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)


                End Try
            End Using
        Else
            ' When not in sync, the row is only flagged with RecordDeleted = 1 and stays in the
            ' table. The upsert's UPDATE never resets this flag, while its INSERT writes 0.
            Using deleteCmd As New SqliteCommand("Update " & tblName & " Set RecordDeleted = 1 where [Audition] = @Audition", LocalDatabase.LocalDatabaseConnection)
                deleteCmd.CommandType = CommandType.Text
                Try

                    ' The key is bound as the Guid's string form, the same form the upsert stores,
                    ' so the WHERE clause matches rows written by this class.
                    deleteCmd.Parameters.AddWithValue("@Audition", Audition.ToString)
                    Await deleteCmd.ExecuteNonQueryAsync()
                Catch ex As Exception

                    ' The Using block disposes the command after this catch, so the failure
                    ' details are captured from deleteCmd before it is released.
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)
                End Try
            End Using

        End If

        ' Both branches fall through to here, so exactly one statement has been attempted, whether
        ' or not it succeeded.
        Return result

    End Function
#End Region


#End Region

End Class
