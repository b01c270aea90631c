' Writes TeacherPayClaim rows into a local SQLite table, either tblTeacherPayClaim or its Master
' variant, with one transaction per call. The list method looks up each model's key, then updates
' the row it finds or inserts a new one. The delete method either removes a row or flags it as
' deleted. The RecordInSync flag sets the list method's timestamps and chooses between hard and
' soft delete. Both methods report through a ServerReplyContext, which they write to only when a
' statement throws.
Imports Tortenix.Xperios.Core

Partial Public Class TeacherPayClaimProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Updates tblTeacherPayClaim Records in SQL based on list of TeacherPayClaim models
	''' </summary>
    Public Async Function UpdateTeacherPayClaimListToSyncAsync(RecordInSync As Boolean, ByVal TeacherPayClaimModels As List(Of Models.TeacherPayClaimModel)) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    
		' Response is only written to on a failure path, so a successful call returns it exactly
		' as its constructor left it.
		Dim Response As New Tortenix.Xperios.Core.ServerReplyContext
		Dim DBTable As String = "tblTeacherPayClaim"
		
	    ' With UseMasterDatabase set, the name becomes "tblTeacherPayClaimMaster". The table name
	    ' is joined into each SQL text below, while row values go through parameters.
	    If UseMasterDatabase = True Then
	        DBTable = DBTable + "Master"
	    End If
	    
	    Using DBConnection As New DatabaseConnection
			' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so the
			' lock is taken at the first statement rather than here. Every select, update and
			' insert shares this transaction, so leaving the block without Commit discards all
			' rows written in the loop.
			Using DBTransanction As Microsoft.Data.Sqlite.SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
	        
		        Try
		            ' The three commands are built once and reused for every model; only their
		            ' parameters change on each pass.
		            Dim DBSelectCommand As New Microsoft.Data.Sqlite.SqliteCommand("Select [TeacherPayClaim] from " + DBTable + " where TeacherPayClaim = @TeacherPayClaim", DBConnection.Connection, DBTransanction)
		            DBSelectCommand.CommandType = CommandType.Text
	                ' The update rewrites every listed column, including the key, but leaves
	                ' RecordDeleted alone. A row already flagged as deleted therefore stays
	                ' flagged after it is updated.
	                Dim DBUpdateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " + DBTable + " Set [TeacherPayClaim] = @TeacherPayClaim,[SourceType] = @SourceType,[SourceID] = @SourceID,[SessionNo] = @SessionNo,[Subject] = @Subject,[StartDateTime] = @StartDateTime,[TaskResult] = @TaskResult,[TeacherID] = @TeacherID,[PayClaimDate] = @PayClaimDate,[PayClaimProcessed] = @PayClaimProcessed,[TeacherContract] = @TeacherContract,[PaymentType] = @PaymentType,[TravelDistance] = @TravelDistance,[PayAmount] = @PayAmount,[TravelAmount] = @TravelAmount,[BackPay] = @BackPay,[PayScale] = @PayScale,[PayScalePoint] = @PayScalePoint,[Duration] = @Duration,[ActivityPlanYear] = @ActivityPlanYear,[DiaryID] = @DiaryID,[Income] = @Income,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [TeacherPayClaim]= @TeacherPayClaim", DBConnection.Connection, DBTransanction)
					DBUpdateCommand.CommandType = CommandType.Text
		            ' New rows always start with RecordDeleted set to the literal 0.
		            Dim DBInsertCommand As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " + DBTable + "([TeacherPayClaim],[SourceType],[SourceID],[SessionNo],[Subject],[StartDateTime],[TaskResult],[TeacherID],[PayClaimDate],[PayClaimProcessed],[TeacherContract],[PaymentType],[TravelDistance],[PayAmount],[TravelAmount],[BackPay],[PayScale],[PayScalePoint],[Duration],[ActivityPlanYear],[DiaryID],[Income],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@TeacherPayClaim,@SourceType,@SourceID,@SessionNo,@Subject,@StartDateTime,@TaskResult,@TeacherID,@PayClaimDate,@PayClaimProcessed,@TeacherContract,@PaymentType,@TravelDistance,@PayAmount,@TravelAmount,@BackPay,@PayScale,@PayScalePoint,@Duration,@ActivityPlanYear,@DiaryID,@Income,@ModifiedDateTime,@LastSyncDateTime,0)", DBConnection.Connection, DBTransanction)
					DBInsertCommand.CommandType = CommandType.Text
		            
		            ' An empty list skips the loop and commits an empty transaction. If the list
		            ' holds the same key twice, the first copy inserts. The second copy finds that
		            ' still uncommitted row through the shared transaction and updates it.
		            For Each TeacherPayClaimModel In TeacherPayClaimModels
						
						Dim Found As Boolean = False
						' AddWithValue appends, so Clear is needed on each pass. Without it the
						' second model would add a second @TeacherPayClaim parameter to the same
						' command.
						DBSelectCommand.Parameters.Clear()
		                ' Keys are bound as Guid.ToString text, the 36-character hyphenated form.
		                ' A match needs the stored key in that same text form.
		                DBSelectCommand.Parameters.AddWithValue("@TeacherPayClaim", TeacherPayClaimModel.TeacherPayClaim.ToString)

						Try
	                        ' Found becomes True when at least one row comes back. Zero rows leave
	                        ' it False and send the model down the insert branch.
	                        Using vDbDataReader As Microsoft.Data.Sqlite.SqliteDataReader = Await DBSelectCommand.ExecuteReaderAsync
	                            While vDbDataReader.Read
	                                Found = True
	                            End While
	                        End Using
						Catch ex As Exception
				            ' A failure here returns at once, before Commit. The transaction is
				            ' then disposed uncommitted, so models handled earlier in the list are
				            ' not saved either.
				            Response.Success = False
				            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DBSelectCommand)
							Return Response
						End Try

                        If Found = True Then

							DBUpdateCommand.Parameters.Clear()

							Try
			                    DBUpdateCommand.Parameters.AddWithValue("@TeacherPayClaim", TeacherPayClaimModel.TeacherPayClaim.ToString)
								DBUpdateCommand.Parameters.AddWithValue("@SourceType", TeacherPayClaimModel.SourceType)
								DBUpdateCommand.Parameters.AddWithValue("@SourceID", TeacherPayClaimModel.SourceID.ToString)
								DBUpdateCommand.Parameters.AddWithValue("@SessionNo", TeacherPayClaimModel.SessionNo)
								DBUpdateCommand.Parameters.AddWithValue("@Subject", TeacherPayClaimModel.Subject)
								' Dates are converted to local time and written as text. The .fff
								' part pads milliseconds to three digits, so a time of 14:07:09.25
								' is written as "14:07:09.250".
								DBUpdateCommand.Parameters.AddWithValue("@StartDateTime", $"{TeacherPayClaimModel.StartDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
								' Optional columns go through CoreFunctions.SetSQLiteNullable with
								' a type name. Plain values such as SourceType or PayAmount are
								' bound directly.
								DBUpdateCommand.Parameters.AddWithValue("@TaskResult", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.TaskResult, "Guid"))
								DBUpdateCommand.Parameters.AddWithValue("@TeacherID", TeacherPayClaimModel.TeacherID.ToString)
								DBUpdateCommand.Parameters.AddWithValue("@PayClaimDate", $"{TeacherPayClaimModel.PayClaimDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
								DBUpdateCommand.Parameters.AddWithValue("@PayClaimProcessed", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.PayClaimProcessed, "DateTime"))
								DBUpdateCommand.Parameters.AddWithValue("@TeacherContract", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.TeacherContract, "Guid"))
								DBUpdateCommand.Parameters.AddWithValue("@PaymentType", TeacherPayClaimModel.PaymentType)
								DBUpdateCommand.Parameters.AddWithValue("@TravelDistance", TeacherPayClaimModel.TravelDistance)
								DBUpdateCommand.Parameters.AddWithValue("@PayAmount", TeacherPayClaimModel.PayAmount)
								DBUpdateCommand.Parameters.AddWithValue("@TravelAmount", TeacherPayClaimModel.TravelAmount)
								DBUpdateCommand.Parameters.AddWithValue("@BackPay", TeacherPayClaimModel.BackPay)
								DBUpdateCommand.Parameters.AddWithValue("@PayScale", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.PayScale, "Guid"))
								DBUpdateCommand.Parameters.AddWithValue("@PayScalePoint", TeacherPayClaimModel.PayScalePoint)
								DBUpdateCommand.Parameters.AddWithValue("@Duration", TeacherPayClaimModel.Duration)
								DBUpdateCommand.Parameters.AddWithValue("@ActivityPlanYear", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.ActivityPlanYear, "Guid"))
								DBUpdateCommand.Parameters.AddWithValue("@DiaryID", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.DiaryID, "Guid"))
								DBUpdateCommand.Parameters.AddWithValue("@Income", TeacherPayClaimModel.Income)
			   
			                    ' True clears ModifiedDateTime to NULL and stamps LastSyncDateTime
			                    ' with the current local time. False stamps ModifiedDateTime with
			                    ' now and keeps the model's own LastSyncDateTime.
			                    If RecordInSync = True Then
									DBUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									DBUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
			                    Else
									DBUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
			                        DBUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{TeacherPayClaimModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
			                    End If
			                    
								' The affected row count is not checked. The select just before
								' has already shown that the key exists within this transaction.
								Await DBUpdateCommand.ExecuteNonQueryAsync
							Catch ex As Exception
					            ' A failed update exits the same way as a failed select, leaving
					            ' the transaction uncommitted and the whole list unsaved.
					            Response.Success = False
					            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
								Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DBUpdateCommand)
								Return Response
							End Try
						
		                Else
		                    
							Try
			                    ' Clear sits inside the Try here, so even a failure while
			                    ' resetting parameters is reported with the insert command's
			                    ' details.
			                    DBInsertCommand.Parameters.Clear()
			            
			                    ' The insert binds the same parameter set as the update.
			                    ' RecordDeleted needs no parameter because the SQL supplies it as
			                    ' a literal.
			                    DBInsertCommand.Parameters.AddWithValue("@TeacherPayClaim", TeacherPayClaimModel.TeacherPayClaim.ToString)
								DBInsertCommand.Parameters.AddWithValue("@SourceType", TeacherPayClaimModel.SourceType)
								DBInsertCommand.Parameters.AddWithValue("@SourceID", TeacherPayClaimModel.SourceID.ToString)
								DBInsertCommand.Parameters.AddWithValue("@SessionNo", TeacherPayClaimModel.SessionNo)
								DBInsertCommand.Parameters.AddWithValue("@Subject", TeacherPayClaimModel.Subject)
								DBInsertCommand.Parameters.AddWithValue("@StartDateTime", $"{TeacherPayClaimModel.StartDateTime.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
								DBInsertCommand.Parameters.AddWithValue("@TaskResult", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.TaskResult, "Guid"))
								DBInsertCommand.Parameters.AddWithValue("@TeacherID", TeacherPayClaimModel.TeacherID.ToString)
								DBInsertCommand.Parameters.AddWithValue("@PayClaimDate", $"{TeacherPayClaimModel.PayClaimDate.ToLocalTime:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
								DBInsertCommand.Parameters.AddWithValue("@PayClaimProcessed", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.PayClaimProcessed, "DateTime"))
								DBInsertCommand.Parameters.AddWithValue("@TeacherContract", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.TeacherContract, "Guid"))
								DBInsertCommand.Parameters.AddWithValue("@PaymentType", TeacherPayClaimModel.PaymentType)
								DBInsertCommand.Parameters.AddWithValue("@TravelDistance", TeacherPayClaimModel.TravelDistance)
								DBInsertCommand.Parameters.AddWithValue("@PayAmount", TeacherPayClaimModel.PayAmount)
								DBInsertCommand.Parameters.AddWithValue("@TravelAmount", TeacherPayClaimModel.TravelAmount)
								DBInsertCommand.Parameters.AddWithValue("@BackPay", TeacherPayClaimModel.BackPay)
								DBInsertCommand.Parameters.AddWithValue("@PayScale", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.PayScale, "Guid"))
								DBInsertCommand.Parameters.AddWithValue("@PayScalePoint", TeacherPayClaimModel.PayScalePoint)
								DBInsertCommand.Parameters.AddWithValue("@Duration", TeacherPayClaimModel.Duration)
								DBInsertCommand.Parameters.AddWithValue("@ActivityPlanYear", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.ActivityPlanYear, "Guid"))
								DBInsertCommand.Parameters.AddWithValue("@DiaryID", CoreFunctions.SetSQLiteNullable(TeacherPayClaimModel.DiaryID, "Guid"))
								DBInsertCommand.Parameters.AddWithValue("@Income", TeacherPayClaimModel.Income)
			   
			                    ' The insert uses the same timestamp rule as the update branch. A
			                    ' row inserted with RecordInSync False is therefore stored as
			                    ' locally modified, with ModifiedDateTime set.
			                    If RecordInSync = True Then
									DBInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									DBInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
			                    Else
									DBInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
			                        DBInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{TeacherPayClaimModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}") ''eg. yyyy-MM-dd HH:mm:ss format 
			                    End If
			                    
								Await DBInsertCommand.ExecuteNonQueryAsync
							Catch ex As Exception
					            ' A failed insert returns before Commit, discarding this row and
					            ' every earlier one from the list.
					            Response.Success = False
					            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
								Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DBInsertCommand)
								Return Response
							End Try
						
		                End If
		                							
		            Next
		                     
		        Catch ex As Exception
		            ' The outer Catch handles errors outside the three inner Try blocks, such as
		            ' building a command or binding the select parameter. It records the
		            ' connection string rather than a command.
		            Response.Success = False
		            Response.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					Response.ErrorContext.AdditionalInformation = "Connection String : " + DBConnection.Connection.ConnectionString
		            Return Response
		        End Try

	            ' Reached when the loop ends. A failed select, update or insert, or the outer
	            ' Catch, has already returned, so it never gets here.
	            DBTransanction.Commit
		                
			End Using
	    End Using

        ' Reached only after the commit, because every failure path returns inside the Using
        ' blocks.
        Return Response
		    
	End Function

	''' <summary>
	''' Deletes TeacherPayClaim from SQL
	''' </summary>
	''' <remarks>When RecordInSync is False the record is just marked as deleted</remarks>
    Public Async Function DeleteTeacherPayClaimToSyncAsync(RecordInSync As Boolean, ByVal TeacherPayClaim As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		' Removes or flags one row by key inside its own transaction. A key with no matching row
		' affects nothing and raises no error.
		Dim Response As New Tortenix.Xperios.Core.ServerReplyContext
		Dim DBTable As String = "tblTeacherPayClaim"
		
	    ' The table is chosen the same way as in the list method, so both methods always address
	    ' the same table.
	    If UseMasterDatabase = True Then
	        DBTable = DBTable + "Master"
	    End If
	
	    Using DBConnection As New DatabaseConnection
			Using DBTransanction As Microsoft.Data.Sqlite.SqliteTransaction = DBConnection.Connection.BeginTransaction(True)
	        
				' True removes the row outright. False keeps the row and sets RecordDeleted = 1,
				' the column the list method's insert starts at 0.
				If RecordInSync = True Then
	                
	                Using DBDeleteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " + DBTable + " where [TeacherPayClaim] = @TeacherPayClaim", DBConnection.Connection, DBTransanction)
	
	                    DBDeleteCommand.CommandType = CommandType.Text
	
	                    Try
							' The Guid is bound in its string form, matching how the list method
							' writes and looks up keys.
							DBDeleteCommand.Parameters.AddWithValue("@TeacherPayClaim", TeacherPayClaim.ToString)
	                        Await DBDeleteCommand.ExecuteNonQueryAsync
	                    Catch ex As Exception
	                        Response.Success = False
	                        Response.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DBDeleteCommand)
	                    End Try
	
	                End Using
	                
	            Else
	                
	                ' The soft delete changes only RecordDeleted and touches no timestamp columns.
	                Using DBUpdateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " + DBTable + " Set RecordDeleted = 1 where [TeacherPayClaim] = @TeacherPayClaim", DBConnection.Connection, DBTransanction)
	
	                    DBUpdateCommand.CommandType = CommandType.Text
	                    
	                    Try
							DBUpdateCommand.Parameters.AddWithValue("@TeacherPayClaim", TeacherPayClaim.ToString)
	                        Await DBUpdateCommand.ExecuteNonQueryAsync
	                    Catch ex As Exception
	                        Response.Success = False
	                        Response.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
							Response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DBUpdateCommand)
	                    End Try
	
	                End Using
	                	                
	            End If
	            
            	' The transaction covers a single statement, and both branches commit it here.
            	DBTransanction.Commit
            	
			End Using
	    End Using
	    
	    ' Response is returned unchanged unless one of the two Catch blocks filled in Success and
	    ' ErrorContext.
	    Return Response

	End Function

End Class
