' Copies a batch of prospectus item models into a local SQLite table, inserting new keys and
' updating existing ones inside a single transaction. The table is "tblProspectusItem", or
' "tblProspectusItemMaster" when UseMasterDatabase is set. For each model, a lookup by key decides
' between the prepared update and insert commands. RecordInSync controls the timestamps: it either
' marks rows as just synchronised or marks them as locally modified. The first exception stops the
' batch and returns a ServerReplyContext with error details, and the transaction commits only
' after every model has been written.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Data.Common
Imports System.Data.Sql

Imports System.Diagnostics
Imports System.Reflection
Imports System.Data
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Linq
Imports System.Threading
Imports System.Runtime.Serialization.Formatters.Binary
Imports Tortenix.Xperios.Models.BaseModel
Imports SysTasks = System.Threading.Tasks
Imports System.Runtime.InteropServices
Imports System.Xml.XPath

Partial Public Class ProspectusItemProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Loops through ProspectusItemModels in list order on one connection and one transaction. The
    ''' fetch, update and insert commands are built once and reused for each record, and their
    ''' parameters are cleared and re-added each time. If RecordInSync is True, rows get a fresh
    ''' LastSyncDateTime and a null ModifiedDateTime. If it is False, rows get a fresh
    ''' ModifiedDateTime and keep the model's own LastSyncDateTime. Returns the Response built
    ''' below; only the failure paths set fields on it.
    ''' </summary>
    Public Async Function UpdateProspectusItemListToSyncAsync(RecordInSync As Boolean, ProspectusItemModels As List(Of ProspectusItemModel)) As SysTasks.Task(Of ServerReplyContext)

        Dim Response As New ServerReplyContext
        ' The base table name is extended rather than replaced, so the master variant is always
        ' the base name with the suffix appended: "tblProspectusItem" becomes
        ' "tblProspectusItemMaster".
        Dim TableName As String = "tblProspectusItem"

        If UseMasterDatabase = True Then
            TableName &= "Master"
        End If

        ' The connection is disposed when this block ends, including on the early Return
        ' statements inside it, so no connection outlives a call.
        Using DatabaseConnection As New DatabaseConnection

            ' In Microsoft.Data.Sqlite, passing True to BeginTransaction starts a deferred
            ' transaction, so locks are taken on the first read or write rather than at once. If
            ' the method returns before Commit, disposing the transaction rolls it back and undoes
            ' every row already written in this batch.
            Using SQLiteTransaction As SqliteTransaction = DatabaseConnection.Connection.BeginTransaction(True)

                Try

                    ' The existence check only selects the key column, so the reader serves purely
                    ' as a found/not-found test; none of the column values are read back.
                    Dim SQLiteCommandFetch As New SqliteCommand("Select [ProspectusItem] from " & TableName & " where ProspectusItem = @ProspectusItem", DatabaseConnection.Connection, SQLiteTransaction)
                    SQLiteCommandFetch.CommandType = CommandType.Text

                    ' Rewrites every column, including the key, from the model. RecordDeleted is
                    ' not in the SET list, so an update leaves that column as it was, whereas a
                    ' new row always starts at 0.
                    Dim SQLiteCommandUpdate As New SqliteCommand("Update " & TableName & " Set [ProspectusItem] = @ProspectusItem,[Prospectus] = @Prospectus,[VenueID] = @VenueID,[ServiceType] = @ServiceType,[HireAvailable] = @HireAvailable,[AdditionalInformationForm] = @AdditionalInformationForm,[HireInformationForm] = @HireInformationForm,[RequestCurrentLevel] = @RequestCurrentLevel,[AgeFrom] = @AgeFrom,[AgeTo] = @AgeTo,[FromSchoolYear] = @FromSchoolYear,[ToSchoolYear] = @ToSchoolYear,[TeacherID] = @TeacherID,[Activity] = @Activity,[ResourceGroup] = @ResourceGroup,[ActivityRate1] = @ActivityRate1,[ActivityRate2] = @ActivityRate2,[ActivityRate3] = @ActivityRate3,[ActivityRate4] = @ActivityRate4,[VATCode] = @VATCode,[Frequency] = @Frequency,[MinimumFrequencyUnit] = @MinimumFrequencyUnit,[MaximumFrequencyUnit] = @MaximumFrequencyUnit,[ActivityPlan] = @ActivityPlan,[TeacherApprovalRequired] = @TeacherApprovalRequired,[LinkedToTerms] = @LinkedToTerms,[Term1Sessions] = @Term1Sessions,[Term2Sessions] = @Term2Sessions,[Term3Sessions] = @Term3Sessions,[Term4Sessions] = @Term4Sessions,[Term5Sessions] = @Term5Sessions,[Term6Sessions] = @Term6Sessions,[MoreInfoURL] = @MoreInfoURL,[PurchaseNotes] = @PurchaseNotes,[RequiresQuantity] = @RequiresQuantity,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ProspectusItem]= @ProspectusItem", DatabaseConnection.Connection, SQLiteTransaction)
                    SQLiteCommandUpdate.CommandType = CommandType.Text

                    ' The column list and the values list must stay in the same order and count.
                    ' RecordDeleted is given the literal 0 instead of a parameter, so every
                    ' inserted row starts as not deleted.
                    Dim SQLiteCommandInsert As New SqliteCommand("Insert into " & TableName & "([ProspectusItem],[Prospectus],[VenueID],[ServiceType],[HireAvailable],[AdditionalInformationForm],[HireInformationForm],[RequestCurrentLevel],[AgeFrom],[AgeTo],[FromSchoolYear],[ToSchoolYear],[TeacherID],[Activity],[ResourceGroup],[ActivityRate1],[ActivityRate2],[ActivityRate3],[ActivityRate4],[VATCode],[Frequency],[MinimumFrequencyUnit],[MaximumFrequencyUnit],[ActivityPlan],[TeacherApprovalRequired],[LinkedToTerms],[Term1Sessions],[Term2Sessions],[Term3Sessions],[Term4Sessions],[Term5Sessions],[Term6Sessions],[MoreInfoURL],[PurchaseNotes],[RequiresQuantity],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ProspectusItem,@Prospectus,@VenueID,@ServiceType,@HireAvailable,@AdditionalInformationForm,@HireInformationForm,@RequestCurrentLevel,@AgeFrom,@AgeTo,@FromSchoolYear,@ToSchoolYear,@TeacherID,@Activity,@ResourceGroup,@ActivityRate1,@ActivityRate2,@ActivityRate3,@ActivityRate4,@VATCode,@Frequency,@MinimumFrequencyUnit,@MaximumFrequencyUnit,@ActivityPlan,@TeacherApprovalRequired,@LinkedToTerms,@Term1Sessions,@Term2Sessions,@Term3Sessions,@Term4Sessions,@Term5Sessions,@Term6Sessions,@MoreInfoURL,@PurchaseNotes,@RequiresQuantity,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", DatabaseConnection.Connection, SQLiteTransaction)
                    SQLiteCommandInsert.CommandType = CommandType.Text

                    ' An empty list skips the loop entirely: nothing is written, the empty
                    ' transaction still commits, and Response is returned untouched.
                    For Each ModelRecord As ProspectusItemModel In ProspectusItemModels

                        ' Reset for each model so that a match on the previous record cannot carry
                        ' over and turn this record's insert into an update.
                        Dim FoundModelRecord As Boolean = False

                        ' See if the record is already in the local database.
                        SQLiteCommandFetch.Parameters.Clear()
                        ' The key is bound as the text produced by ToString, and the update and
                        ' insert bind it the same way. The lookup can only match rows if the
                        ' stored keys use that same text form.
                        SQLiteCommandFetch.Parameters.AddWithValue("@ProspectusItem", ModelRecord.ProspectusItem.ToString)
                        Try
                            ' The reader is fully drained and disposed before the update or insert
                            ' runs on the same connection and transaction. Any number of matching
                            ' rows sets the flag, so duplicate keys still lead to one update, and
                            ' that update touches all of them.
                            Using SqliteDataReader As SqliteDataReader = Await SQLiteCommandFetch.ExecuteReaderAsync

                                While SqliteDataReader.Read()
                                    ' If we are here, we found the record
                                    FoundModelRecord = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup ends the whole batch at once. AdditionalInformation
                            ' records the fetch command via DocumentSQLiteCommand, so the failing
                            ' key is captured with the error.
                            Response.Success = False
                            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                            Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommandFetch)
                            Return Response
                        End Try
                        ' A found key takes the update branch; otherwise the record is inserted
                        ' with the same parameter set plus the fixed RecordDeleted value.
                        If FoundModelRecord = True Then
                            SQLiteCommandUpdate.Parameters.Clear()
                            Try
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ProspectusItem", ModelRecord.ProspectusItem.ToString)
                                ' The reference columns are passed through
                                ' CoreFunctions.SetSQLiteNullable with a "Guid" hint. The flags,
                                ' ages, school years, frequencies and session counts are bound
                                ' directly from the model.
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Prospectus", CoreFunctions.SetSQLiteNullable(ModelRecord.Prospectus, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@VenueID", CoreFunctions.SetSQLiteNullable(ModelRecord.VenueID, "Guid"))
                                ' ServiceType and VATCode are stored as their ToString text, so a
                                ' change to how those types render changes the stored values.
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ServiceType", ModelRecord.ServiceType.ToString)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@HireAvailable", ModelRecord.HireAvailable)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(ModelRecord.AdditionalInformationForm, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@HireInformationForm", CoreFunctions.SetSQLiteNullable(ModelRecord.HireInformationForm, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@RequestCurrentLevel", ModelRecord.RequestCurrentLevel)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@AgeFrom", ModelRecord.AgeFrom)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@AgeTo", ModelRecord.AgeTo)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@FromSchoolYear", ModelRecord.FromSchoolYear)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ToSchoolYear", ModelRecord.ToSchoolYear)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(ModelRecord.TeacherID, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Activity", CoreFunctions.SetSQLiteNullable(ModelRecord.Activity, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(ModelRecord.ResourceGroup, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ActivityRate1", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate1, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ActivityRate2", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate2, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ActivityRate3", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate3, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ActivityRate4", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate4, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@VATCode", ModelRecord.VATCode.ToString)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Frequency", ModelRecord.Frequency)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@MinimumFrequencyUnit", ModelRecord.MinimumFrequencyUnit)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@MaximumFrequencyUnit", ModelRecord.MaximumFrequencyUnit)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityPlan, "Guid"))
                                SQLiteCommandUpdate.Parameters.AddWithValue("@TeacherApprovalRequired", ModelRecord.TeacherApprovalRequired)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@LinkedToTerms", ModelRecord.LinkedToTerms)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Term1Sessions", ModelRecord.Term1Sessions)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Term2Sessions", ModelRecord.Term2Sessions)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Term3Sessions", ModelRecord.Term3Sessions)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Term4Sessions", ModelRecord.Term4Sessions)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Term5Sessions", ModelRecord.Term5Sessions)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Term6Sessions", ModelRecord.Term6Sessions)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@MoreInfoURL", ModelRecord.MoreInfoURL)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@PurchaseNotes", ModelRecord.PurchaseNotes)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@RequiresQuantity", ModelRecord.RequiresQuantity)
                                SQLiteCommandUpdate.Parameters.AddWithValue("@Archive", ModelRecord.Archive)

                                ' This branch is the only difference between a row written as
                                ' synchronised and one written as a local edit. It must stay
                                ' identical to the matching branch in the insert path, or a
                                ' record's timestamps would depend on whether it already existed.
                                If RecordInSync = True Then
                                    SQLiteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The format has no separator between seconds and
                                    ' milliseconds, so a local time of 14:05:09.123 is written as
                                    ' "14:05:09123" after the yyyy-MM-dd date part. DateTime.Now
                                    ' is read separately for each record, so rows in one batch can
                                    ' carry slightly different stamps.
                                    SQLiteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ssfff}", DateTime.Now))
                                Else
                                    SQLiteCommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ssfff}", DateTime.Now))
                                    ' For a local edit, the model's existing LastSyncDateTime is
                                    ' reformatted into the same text layout rather than replaced.
                                    ' This keeps the record's last sync point while
                                    ' ModifiedDateTime marks the new change.
                                    SQLiteCommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ssfff}", ModelRecord.LastSyncDateTime))
                                End If
                                ' The affected-row count is not inspected. The earlier lookup is
                                ' what guarantees that a matching row exists.
                                Await SQLiteCommandUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' Failures while binding parameters or executing the update are
                                ' reported with the update command documented, which lets the
                                ' failing record be identified from its parameter values.
                                Response.Success = False
                                Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                                Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommandUpdate)
                                Return Response
                            End Try
                        Else
                            ' Unlike the update branch, clearing the parameters sits inside this
                            ' Try, so even a failure in Clear is reported with the insert command
                            ' attached.
                            Try
                                SQLiteCommandInsert.Parameters.Clear()
                                SQLiteCommandInsert.Parameters.AddWithValue("@ProspectusItem", ModelRecord.ProspectusItem.ToString)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Prospectus", CoreFunctions.SetSQLiteNullable(ModelRecord.Prospectus, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@VenueID", CoreFunctions.SetSQLiteNullable(ModelRecord.VenueID, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@ServiceType", ModelRecord.ServiceType.ToString)
                                SQLiteCommandInsert.Parameters.AddWithValue("@HireAvailable", ModelRecord.HireAvailable)
                                SQLiteCommandInsert.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(ModelRecord.AdditionalInformationForm, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@HireInformationForm", CoreFunctions.SetSQLiteNullable(ModelRecord.HireInformationForm, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@RequestCurrentLevel", ModelRecord.RequestCurrentLevel)
                                SQLiteCommandInsert.Parameters.AddWithValue("@AgeFrom", ModelRecord.AgeFrom)
                                SQLiteCommandInsert.Parameters.AddWithValue("@AgeTo", ModelRecord.AgeTo)
                                SQLiteCommandInsert.Parameters.AddWithValue("@FromSchoolYear", ModelRecord.FromSchoolYear)
                                SQLiteCommandInsert.Parameters.AddWithValue("@ToSchoolYear", ModelRecord.ToSchoolYear)
                                SQLiteCommandInsert.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(ModelRecord.TeacherID, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@Activity", CoreFunctions.SetSQLiteNullable(ModelRecord.Activity, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@ResourceGroup", CoreFunctions.SetSQLiteNullable(ModelRecord.ResourceGroup, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@ActivityRate1", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate1, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@ActivityRate2", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate2, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@ActivityRate3", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate3, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@ActivityRate4", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityRate4, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@VATCode", ModelRecord.VATCode.ToString)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Frequency", ModelRecord.Frequency)
                                SQLiteCommandInsert.Parameters.AddWithValue("@MinimumFrequencyUnit", ModelRecord.MinimumFrequencyUnit)
                                SQLiteCommandInsert.Parameters.AddWithValue("@MaximumFrequencyUnit", ModelRecord.MaximumFrequencyUnit)
                                SQLiteCommandInsert.Parameters.AddWithValue("@ActivityPlan", CoreFunctions.SetSQLiteNullable(ModelRecord.ActivityPlan, "Guid"))
                                SQLiteCommandInsert.Parameters.AddWithValue("@TeacherApprovalRequired", ModelRecord.TeacherApprovalRequired)
                                SQLiteCommandInsert.Parameters.AddWithValue("@LinkedToTerms", ModelRecord.LinkedToTerms)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Term1Sessions", ModelRecord.Term1Sessions)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Term2Sessions", ModelRecord.Term2Sessions)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Term3Sessions", ModelRecord.Term3Sessions)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Term4Sessions", ModelRecord.Term4Sessions)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Term5Sessions", ModelRecord.Term5Sessions)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Term6Sessions", ModelRecord.Term6Sessions)
                                SQLiteCommandInsert.Parameters.AddWithValue("@MoreInfoURL", ModelRecord.MoreInfoURL)
                                SQLiteCommandInsert.Parameters.AddWithValue("@PurchaseNotes", ModelRecord.PurchaseNotes)
                                SQLiteCommandInsert.Parameters.AddWithValue("@RequiresQuantity", ModelRecord.RequiresQuantity)
                                SQLiteCommandInsert.Parameters.AddWithValue("@Archive", ModelRecord.Archive)


                                ' Uses the same timestamp rule and format string as the update
                                ' branch, so inserted and updated rows can be compared and read
                                ' back the same way.
                                If RecordInSync = True Then
                                    SQLiteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SQLiteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ssfff}", DateTime.Now))
                                Else
                                    SQLiteCommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ssfff}", DateTime.Now))
                                    SQLiteCommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ssfff}", ModelRecord.LastSyncDateTime))
                                End If

                                ' Inserting a key that already exists is not expected here,
                                ' because the lookup ran first within the same transaction. A
                                ' constraint error from the table would still be caught below and
                                ' end the batch.
                                Await SQLiteCommandInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                ' On an insert failure the error context carries the insert
                                ' command's parameters, and the early Return skips Commit, so the
                                ' whole batch rolls back.
                                Response.Success = False
                                Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                                Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCommandInsert)
                                Return Response
                            End Try

                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-record Try blocks, such as building the
                    ' three commands. Because no single command is at fault, it records the
                    ' database file's data source instead of documenting SQL.
                    Response.Success = False
                    Response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString())
                    Response.ErrorContext.AdditionalInformation = "Data Source : " & DatabaseConnection.Connection.DataSource
                    Return Response
                End Try

                ' Control reaches here only when the loop finishes. Every failure path returns
                ' earlier and never reaches this Commit.
                SQLiteTransaction.Commit()

            End Using

        End Using

        ' On the success path the Response created at the top is returned as it was constructed.
        ' This method sets Success and ErrorContext only when it fails.
        Return Response

    End Function


End Class
