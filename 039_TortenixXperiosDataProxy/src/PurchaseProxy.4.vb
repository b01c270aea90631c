' Writes a batch of purchase records into the local SQLite purchase table in one transaction,
' inserting rows that are not there yet and updating those that are. For each model, a lookup by
' PurchaseID chooses between a prepared update command and a prepared insert command. The same
' three commands are reused across the loop, and their parameters are rebuilt each time. The
' RecordInSync flag decides whether each row is stamped as just synchronised or as locally
' modified. Any failure returns a ServerReplyContext carrying error details before the commit, so
' none of the batch is kept.
Imports System.Data
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports System.Net.Http

Partial Public Class PurchaseProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Success is never assigned on the normal path, so a caller sees whatever value
    ''' ServerReplyContext starts with there. An empty PurchaseModels list runs no statements and
    ''' commits an empty transaction. A PurchaseModels of Nothing makes For Each throw a
    ''' NullReferenceException, which the outer handler turns into a failed reply.
    ''' </summary>
    Public Async Function UpdatePurchaseListToSyncAsync(ByVal RecordInSync As Boolean, ByVal PurchaseModels As List(Of PurchaseModel)) As Task(Of ServerReplyContext)
        Dim m_Status As New ServerReplyContext
        Dim m_TableName As String

        ' The table name is chosen at run time: "tblPurchase" normally, or "tblPurchaseMaster"
        ' when the inherited UseMasterDatabase flag is set. It is spliced into the SQL text
        ' because SQLite parameters can only bind values, not identifiers.
        m_TableName = "tblPurchase"
        If UseMasterDatabase Then m_TableName &= "Master"

        ' DatabaseConnection is disposed at its End Using, after the transaction, so the
        ' connection outlives every command built on it below.
        Using m_DB As New DatabaseConnection
            ' In Microsoft.Data.Sqlite, True asks for a deferred transaction, which takes the
            ' write lock when a statement first writes rather than at BEGIN. Disposing the
            ' transaction without Commit rolls it back, and that is what undoes earlier rows
            ' whenever a Return leaves this block early.
            Using m_Transaction = m_DB.Connection.BeginTransaction(True)
                ' This command is only an existence test: any returned row means the ID is already
                ' stored. It runs inside the same transaction, so it also sees rows inserted
                ' earlier in this batch. A PurchaseID that appears twice in the list is therefore
                ' inserted once and then updated with the later model's values.
                Dim m_SelectQuery As New SqliteCommand("Select [PurchaseID] from " & m_TableName & " where PurchaseID = @PurchaseID", m_DB.Connection, m_Transaction)
                m_SelectQuery.CommandType = CommandType.Text
                ' Every column except RecordDeleted is overwritten, so an existing row keeps its
                ' deletion flag. Setting PurchaseID to its own value leaves the key unchanged.
                Dim m_UpdateQuery As New SqliteCommand("Update " & m_TableName & " Set [PurchaseID] = @PurchaseID,[ApplicationDateTime] = @ApplicationDateTime,[OfferDate] = @OfferDate,[StartDate] = @StartDate,[FinishDate] = @FinishDate,[ServiceType] = @ServiceType,[Notes] = @Notes,[PupilID] = @PupilID,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[ResourceGroup] = @ResourceGroup,[ResourceType] = @ResourceType,[Quantity] = @Quantity,[Booker] = @Booker,[Debtor] = @Debtor,[ActivityRate] = @ActivityRate,[DiscountDsc] = @DiscountDsc,[Discount] = @Discount,[VATCode] = @VATCode,[Narrative] = @Narrative,[Status] = @Status,[Tags] = @Tags,[AcademicYear] = @AcademicYear,[Term1InvoiceLineID] = @Term1InvoiceLineID,[Term2InvoiceLineID] = @Term2InvoiceLineID,[Term3InvoiceLineID] = @Term3InvoiceLineID,[Term4InvoiceLineID] = @Term4InvoiceLineID,[Term5InvoiceLineID] = @Term5InvoiceLineID,[Term6InvoiceLineID] = @Term6InvoiceLineID,[DeliveryOffered] = @DeliveryOffered,[DeliveryRequired] = @DeliveryRequired,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PurchaseID]= @PurchaseID", m_DB.Connection, m_Transaction)
                m_UpdateQuery.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted as the literal 0, the one column not
                ' taken from the model.
                Dim m_InsertQuery As New SqliteCommand("Insert into " & m_TableName & "([PurchaseID],[ApplicationDateTime],[OfferDate],[StartDate],[FinishDate],[ServiceType],[Notes],[PupilID],[AdditionalInformationForm],[AdditionalInformationXML],[ResourceGroup],[ResourceType],[Quantity],[Booker],[Debtor],[ActivityRate],[DiscountDsc],[Discount],[VATCode],[Narrative],[Status],[Tags],[AcademicYear],[Term1InvoiceLineID],[Term2InvoiceLineID],[Term3InvoiceLineID],[Term4InvoiceLineID],[Term5InvoiceLineID],[Term6InvoiceLineID],[DeliveryOffered],[DeliveryRequired],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PurchaseID,@ApplicationDateTime,@OfferDate,@StartDate,@FinishDate,@ServiceType,@Notes,@PupilID,@AdditionalInformationForm,@AdditionalInformationXML,@ResourceGroup,@ResourceType,@Quantity,@Booker,@Debtor,@ActivityRate,@DiscountDsc,@Discount,@VATCode,@Narrative,@Status,@Tags,@AcademicYear,@Term1InvoiceLineID,@Term2InvoiceLineID,@Term3InvoiceLineID,@Term4InvoiceLineID,@Term5InvoiceLineID,@Term6InvoiceLineID,@DeliveryOffered,@DeliveryRequired,@ModifiedDateTime,@LastSyncDateTime,0)", m_DB.Connection, m_Transaction)
                m_InsertQuery.CommandType = CommandType.Text

                Try
                    For Each PurchaseModel In PurchaseModels
                        Dim m_Found As Boolean

                        m_Found = False
                        ' AddWithValue appends to the collection, so without Clear the second pass
                        ' would hold two @PurchaseID parameters.
                        m_SelectQuery.Parameters.Clear()
                        ' The ID is bound in its string form, so it matches only rows whose stored
                        ' PurchaseID text uses the same format.
                        m_SelectQuery.Parameters.AddWithValue("@PurchaseID", PurchaseModel.PurchaseID.ToString)

                        Try
                            ' The reader is closed at End Using before the update or insert runs
                            ' on the same connection.
                            Using m_SDR As SqliteDataReader = Await m_SelectQuery.ExecuteReaderAsync()
                                ' Rows are drained rather than counted. With the key filter this
                                ' is zero or one row, and m_Found ends True when there is one or
                                ' more.
                                While m_SDR.Read
                                    m_Found = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed lookup ends the whole batch here. The Return skips the
                            ' commit, so rows written for earlier models are rolled back with it.
                            m_Status.Success = False
                            m_Status.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            m_Status.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(m_SelectQuery)
                            Return m_Status
                        End Try

                        If m_Found Then
                            m_UpdateQuery.Parameters.Clear()
                            Try
                                m_UpdateQuery.Parameters.AddWithValue("@PurchaseID", PurchaseModel.PurchaseID.ToString)
                                ' ApplicationDateTime goes through ToLocalTime before formatting,
                                ' while LastSyncDateTime below is formatted as given. The pattern
                                ' gives fixed-width text (four-digit year, then two-digit fields
                                ' down to three-digit milliseconds), which sorts in time order as
                                ' plain text.
                                m_UpdateQuery.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PurchaseModel.ApplicationDateTime.ToLocalTime))
                                ' Nullable dates and GUID fields go through
                                ' CoreFunctions.SetSQLiteNullable with a type name, while plain
                                ' strings such as Notes are passed directly.
                                m_UpdateQuery.Parameters.AddWithValue("@OfferDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.OfferDate, "DateTime"))
                                m_UpdateQuery.Parameters.AddWithValue("@StartDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.StartDate, "DateTime"))
                                m_UpdateQuery.Parameters.AddWithValue("@FinishDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.FinishDate, "DateTime"))
                                ' ServiceType, ResourceGroup and VATCode are stored through
                                ' ToString, so their text form ends up in the column.
                                m_UpdateQuery.Parameters.AddWithValue("@ServiceType", PurchaseModel.ServiceType.ToString)
                                m_UpdateQuery.Parameters.AddWithValue("@Notes", PurchaseModel.Notes)
                                m_UpdateQuery.Parameters.AddWithValue("@PupilID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.PupilID, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@AdditionalInformationForm", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.AdditionalInformationForm, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@AdditionalInformationXML", PurchaseModel.AdditionalInformationXML)
                                m_UpdateQuery.Parameters.AddWithValue("@ResourceGroup", PurchaseModel.ResourceGroup.ToString)
                                m_UpdateQuery.Parameters.AddWithValue("@ResourceType", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.ResourceType, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Quantity", PurchaseModel.Quantity)
                                m_UpdateQuery.Parameters.AddWithValue("@Booker", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Booker, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Debtor", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Debtor, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@ActivityRate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.ActivityRate, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@DiscountDsc", PurchaseModel.DiscountDsc)
                                m_UpdateQuery.Parameters.AddWithValue("@Discount", PurchaseModel.Discount)
                                m_UpdateQuery.Parameters.AddWithValue("@VATCode", PurchaseModel.VATCode.ToString)
                                m_UpdateQuery.Parameters.AddWithValue("@Narrative", PurchaseModel.Narrative)
                                m_UpdateQuery.Parameters.AddWithValue("@Status", PurchaseModel.Status)
                                m_UpdateQuery.Parameters.AddWithValue("@Tags", PurchaseModel.Tags)
                                m_UpdateQuery.Parameters.AddWithValue("@AcademicYear", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.AcademicYear, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Term1InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term1InvoiceLineID, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Term2InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term2InvoiceLineID, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Term3InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term3InvoiceLineID, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Term4InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term4InvoiceLineID, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Term5InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term5InvoiceLineID, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@Term6InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term6InvoiceLineID, "Guid"))
                                m_UpdateQuery.Parameters.AddWithValue("@DeliveryOffered", PurchaseModel.DeliveryOffered)
                                m_UpdateQuery.Parameters.AddWithValue("@DeliveryRequired", PurchaseModel.DeliveryRequired)
                                ' The two timestamp columns record the row's sync state. With
                                ' RecordInSync True, a row gets ModifiedDateTime NULL and
                                ' LastSyncDateTime set to the current local time. With False, it
                                ' gets ModifiedDateTime set to now and keeps the LastSyncDateTime
                                ' carried on the model.
                                If RecordInSync Then
                                    m_UpdateQuery.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    m_UpdateQuery.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    m_UpdateQuery.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    m_UpdateQuery.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PurchaseModel.LastSyncDateTime))
                                End If

                                ' The affected-row count is not checked; the earlier lookup is
                                ' what establishes that the row exists within this transaction.
                                Await m_UpdateQuery.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' As with the lookup, an update failure stops the loop and the
                                ' batch is rolled back. The failing command is documented in the
                                ' error report.
                                m_Status.Success = False
                                m_Status.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                m_Status.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(m_UpdateQuery)
                                Return m_Status
                            End Try
                        Else
                            ' The insert binding mirrors the update list parameter for parameter,
                            ' so a column added to one SQL statement must be bound in both
                            ' branches.
                            Try
                                ' Here Clear runs inside the Try, unlike in the update branch, so
                                ' anything thrown while preparing parameters is reported against
                                ' the insert command.
                                m_InsertQuery.Parameters.Clear()
                                m_InsertQuery.Parameters.AddWithValue("@PurchaseID", PurchaseModel.PurchaseID.ToString)
                                ' The timestamps are formatted the same way as in the update
                                ' branch, so rows written by either path compare consistently as
                                ' text.
                                m_InsertQuery.Parameters.AddWithValue("@ApplicationDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PurchaseModel.ApplicationDateTime.ToLocalTime))
                                m_InsertQuery.Parameters.AddWithValue("@OfferDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.OfferDate, "DateTime"))
                                m_InsertQuery.Parameters.AddWithValue("@StartDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.StartDate, "DateTime"))
                                m_InsertQuery.Parameters.AddWithValue("@FinishDate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.FinishDate, "DateTime"))
                                m_InsertQuery.Parameters.AddWithValue("@ServiceType", PurchaseModel.ServiceType.ToString)
                                m_InsertQuery.Parameters.AddWithValue("@Notes", PurchaseModel.Notes)
                                m_InsertQuery.Parameters.AddWithValue("@PupilID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.PupilID, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@AdditionalInformationForm", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.AdditionalInformationForm, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@AdditionalInformationXML", PurchaseModel.AdditionalInformationXML)
                                m_InsertQuery.Parameters.AddWithValue("@ResourceGroup", PurchaseModel.ResourceGroup.ToString)
                                m_InsertQuery.Parameters.AddWithValue("@ResourceType", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.ResourceType, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Quantity", PurchaseModel.Quantity)
                                m_InsertQuery.Parameters.AddWithValue("@Booker", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Booker, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Debtor", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Debtor, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@ActivityRate", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.ActivityRate, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@DiscountDsc", PurchaseModel.DiscountDsc)
                                m_InsertQuery.Parameters.AddWithValue("@Discount", PurchaseModel.Discount)
                                m_InsertQuery.Parameters.AddWithValue("@VATCode", PurchaseModel.VATCode.ToString)
                                m_InsertQuery.Parameters.AddWithValue("@Narrative", PurchaseModel.Narrative)
                                m_InsertQuery.Parameters.AddWithValue("@Status", PurchaseModel.Status)
                                m_InsertQuery.Parameters.AddWithValue("@Tags", PurchaseModel.Tags)
                                m_InsertQuery.Parameters.AddWithValue("@AcademicYear", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.AcademicYear, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Term1InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term1InvoiceLineID, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Term2InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term2InvoiceLineID, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Term3InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term3InvoiceLineID, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Term4InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term4InvoiceLineID, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Term5InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term5InvoiceLineID, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@Term6InvoiceLineID", Tortenix.Xperios.Core.CoreFunctions.SetSQLiteNullable(PurchaseModel.Term6InvoiceLineID, "Guid"))
                                m_InsertQuery.Parameters.AddWithValue("@DeliveryOffered", PurchaseModel.DeliveryOffered)
                                m_InsertQuery.Parameters.AddWithValue("@DeliveryRequired", PurchaseModel.DeliveryRequired)
                                ' The same RecordInSync rule as the update branch applies, so
                                ' newly inserted rows get the same stamps as updated ones.
                                If RecordInSync Then
                                    m_InsertQuery.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    m_InsertQuery.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                Else
                                    m_InsertQuery.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
                                    m_InsertQuery.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", PurchaseModel.LastSyncDateTime))
                                End If

                                ' The insert runs in the open transaction, so a later failure in
                                ' the loop still discards this row.
                                Await m_InsertQuery.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' An insert failure ends the batch the same way, leaving nothing
                                ' from this call stored.
                                m_Status.Success = False
                                m_Status.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                m_Status.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(m_InsertQuery)
                                Return m_Status
                            End Try
                        End If

                    Next

                Catch ex As Exception
                    ' This catch handles only errors that escape the inner handlers, and it
                    ' records the connection string for diagnosis. It returns before the commit
                    ' below, so the batch is rolled back.
                    m_Status.Success = False
                    m_Status.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    m_Status.ErrorContext.AdditionalInformation = "Connection String : " & m_DB.Connection.ConnectionString
                    Return m_Status
                End Try
                ' This is reached only when every model was written, and it is the single point
                ' where the batch becomes durable.
                m_Transaction.Commit()
            End Using
        End Using

        ' This is returned only after the commit; every error path returns earlier, from inside
        ' the transaction block.
        Return m_Status

    End Function
End Class
