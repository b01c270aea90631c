' Gives client access to studies in two ways. Remote calls build a query string and pass it to the
' Get and Update helpers. A local SQLite copy, in tblStudy or tblStudyMaster, is what the sync and
' lookup methods read and write. Each sync and lookup method except StudyNextCodeAsync first calls
' ValidateLocalTable. That call creates or rebuilds the table when its recorded version differs,
' and it remembers the table name in LocalDatabase.ValidatedObjectList so later calls skip the
' check. Sync writes insert a row or update it, depending on whether the Study key already exists.
' Deletes either remove rows or set RecordDeleted, and lookups skip deleted rows and map each row
' through ReadLookup.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' APIKey comes from TortenixBaseProxy, which the second constructor sets through MyBase.
''' </summary>
Public Class StudyProxy
	Inherits TortenixBaseProxy

#Region "Constructors"
	''' <summary>
	''' Create the object without any values. <seealso cref="APIKey"/> must be set manually.
	''' </summary>
	''' <remarks>Used for Unit Testing.</remarks>
	Public Sub New()
		' Just leave the APIKey empty
	End Sub

	''' <summary>
	''' Create the object with the given API key
	''' </summary>
	''' <param name="APIKey">The API key to use when calling proxy methods.</param>
	Public Sub New(ByVal APIKey As String)
		MyBase.APIKey = APIKey
	End Sub
#End Region

#Region "Local DB Methods"

	''' <summary>
	''' Check that the local DB table matches the current version
	''' </summary>
	''' <param name="UseMasterDatabase"></param>
	''' <returns>Server Object Reply Context - Bool</returns>
	Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		' ReplyObject starts True, meaning the table was already usable; it becomes False only
		' after a drop-and-create, so callers can tell a freshly built, empty table from an
		' existing one.
		Dim sorc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		' Schema version of the CREATE TABLE below; it must be raised whenever the column list
		' changes, otherwise existing local tables keep the old layout because their stored
		' version still matches.
		Dim CurrentVersion As Integer = 7
		Dim tblVersion As Integer
		Dim TableExists As Boolean
		' The plain and master tables share one schema and differ only by name, e.g. tblStudy or
		' tblStudyMaster.
		Dim TN As String = "tblStudy"
		If UseMasterDatabase = True Then
			TN &= "Master"
		End If

		' Validation runs once per table name in LocalDatabase.ValidatedObjectList; after that the
		' method returns True without touching the database.
		If LocalDatabase.ValidatedObjectList.Contains(TN) = False Then

			' A failure here is converted to a Boolean reply with ReplyObject False and returned
			' before any schema change.
			Dim sorcT = LocalDatabase.GetLocalObjectVersionNo(TN)
			If sorcT.Success = False Then
				sorc = sorcT.asServerObjectReplyContext(False)
				Return sorc
			End If
			tblVersion = sorcT.ReplyObject

			' Checked separately from the version because a recorded version can exist without the
			' table, and the condition below rebuilds in that case too.
			Dim sorc2 = LocalDatabase.TableExists(TN)
			If sorc2.Success = False Then Return sorc2
			TableExists = sorc2.ReplyObject

			' Rebuild when the stored version differs (e.g. 6 against 7) or the table is missing;
			' a matching version with an existing table goes straight to marking it validated.
			If tblVersion <> CurrentVersion OrElse TableExists = False Then
				If TableExists = True Then
					' Dropping discards every local row; the data returns only through the sync
					' methods.
					Dim SRC3 = LocalDatabase.ExecuteLocalSQL("Drop table " & TN & "")
					If SRC3.Success = False Then
						sorc.Success = False
						sorc.ErrorContext = SRC3.ErrorContext
						Return sorc
					End If
				End If

				Dim sb As New StringBuilder

				sb.AppendLine("CREATE TABLE " & TN & "(")
				sb.AppendLine("  [Study] [text]  Not NULL Primary Key, ")
				sb.AppendLine("  [StudyDsc] [nvarchar]  Not NULL, ")
				sb.AppendLine("  [StudyCode] [nvarchar]  Not NULL, ")
				sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
				sb.AppendLine("  [StartDate] [datetime]  Not NULL, ")
				sb.AppendLine("  [EndDate] [datetime]  Not NULL, ")
				sb.AppendLine("  [Instructions] [nvarchar]  Not NULL, ")
				sb.AppendLine("  [StudyStatus] [nvarchar]  Not NULL, ")
				sb.AppendLine("  [VATCode] [text]  Not NULL, ")
				sb.AppendLine("  [PaymentDueBy] [datetime]  Not NULL, ")
				sb.AppendLine("  [OfferInstallments] [bit]  Not NULL, ")
				sb.AppendLine("  [Archive] [bit]  Not NULL, ")
				' RecordDeleted drives soft deletes: lookups keep only rows with 0, and the delete
				' sync methods set it to 1 when RecordInSync is False.
				sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				' ModifiedDateTime and LastSyncDateTime are the only nullable columns; the sync
				' writers put NULL into ModifiedDateTime for rows written as in sync.
				sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

				Dim SRC4 = LocalDatabase.ExecuteLocalSQL(sb.ToString)
				If SRC4.Success = False Then
					sorc.Success = False
					sorc.ErrorContext = SRC4.ErrorContext
					Return sorc
				End If

				sb = New StringBuilder

				' These indexes cover the ServiceType and VATCode filters used by the lookup
				' methods further down.
				sb.AppendLine("CREATE INDEX " & TN & "_ServiceType On " & TN & " (ServiceType)")

				SRC4 = LocalDatabase.ExecuteLocalSQL(sb.ToString)
				If SRC4.Success = False Then
					sorc.Success = False
					sorc.ErrorContext = SRC4.ErrorContext
					Return sorc
				End If

				sb = New StringBuilder

				sb.AppendLine("CREATE INDEX " & TN & "_VATCode On " & TN & " (VATCode)")

				SRC4 = LocalDatabase.ExecuteLocalSQL(sb.ToString)
				If SRC4.Success = False Then
					sorc.Success = False
					sorc.ErrorContext = SRC4.ErrorContext
					Return sorc
				End If

				' A stored version of -1 leads to inserting a new tblSyncTables row; any other
				' value updates the existing row to CurrentVersion.
				If tblVersion = -1 Then
					SRC4 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TN & "'," & CurrentVersion & ")")
					If SRC4.Success = False Then
						sorc.Success = False
						sorc.ErrorContext = SRC4.ErrorContext
						Return sorc
					End If
				Else
					SRC4 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersion & " where TableName = '" & TN & "'")
					If SRC4.Success = False Then
						sorc.Success = False
						sorc.ErrorContext = SRC4.ErrorContext
						Return sorc
					End If
				End If
				sorc.ReplyObject = False
			End If
			' Added only after every step succeeded; an early return leaves the name out, so the
			' next call runs the checks again.
			LocalDatabase.ValidatedObjectList.Add(TN & "")
		End If

		Return sorc
	End Function

	''' <summary>
	''' Maps one row of LookupSQL's result to an LKStudyModel. Study, ServiceType and VATCode are
	''' stored as text and parsed back with Guid.Parse, which throws on malformed text. The other
	''' columns are converted implicitly, and RecordDeleted and the two timestamp columns are not
	''' read.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKStudyModel
		Dim Model As New LKStudyModel With {.Study = Guid.Parse(sdr("Study")), .StudyDsc = sdr("StudyDsc"), .StudyCode = sdr("StudyCode"), .ServiceType = Guid.Parse(sdr("ServiceType")),
			.StartDate = sdr("StartDate"), .EndDate = sdr("EndDate"), .Instructions = sdr("Instructions"), .StudyStatus = sdr("StudyStatus"),
			.VATCode = Guid.Parse(sdr("VATCode")), .PaymentDueBy = sdr("PaymentDueBy"), .OfferInstallments = sdr("OfferInstallments"), .Archive = sdr("Archive")}
		Return Model
	End Function

	''' <summary>
	''' Returns the unfiltered select with no trailing space or condition; every caller appends its
	''' own where clause starting with a space.
	''' </summary>
	Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
		Dim TN As String = "tblStudy"
		If UseMasterDatabase = True Then
			TN &= "Master"
		End If

		Return "Select * from " & TN & ""
	End Function
#End Region

#Region "Study Methods"

	''' <summary>
	''' Get List of studies
	''' </summary>
	''' <param name="IncludeArchive">Whether to include Archived studies</param>
	''' <param name="Offset">The page of data to retrieve</param>
	''' <param name="Take">The page size</param>
	''' <param name="UseMaster">Use Master Database</param>
	''' <returns>Task containing a Server Model List Reply Context of Study Model</returns>
	Public Async Function GetStudyListAsync(ByVal IncludeArchive As Boolean,
											ByVal Offset As Integer, ByVal Take As Integer,
											Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyModel))

		' Values are written as text, so a Boolean appears as True or False; e.g.
		' IncludeArchive=True, Offset=0, Take=50 gives IncludeArchive=True&Offset=0&Take=50.
		Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetListAsync(Of StudyModel)("Study/GetStudyListAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Get a Study
	''' </summary>
	''' <param name="Study">Study <seealso cref="Guid"/> to retrieve</param>
	''' <param name="UseMaster">Use master database</param>
	''' <returns>Task containing a Study Model object</returns>
	Public Async Function GetStudyAsync(ByVal Study As Guid, ByVal StudyDependantsMask As Integer,
										Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of StudyModel))
		' StudyDependantsMask is passed through unchanged as a number, and the Guid in its default
		' hyphenated form.
		Dim Parameters As String = $"Study={Study}&StudyDependantsMask={StudyDependantsMask}"
		' Unlike the list calls, this uses the bare Study route with GetAsync and returns a single
		' model reply.
		Return Await GetAsync(Of StudyModel)("Study", Parameters, UseMaster).ConfigureAwait(False)
	End Function


	''' <summary>
	''' Get list of Studies that use a service type
	''' </summary>
	''' <param name="ServiceType">Service Type to use to get studies</param>
	''' <param name="StudyDependantsMask">The list of dependants to return</param>
	''' <param name="UseMaster">Use master database</param>
	''' <returns></returns>
	Public Async Function GetStudyByServiceTypeAsync(ByVal ServiceType As Guid, ByVal StudyDependantsMask As Integer,
													 Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyModel))

		Dim Parameters As String = $"ServiceType={ServiceType}&StudyDependantsMask={StudyDependantsMask}"
		Return Await GetListAsync(Of StudyModel)("Study/GetStudyByServiceTypeAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Get list of studies that use a specific VAT Code 
	''' </summary>
	''' <param name="VATCode">VAT Code to appear in studies</param>
	''' <param name="StudyDependantsMask">Which study dependant data</param>
	''' <param name="UseMaster">Use the master database</param>
	''' <returns></returns>
	Public Async Function GetStudyByVATCodeAsync(ByVal VATCode As Guid, ByVal StudyDependantsMask As Integer,
												 Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyModel))

		Dim Parameters As String = $"VATCode={VATCode}&StudyDependantsMask={StudyDependantsMask}"
		Return Await GetListAsync(Of StudyModel)("Study/GetStudyByVATCodeAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Get the instructions for a study
	''' </summary>
	''' <param name="Study">Study <seealso cref="Guid"/></param>
	''' <param name="UseMaster">Use Master Database</param>
	''' <returns>Server Object Reply Context - String</returns>
	Public Async Function GetStudyInstructionsAsync(ByVal Study As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
		Dim Parameters As String = "Study=" & Study.ToString
		' GetObjectAsync returns the instructions as a plain string rather than a model.
		Return Await GetObjectAsync(Of String)("Study/GetStudyInstructionsAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Update a Study Service 
	''' </summary>
	''' <param name="StudyModel">Study Model</param>
	''' <param name="UseMaster">Use Master Databse</param>
	''' <returns>Server Reply Context</returns>
	Public Async Function UpdateStudyAsync(ByVal StudyModel As StudyModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim cmd = Await UpdateAsync("Study", StudyModel, UseMaster).ConfigureAwait(False)
		' Changes are accepted only after a successful update, so a failed call leaves the model's
		' pending changes in place for a retry.
		If cmd.Success = True Then StudyModel.AcceptAllChanges()

		Return cmd
	End Function
#End Region

#Region "Synchronisation"

	''' <summary>
	''' Get list of studies to synchronise with local app
	''' </summary>
	''' <param name="LastSyncDateTime">The last time the app synchronised</param>
	''' <param name="Offset">The page of data to return</param>
	''' <param name="Take">The page size</param>
	''' <param name="UseMasterDatabase"></param>
	''' <returns>List of study sync models</returns>
	Public Async Function GetStudyToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncStudyModel))
		' Validating first makes sure the local table exists; its ReplyObject, False when the
		' table was just rebuilt, is passed on to GetToSyncAsync.
		Dim sorc = ValidateLocalTable(UseMasterDatabase)
		If sorc.Success = True Then
			Return Await GetToSyncAsync(Of syncStudyModel)("Study", sorc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		Else
			' Validation errors are copied into a list reply so both paths return the same type.
			Dim sorclk As New ServerLKModelListReplyContext(Of syncStudyModel)
			sorclk.SetError(sorc.ErrorContext, "")
			Return sorclk
		End If
	End Function

	''' <summary>
	''' Update Local Database with a study sync model
	''' </summary>
	''' <param name="RecordInSync">Whether to record the update as synchronising record</param>
	''' <param name="syncStudyModel">Study sync model to synchronise</param>
	''' <param name="UseMasterDatabase">Use the master database</param>
	''' <returns></returns>
	Public Async Function UpdateStudyToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncStudyModel As syncStudyModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		' Wraps the single model in a one-item list so both entry points share one write path.
		Dim syncModels = New List(Of syncStudyModel)
		syncModels.Add(syncStudyModel)
		Return Await UpdateStudyListToSyncAsync(RecordInSync, syncModels, UseMasterDatabase)

	End Function

	''' <summary>
	''' Update Local Database with list of study sync models
	''' </summary>
	''' <param name="RecordInSync">Whether to record the update as synchronising record</param>
	''' <param name="syncStudyModels">List of sync study models</param>
	''' <param name="UseMasterDatabase">Whether to use the master database</param>
	''' <returns></returns>
	Public Async Function UpdateStudyListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncStudyModels As List(Of syncStudyModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		' Validation runs before any command is built, so a rebuilt table is in place before the
		' existence checks.
		Dim sorc = ValidateLocalTable(UseMasterDatabase)
		If sorc.Success = False Then
			Return sorc.ToServerReplyContext
		End If

		Dim TN = "tblStudy"
		If UseMasterDatabase = True Then TN &= "Master"

		' The three commands are built once and reused for every model; each iteration clears
		' parameters before adding them again, so no value from the previous model remains.
		Dim checkCount As New SqliteCommand("Select [Study] from " & TN & " where Study = @Study", LocalDatabase.LocalDatabaseConnection)
		checkCount.CommandType = CommandType.Text

		Dim updateCmd As New SqliteCommand("Update " & TN & " Set [Study] = @Study,[StudyDsc] = @StudyDsc,[StudyCode] = @StudyCode,[ServiceType] = @ServiceType,[StartDate] = @StartDate,[EndDate] = @EndDate,[Instructions] = @Instructions,[StudyStatus] = @StudyStatus,[VATCode] = @VATCode,[PaymentDueBy] = @PaymentDueBy,[OfferInstallments] = @OfferInstallments,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Study]= @Study", LocalDatabase.LocalDatabaseConnection)
		updateCmd.CommandType = CommandType.Text

		Dim InsertCMD As New SqliteCommand("Insert into " & TN & "([Study],[StudyDsc],[StudyCode],[ServiceType],[StartDate],[EndDate],[Instructions],[StudyStatus],[VATCode],[PaymentDueBy],[OfferInstallments],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Study,@StudyDsc,@StudyCode,@ServiceType,@StartDate,@EndDate,@Instructions,@StudyStatus,@VATCode,@PaymentDueBy,@OfferInstallments,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
		InsertCMD.CommandType = CommandType.Text

		Dim RC As New ServerReplyContext

		Try
			For Each lookupMod In syncStudyModels
				Dim recordExists As Boolean = False

				' When the database is flagged as new, the existence query is skipped and every
				' model is inserted.
				If LocalDatabase.IsNewDatabase = True Then
					recordExists = False
				Else
					checkCount.Parameters.Clear()
					checkCount.Parameters.AddWithValue("@Study", lookupMod.Study.ToString)
					Try
						' Any returned row means the Study key is present; the value itself is not
						' read, and an empty list of models writes nothing.
						Using sdr = Await checkCount.ExecuteReaderAsync
							While sdr.Read
								recordExists = True
							End While
						End Using
					Catch ex As Exception
						RC.Success = False
						RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
						RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkCount)
						' Returning inside the Try still runs the outer Finally, so all three
						' commands are disposed.
						Return RC
					End Try
				End If

				If recordExists Then
					updateCmd.Parameters.Clear()

					Try
						updateCmd.Parameters.AddWithValue("@Study", lookupMod.Study.ToString)
						updateCmd.Parameters.AddWithValue("@StudyDsc", lookupMod.StudyDsc)
						updateCmd.Parameters.AddWithValue("@StudyCode", lookupMod.StudyCode)
						updateCmd.Parameters.AddWithValue("@ServiceType", lookupMod.ServiceType.ToString)
						' Dates are stored as yyyy-MM-dd HH:mm text, dropping seconds; a time of
						' 14:05:59 is stored as 14:05.
						updateCmd.Parameters.AddWithValue("@StartDate", $"{lookupMod.StartDate:yyyy-MM-dd HH:mm}")
						updateCmd.Parameters.AddWithValue("@EndDate", $"{lookupMod.EndDate:yyyy-MM-dd HH:mm}")
						updateCmd.Parameters.AddWithValue("@Instructions", lookupMod.Instructions)
						updateCmd.Parameters.AddWithValue("@StudyStatus", lookupMod.StudyStatus)
						updateCmd.Parameters.AddWithValue("@VATCode", lookupMod.VATCode.ToString)
						updateCmd.Parameters.AddWithValue("@PaymentDueBy", $"{lookupMod.PaymentDueBy:yyyy-MM-dd HH:mm}")
						updateCmd.Parameters.AddWithValue("@OfferInstallments", lookupMod.OfferInstallments)
						' The update never sets RecordDeleted, so a row already flagged deleted
						' keeps that flag after being updated.
						updateCmd.Parameters.AddWithValue("@Archive", lookupMod.Archive)

						' RecordInSync True stamps the row as just synchronised with no pending
						' local change; False marks it modified now and keeps the model's own
						' LastSyncDateTime.
						If RecordInSync Then
							updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
						Else
							updateCmd.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
							updateCmd.Parameters.AddWithValue("@LastSyncDateTime", $"{lookupMod.LastSyncDateTime:yyyy-MM-dd HH:mm}")
						End If

						Await updateCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						RC.Success = False
						RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
						RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
						Return RC
					End Try
				Else
					Try
						InsertCMD.Parameters.Clear()

						InsertCMD.Parameters.AddWithValue("@Study", lookupMod.Study.ToString)
						InsertCMD.Parameters.AddWithValue("@StudyDsc", lookupMod.StudyDsc)
						InsertCMD.Parameters.AddWithValue("@StudyCode", lookupMod.StudyCode)
						InsertCMD.Parameters.AddWithValue("@ServiceType", lookupMod.ServiceType.ToString)
						InsertCMD.Parameters.AddWithValue("@StartDate", $"{lookupMod.StartDate:yyyy-MM-dd HH:mm}")
						InsertCMD.Parameters.AddWithValue("@EndDate", $"{lookupMod.EndDate:yyyy-MM-dd HH:mm}")
						InsertCMD.Parameters.AddWithValue("@Instructions", lookupMod.Instructions)
						InsertCMD.Parameters.AddWithValue("@StudyStatus", lookupMod.StudyStatus)
						InsertCMD.Parameters.AddWithValue("@VATCode", lookupMod.VATCode.ToString)
						InsertCMD.Parameters.AddWithValue("@PaymentDueBy", $"{lookupMod.PaymentDueBy:yyyy-MM-dd HH:mm}")
						InsertCMD.Parameters.AddWithValue("@OfferInstallments", lookupMod.OfferInstallments)
						InsertCMD.Parameters.AddWithValue("@Archive", lookupMod.Archive)

						If RecordInSync Then
							InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
						Else
							InsertCMD.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
							InsertCMD.Parameters.AddWithValue("@LastSyncDateTime", $"{lookupMod.LastSyncDateTime:yyyy-MM-dd HH:mm}")
						End If

						Await InsertCMD.ExecuteNonQueryAsync
					Catch ex As Exception
						RC.Success = False
						RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
						RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
						' An insert failure leaves the loop instead of returning, so models
						' written earlier stay written and the error reaches the caller through
						' the final Return.
						Exit For
					End Try
				End If
			Next
		Catch ex As Exception
			' The outer handler catches failures outside the per-command handlers and records the
			' connection string instead of a command dump.
			RC.Success = False
			RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
			RC.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
		Finally
			checkCount.Dispose()
			updateCmd.Dispose()
			InsertCMD.Dispose()
		End Try

		Return RC
	End Function

	''' <summary>
	''' Remove Study from Local DB
	''' </summary>
	''' <param name="RecordInSync">Whether to record this as a database synchronisation action</param>
	''' <param name="Study">The guid to delete</param>
	''' <param name="UseMasterDatabase">Whether to use the master database.</param>
	''' <returns></returns>
	Public Async Function DeleteStudyToSyncAsync(ByVal RecordInSync As Boolean, ByVal Study As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim sorc = ValidateLocalTable(UseMasterDatabase)
		If sorc.Success = False Then
			Return sorc.ToServerReplyContext
		End If

		Dim TN = "tblStudy"
		If UseMasterDatabase = True Then TN &= "Master"

		Dim src As New ServerReplyContext
		' RecordInSync True removes the row outright; False keeps it and sets RecordDeleted to 1,
		' which hides it from every lookup method.
		If RecordInSync = True Then
			Using sqlCmd As New SqliteCommand("Delete from " & TN & " where [Study] = @Study", LocalDatabase.LocalDatabaseConnection)
				sqlCmd.CommandType = CommandType.Text
				Try
					sqlCmd.Parameters.AddWithValue("@Study", Study.ToString)
					Await sqlCmd.ExecuteNonQueryAsync
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
				End Try
			End Using
		Else
			Using sqlCmd As New SqliteCommand("Update " & TN & " Set RecordDeleted = 1 where [Study] = @Study", LocalDatabase.LocalDatabaseConnection)
				sqlCmd.CommandType = CommandType.Text
				Try
					sqlCmd.Parameters.AddWithValue("@Study", Study.ToString)
					Await sqlCmd.ExecuteNonQueryAsync
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
				End Try
			End Using

		End If

		Return src
	End Function

	''' <summary>
	''' Delete list of Studies from Local DB
	''' </summary>
	''' <param name="RecordInSync">Whether to record this as a database synchronisation action</param>
	''' <param name="syncStudyGuids">List of Guids to delete</param>
	''' <param name="UseMasterDatabase">Whether to use the master database</param>
	''' <returns></returns>
	Public Async Function DeleteStudyListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncStudyGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim sorc = ValidateLocalTable(UseMasterDatabase)
		If sorc.Success = False Then
			Return sorc.ToServerReplyContext
		End If

		Dim TN = "tblStudy"
		If UseMasterDatabase = True Then TN &= "Master"

		' Builds a quoted, comma-separated list for the IN clause; for two Guids g1 and g2 it
		' reads 'g1','g2'.
		Dim selStudys = ""
		For Each aStudyGuid In syncStudyGuids
			If selStudys <> "" Then
				selStudys &= ","
			End If
			selStudys &= "'" & aStudyGuid.ToString & "'"
		Next

		Dim src As New ServerReplyContext
		' Same choice as DeleteStudyToSyncAsync, physical delete when in sync and RecordDeleted
		' flag otherwise, but applied to every listed Study in one statement.
		If RecordInSync = True Then
			Using sqlCmd As New SqliteCommand("Delete from " & TN & " where [Study] In (" & selStudys & ")", LocalDatabase.LocalDatabaseConnection)
				sqlCmd.CommandType = CommandType.Text
				Try
					Await sqlCmd.ExecuteNonQueryAsync
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
				End Try
			End Using
		Else
			Using sqlCmd As New SqliteCommand("Update " & TN & " Set RecordDeleted = 1 where [Study] In (" & selStudys & ")", LocalDatabase.LocalDatabaseConnection)
				sqlCmd.CommandType = CommandType.Text
				Try
					Await sqlCmd.ExecuteNonQueryAsync
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)
				End Try
			End Using

		End If

		Return src
	End Function

#End Region

#Region "Lookup Methods"

	''' <summary>
	''' Returns every non-deleted study from the local table, optionally narrowed by a
	''' caller-supplied SQL condition, as lookup models.
	''' </summary>
	Public Async Function StudyLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKStudyModel))

		Dim sorc As New ServerLKModelListReplyContext(Of LKStudyModel)
		Dim sorc2 As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim TN As String = "tblStudy"
		If UseMasterDatabase = True Then
			TN &= "Master"
		End If
		If sorc2.Success = True Then
			Dim sqlcmd As String = ""
			Dim SortString = GetLookupListSortOrder()
			' GetLookupListSortOrder supplies a complete order by clause; when it returns empty,
			' results sort by StudyDsc.
			If SortString = "" Then SortString = "order by " & TN & ".StudyDsc"
			sqlcmd = LookupSQL(UseMasterDatabase)

			If Predicate = "" Then
				sqlcmd = sqlcmd & " where " & TN & ".RecordDeleted = 0 " & SortString

			Else
				' The predicate is wrapped in parentheses so an OR inside it cannot escape the
				' RecordDeleted filter; e.g. A OR B becomes where (A OR B) and
				' tblStudy.RecordDeleted = 0.
				sqlcmd = sqlcmd & " where (" & Predicate & ") and " & TN & ".RecordDeleted = 0 " & SortString

			End If

			Using SqliteCMD As New Microsoft.Data.Sqlite.SqliteCommand(sqlcmd, LocalDatabase.LocalDatabaseConnection)
				Try
					SqliteCMD.CommandType = CommandType.Text
					Using sdr = Await SqliteCMD.ExecuteReaderAsync
						While sdr.Read
							' Rows go into the reply's ModelList as they are read; a failure
							' midway leaves the rows read so far in the list with Success False.
							sorc.ModelList.Add(ReadLookup(sdr))
						End While
					End Using
				Catch ex As Exception
					sorc.Success = False
					sorc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					sorc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCMD)
				End Try
			End Using
		Else
			sorc.Success = False
			sorc.ErrorContext = sorc2.ErrorContext
		End If

		Return sorc
	End Function


	''' <summary>
	''' Fetches one non-deleted study by key from the local table.
	''' </summary>
	Public Async Function StudyLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKStudyModel))
		Dim sorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim TN As String = "tblStudy"
		If UseMasterDatabase = True Then
			TN &= "Master"
		End If
		If sorc.Success = True Then
			Dim src As New ServerLKModelReplyContext(Of LKStudyModel)
			Using SqliteCMD As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Study = '{0}' and " & TN & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
				Try
					SqliteCMD.CommandType = CommandType.Text
					Using sdr = Await SqliteCMD.ExecuteReaderAsync
						' Study is the primary key, so at most one row matches; when none does,
						' Model is never assigned.
						While sdr.Read
							src.Model = ReadLookup(sdr)
						End While
					End Using
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCMD)
				End Try
			End Using
			Return src
		Else
			' A validation failure returns a new reply carrying its error instead of running the
			' query.
			Return New ServerLKModelReplyContext(Of LKStudyModel) With {.Success = False, .ErrorContext = sorc.ErrorContext}
		End If
	End Function


	Public Async Function StudyLookupByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyModel))
		Dim src As New ServerModelListReplyContext(Of LKStudyModel)
		Dim sorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim TN As String = "tblStudy"
		If UseMasterDatabase = True Then
			TN &= "Master"
		End If
		If sorc.Success = True Then
			Dim sqlcmd As String = ""
			Dim SortString = GetLookupListSortOrder()
			' The default sort here is unqualified, unlike StudyLookupAsync, which prefixes the
			' table name.
			If SortString = "" Then SortString = "order by StudyDsc"
			sqlcmd = LookupSQL(UseMasterDatabase)

			' String.Format fills {0} with the Guid's default hyphenated text, the same form the
			' sync writers store in ServiceType.
			sqlcmd &= " where ServiceType = '{0}' and " & TN & ".RecordDeleted=0 " & SortString

			Using SqliteCMD As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(sqlcmd, ServiceType), LocalDatabase.LocalDatabaseConnection)
				Try
					SqliteCMD.CommandType = CommandType.Text
					Using sdr = Await SqliteCMD.ExecuteReaderAsync
						While sdr.Read
							src.ModelList.Add(ReadLookup(sdr))
						End While
					End Using
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCMD)
				End Try
			End Using
		Else
			src.Success = False
			src.ErrorContext = sorc.ErrorContext
		End If

		Return src
	End Function

	Public Async Function StudyLookupByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyModel))
		Dim src As New ServerModelListReplyContext(Of LKStudyModel)
		Dim sorc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim TN As String = "tblStudy"
		If UseMasterDatabase = True Then
			TN &= "Master"
		End If
		If sorc.Success = True Then
			Dim sqlcmd As String = ""
			Dim SortString = GetLookupListSortOrder()
			If SortString = "" Then SortString = "order by StudyDsc"
			sqlcmd = LookupSQL(UseMasterDatabase)

			' VATCode is matched against the same hyphenated text the sync writers store, and rows
			' flagged RecordDeleted are excluded.
			sqlcmd &= " where VATCode = '{0}' and " & TN & ".RecordDeleted=0 " & SortString

			Using SqliteCMD As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(sqlcmd, VATCode), LocalDatabase.LocalDatabaseConnection)
				Try
					SqliteCMD.CommandType = CommandType.Text
					Using sdr = Await SqliteCMD.ExecuteReaderAsync
						While sdr.Read
							src.ModelList.Add(ReadLookup(sdr))
						End While
					End Using
				Catch ex As Exception
					src.Success = False
					src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqliteCMD)
				End Try
			End Using
		Else
			src.Success = False
			src.ErrorContext = sorc.ErrorContext
		End If

		Return src
	End Function

	''' <summary>
	''' Computes the next numeric study code from the plain tblStudy table only, without validating
	''' it first, and returns the number in ResultInformation.
	''' </summary>
	Public Async Function StudyNextCodeAsync() As Task(Of ServerReplyContext)
		Dim src As New ServerReplyContext
		' Takes the part of each StudyCode before its first hyphen, casts it to a number and adds
		' 1 to the largest; e.g. codes 1000041-A and 1000042-B give 1000043. Codes without a
		' hyphen are ignored, and when none match, ifnull supplies 1000000, giving 1000001.
		Using SQLCmd As New Microsoft.Data.Sqlite.SqliteCommand("select ifnull(max(Cast(substr(StudyCode,1,instr(StudyCode,'-')-1) as decimal)),1000000)+1 from tblStudy where StudyCode like '%-%'", LocalDatabase.LocalDatabaseConnection)
			Try
				SQLCmd.CommandType = CommandType.Text
				' The scalar object is converted to Integer on assignment before it is stored in
				' the reply.
				Dim NextNumber As Integer = Await SQLCmd.ExecuteScalarAsync
				src.ResultInformation = NextNumber

			Catch ex As Exception
				src.Success = False
				src.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
				src.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmd)
			End Try
		End Using

		Return src
	End Function

#End Region

End Class
