' Writes a batch of invoice line models into SQLite as an upsert, with all of the work inside one
' transaction on one connection. Three commands are built once against the chosen table: an
' existence probe keyed on TransLineID, a full-row update and a full-row insert. Each item in the
' list goes through the probe and then into exactly one of the other two. The RecordInSync flag
' decides how the two timestamp columns are stamped for every row. Any failure returns a
' ServerReplyContext with Success set to False before Commit is reached, so nothing from the batch
' is kept.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports Microsoft.Data.Sqlite

Partial Public Class DLInvoiceLineProxy
	Inherits TortenixBaseProxy

#Region "DLINVOICELINE Record Updating"

	''' <summary>
	''' Updates a collection of DLINVOICELINE records, adding those that do not exist
	''' </summary>
	''' <param name="RecordInSync">Flagging this defines the updating/updates to be treated as 'in sync' - i.e.
	''' will not appear in the getUpdatesBeforeDate (as ModifiedDateTime is set to nothing)</param>
	Public Async Function UpdateDLInvoiceLineListToSyncAsync(RecordInSync As Boolean, DLInvoiceLineModels As List(Of DLInvoiceLineModel)) As Task(Of ServerReplyContext)

		' On the success path this is returned as created; only the failure branches set Success
		' and ErrorContext on it.
		Dim returnContext As New ServerReplyContext
		Dim tableName As String = "tblDLInvoiceLine"

		' With UseMasterDatabase the same statements target tblDLInvoiceLineMaster instead. The
		' name is concatenated into the SQL text, so it must come only from these fixed strings.
		If Me.UseMasterDatabase Then
			tableName = tableName & "Master"
		End If

		' A single connection serves the whole batch and is disposed on every exit, including the
		' early returns from the Catch blocks.
		Using xeriosDatabaseConnection As New DatabaseConnection

			' The True argument asks Microsoft.Data.Sqlite for a deferred transaction. Disposing
			' it without reaching Commit rolls it back, which is how every early Return undoes the
			' rows already written in this call.
			Using _Transaction As SqliteTransaction = xeriosDatabaseConnection.Connection.BeginTransaction(True)

				' All three commands are bound to the transaction and reused across the loop. An
				' exception while constructing them is raised outside the Try, so it reaches the
				' caller instead of becoming a ServerReplyContext.
				Dim ExistSqlCmd As New SqliteCommand("Select [TransLineID] from " & tableName & " where TransLineID = @TransLineID", xeriosDatabaseConnection.Connection, _Transaction)

				ExistSqlCmd.CommandType = CommandType.Text

				' Rewrites every data column of the matched row, including TransLineID with its
				' own value. RecordDeleted is left as it is, so a row flagged deleted stays
				' flagged after an update.
				Dim UpdateSqlCmd As New SqliteCommand("Update " & tableName & " Set [TransLineID] = @TransLineID,[TransID] = @TransID,[TransLineNo] = @TransLineNo,[VATCode] = @VATCode,[VATRate] = @VATRate,[Cost] = @Cost,[Subsidy] = @Subsidy,[SubsidyAmt] = @SubsidyAmt,[SubsidyTransLineID] = @SubsidyTransLineID,[Bursary1] = @Bursary1,[Bursary2] = @Bursary2,[Bursary1Amt] = @Bursary1Amt,[Bursary2Amt] = @Bursary2Amt,[Remission] = @Remission,[RemissionAmt] = @RemissionAmt,[DiscountCodeID] = @DiscountCodeID,[DiscountCodeAmt] = @DiscountCodeAmt,[DiscountDsc] = @DiscountDsc,[SiblingDiscount] = @SiblingDiscount,[MultiDiscount] = @MultiDiscount,[Discount] = @Discount,[DeliveryCharge] = @DeliveryCharge,[GoodsValue] = @GoodsValue,[VATValue] = @VATValue,[Narrative] = @Narrative,[LedgerCode] = @LedgerCode,[ServiceType] = @ServiceType,[SourceType] = @SourceType,[SourceID] = @SourceID,[ActivityRate] = @ActivityRate,[PupilID] = @PupilID,[Reference] = @Reference,[CalculationDsc] = @CalculationDsc,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TransLineID]= @TransLineID", xeriosDatabaseConnection.Connection, _Transaction)

				UpdateSqlCmd.CommandType = CommandType.Text

				' New rows always start with RecordDeleted = 0. The column list here must stay in
				' step with the parameters both branches fill by hand.
				Dim InsertSqlCmd As New SqliteCommand("Insert into " & tableName & "([TransLineID],[TransID],[TransLineNo],[VATCode],[VATRate],[Cost],[Subsidy],[SubsidyAmt],[SubsidyTransLineID],[Bursary1],[Bursary2],[Bursary1Amt],[Bursary2Amt],[Remission],[RemissionAmt],[DiscountCodeID],[DiscountCodeAmt],[DiscountDsc],[SiblingDiscount],[MultiDiscount],[Discount],[DeliveryCharge],[GoodsValue],[VATValue],[Narrative],[LedgerCode],[ServiceType],[SourceType],[SourceID],[ActivityRate],[PupilID],[Reference],[CalculationDsc],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TransLineID,@TransID,@TransLineNo,@VATCode,@VATRate,@Cost,@Subsidy,@SubsidyAmt,@SubsidyTransLineID,@Bursary1,@Bursary2,@Bursary1Amt,@Bursary2Amt,@Remission,@RemissionAmt,@DiscountCodeID,@DiscountCodeAmt,@DiscountDsc,@SiblingDiscount,@MultiDiscount,@Discount,@DeliveryCharge,@GoodsValue,@VATValue,@Narrative,@LedgerCode,@ServiceType,@SourceType,@SourceID,@ActivityRate,@PupilID,@Reference,@CalculationDsc,@ModifiedDateTime,@LastSyncDateTime,0)", xeriosDatabaseConnection.Connection, _Transaction)

				InsertSqlCmd.CommandType = CommandType.Text

				Try

					' An empty list skips the loop and commits an empty transaction. If the list
					' is Nothing, or an item is, the exception lands in the outer Catch below.
					' Duplicate TransLineIDs in one list are handled in order: the first inserts,
					' and the later one finds that uncommitted row through the same transaction
					' and updates it, so the last copy wins.
					For Each object_dlinvoiceline In DLInvoiceLineModels

						Dim RecordExists As Boolean = False

						' The command object is shared by all items, so its parameters are cleared
						' on each pass; without this AddWithValue would add a second @TransLineID.
						ExistSqlCmd.Parameters.Clear()
						ExistSqlCmd.Parameters.AddWithValue("@TransLineID", object_dlinvoiceline.TransLineID.ToString)

						Try

							Using Result As SqliteDataReader = Await ExistSqlCmd.ExecuteReaderAsync()

								' Any returned row counts as existing; the loop only sets the flag
								' and reads to the end.
								While Result.Read()

									RecordExists = True

								End While

							End Using

						Catch ex As Exception

							' A failed probe stops the whole batch, and the documented command
							' shows which TransLineID was being checked.
							returnContext.Success = False
							returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
							returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ExistSqlCmd)
							Return returnContext

						End Try

						If RecordExists Then

							UpdateSqlCmd.Parameters.Clear()

							Try

								' Some fields are sent as text via ToString and some as their raw
								' values. The optional reference columns go through
								' CoreFunctions.SetSQLiteNullable with "Guid". The insert branch
								' uses the same mapping field for field.
								UpdateSqlCmd.Parameters.AddWithValue("@TransLineID", object_dlinvoiceline.TransLineID.ToString)
								UpdateSqlCmd.Parameters.AddWithValue("@TransID", object_dlinvoiceline.TransID.ToString)
								UpdateSqlCmd.Parameters.AddWithValue("@TransLineNo", object_dlinvoiceline.TransLineNo)
								UpdateSqlCmd.Parameters.AddWithValue("@VATCode", object_dlinvoiceline.VATCode.ToString)
								UpdateSqlCmd.Parameters.AddWithValue("@VATRate", object_dlinvoiceline.VATRate)
								UpdateSqlCmd.Parameters.AddWithValue("@Cost", object_dlinvoiceline.Cost)
								UpdateSqlCmd.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Subsidy, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@SubsidyAmt", object_dlinvoiceline.SubsidyAmt)
								UpdateSqlCmd.Parameters.AddWithValue("@SubsidyTransLineID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.SubsidyTransLineID, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Bursary1, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Bursary2, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@Bursary1Amt", object_dlinvoiceline.Bursary1Amt)
								UpdateSqlCmd.Parameters.AddWithValue("@Bursary2Amt", object_dlinvoiceline.Bursary2Amt)
								UpdateSqlCmd.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Remission, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@RemissionAmt", object_dlinvoiceline.RemissionAmt)
								UpdateSqlCmd.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.DiscountCodeID, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@DiscountCodeAmt", object_dlinvoiceline.DiscountCodeAmt)
								UpdateSqlCmd.Parameters.AddWithValue("@DiscountDsc", object_dlinvoiceline.DiscountDsc)
								UpdateSqlCmd.Parameters.AddWithValue("@SiblingDiscount", object_dlinvoiceline.SiblingDiscount)
								UpdateSqlCmd.Parameters.AddWithValue("@MultiDiscount", object_dlinvoiceline.MultiDiscount)
								UpdateSqlCmd.Parameters.AddWithValue("@Discount", object_dlinvoiceline.Discount)
								UpdateSqlCmd.Parameters.AddWithValue("@DeliveryCharge", object_dlinvoiceline.DeliveryCharge)
								UpdateSqlCmd.Parameters.AddWithValue("@GoodsValue", object_dlinvoiceline.GoodsValue)
								UpdateSqlCmd.Parameters.AddWithValue("@VATValue", object_dlinvoiceline.VATValue)
								UpdateSqlCmd.Parameters.AddWithValue("@Narrative", object_dlinvoiceline.Narrative)
								UpdateSqlCmd.Parameters.AddWithValue("@LedgerCode", object_dlinvoiceline.LedgerCode.ToString)
								UpdateSqlCmd.Parameters.AddWithValue("@ServiceType", object_dlinvoiceline.ServiceType.ToString)
								UpdateSqlCmd.Parameters.AddWithValue("@SourceType", object_dlinvoiceline.SourceType)
								UpdateSqlCmd.Parameters.AddWithValue("@SourceID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.SourceID, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.ActivityRate, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.PupilID, "Guid"))
								UpdateSqlCmd.Parameters.AddWithValue("@Reference", object_dlinvoiceline.Reference)
								UpdateSqlCmd.Parameters.AddWithValue("@CalculationDsc", object_dlinvoiceline.CalculationDsc)

								' In sync means ModifiedDateTime becomes NULL and LastSyncDateTime
								' becomes the current local time. Otherwise the row is marked as a
								' local change: ModifiedDateTime is now, and LastSyncDateTime
								' keeps the model's value.
								If RecordInSync Then

									UpdateSqlCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									' Timestamps are stored as text in a sortable 24-hour form
									' with milliseconds. For example, a time of 2:05:09.123 pm is
									' written as the date followed by 14:05:09.123.
									UpdateSqlCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))

								Else

									UpdateSqlCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									UpdateSqlCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", object_dlinvoiceline.LastSyncDateTime))

								End If

								' The affected-row count is not checked, because the probe above
								' has already found the row.
								Await UpdateSqlCmd.ExecuteNonQueryAsync()

							Catch ex As Exception

								' AdditionalInformation records the update command with its
								' parameters, so the failing row can be identified.
								returnContext.Success = False
								returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
								returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSqlCmd)
								Return returnContext

							End Try

						Else

							Try

								' Unlike the Update branch, clearing happens inside the Try here.
								' The effect is the same: only this item's parameters remain.
								InsertSqlCmd.Parameters.Clear()

								InsertSqlCmd.Parameters.AddWithValue("@TransLineID", object_dlinvoiceline.TransLineID.ToString)
								InsertSqlCmd.Parameters.AddWithValue("@TransID", object_dlinvoiceline.TransID.ToString)
								InsertSqlCmd.Parameters.AddWithValue("@TransLineNo", object_dlinvoiceline.TransLineNo)
								InsertSqlCmd.Parameters.AddWithValue("@VATCode", object_dlinvoiceline.VATCode.ToString)
								InsertSqlCmd.Parameters.AddWithValue("@VATRate", object_dlinvoiceline.VATRate)
								InsertSqlCmd.Parameters.AddWithValue("@Cost", object_dlinvoiceline.Cost)
								InsertSqlCmd.Parameters.AddWithValue("@Subsidy", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Subsidy, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@SubsidyAmt", object_dlinvoiceline.SubsidyAmt)
								InsertSqlCmd.Parameters.AddWithValue("@SubsidyTransLineID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.SubsidyTransLineID, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@Bursary1", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Bursary1, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@Bursary2", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Bursary2, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@Bursary1Amt", object_dlinvoiceline.Bursary1Amt)
								InsertSqlCmd.Parameters.AddWithValue("@Bursary2Amt", object_dlinvoiceline.Bursary2Amt)
								InsertSqlCmd.Parameters.AddWithValue("@Remission", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.Remission, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@RemissionAmt", object_dlinvoiceline.RemissionAmt)
								InsertSqlCmd.Parameters.AddWithValue("@DiscountCodeID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.DiscountCodeID, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@DiscountCodeAmt", object_dlinvoiceline.DiscountCodeAmt)
								InsertSqlCmd.Parameters.AddWithValue("@DiscountDsc", object_dlinvoiceline.DiscountDsc)
								InsertSqlCmd.Parameters.AddWithValue("@SiblingDiscount", object_dlinvoiceline.SiblingDiscount)
								InsertSqlCmd.Parameters.AddWithValue("@MultiDiscount", object_dlinvoiceline.MultiDiscount)
								InsertSqlCmd.Parameters.AddWithValue("@Discount", object_dlinvoiceline.Discount)
								InsertSqlCmd.Parameters.AddWithValue("@DeliveryCharge", object_dlinvoiceline.DeliveryCharge)
								InsertSqlCmd.Parameters.AddWithValue("@GoodsValue", object_dlinvoiceline.GoodsValue)
								InsertSqlCmd.Parameters.AddWithValue("@VATValue", object_dlinvoiceline.VATValue)
								InsertSqlCmd.Parameters.AddWithValue("@Narrative", object_dlinvoiceline.Narrative)
								InsertSqlCmd.Parameters.AddWithValue("@LedgerCode", object_dlinvoiceline.LedgerCode.ToString)
								InsertSqlCmd.Parameters.AddWithValue("@ServiceType", object_dlinvoiceline.ServiceType.ToString)
								InsertSqlCmd.Parameters.AddWithValue("@SourceType", object_dlinvoiceline.SourceType)
								InsertSqlCmd.Parameters.AddWithValue("@SourceID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.SourceID, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.ActivityRate, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@PupilID", CoreFunctions.SetSQLiteNullable(object_dlinvoiceline.PupilID, "Guid"))
								InsertSqlCmd.Parameters.AddWithValue("@Reference", object_dlinvoiceline.Reference)
								InsertSqlCmd.Parameters.AddWithValue("@CalculationDsc", object_dlinvoiceline.CalculationDsc)

								' Uses the same timestamp rule as the Update branch, so an
								' inserted row and an updated row with the same flag carry the
								' same pair of values.
								If RecordInSync Then

									InsertSqlCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									InsertSqlCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))

								Else

									InsertSqlCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									InsertSqlCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", object_dlinvoiceline.LastSyncDateTime))

								End If

								' Any failure of the insert is caught below, ends the loop and
								' leaves the whole batch uncommitted.
								Await InsertSqlCmd.ExecuteNonQueryAsync()

							Catch ex As Exception

								returnContext.Success = False
								returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
								returnContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSqlCmd)
								Return returnContext

							End Try

						End If

					Next

				Catch ex As Exception

					' Reached only by failures outside the per-command Try blocks, such as a null
					' item. The context then carries the connection string rather than a command
					' dump.
					returnContext.Success = False
					returnContext.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodInfo.GetCurrentMethod.ToString)
					returnContext.ErrorContext.AdditionalInformation = String.Concat("Connection String : ", xeriosDatabaseConnection.Connection.ConnectionString)
					Return returnContext

				End Try

				' Reached only when every item succeeded. This is the single point at which the
				' batch's rows are made permanent.
				_Transaction.Commit()

			End Using

		End Using

		' On success the context is returned without Success or ErrorContext being assigned in
		' this method.
		Return returnContext

	End Function

#End Region

End Class
