' Keeps a local SQLite copy of the configuration records in step with the server and reads it back
' as lookup models. ValidateLocalTable is the gate that the local sync and lookup methods call
' first. It compares the schema version stored for the table with the one hard-coded here, drops
' and recreates the table when they differ, and records the checked name in
' LocalDatabase.ValidatedObjectList. The sync methods then insert, update, hard-delete or
' soft-delete rows, stamping ModifiedDateTime and LastSyncDateTime according to RecordInSync,
' while the lookups build SELECT text from LookupSQL and map each row through ReadLookup. Most
' methods work on either tblConfiguration or tblConfigurationMaster, chosen by the same Boolean
' flag.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Depends on LocalDatabase for the SQLite connection, the validated-table cache and the table and
''' version queries; none of the local methods here open or close that connection themselves.
''' </summary>
Public Class ConfigurationProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Parameterless constructor; it assigns nothing, so APIKey keeps its initial value.
	''' </summary>
	Sub New()
		'Stub
	End Sub
	''' <summary>
	''' Stores the supplied key in APIKey; nothing else is initialised here.
	''' </summary>
	Sub New(ByVal APIKey As String)
		Me.APIKey = APIKey
	End Sub

#Region "Validation Routines"
	''' <summary>
	''' Ensures the local configuration table exists at schema version CorrectVersionNo. Returns
	''' True when the table was already correct or its name is already in ValidatedObjectList.
	''' Returns False when it was just created or rebuilt, and a failed context when any database
	''' step fails. A rebuild discards every local row, so a False reply means the table is now
	''' empty.
	''' </summary>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		' Starts as True; only the rebuild branch below changes it, setting it to False.
		Dim ReplyContext As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim Tablename As String

		' With UseMasterDatabase True the name becomes tblConfigurationMaster; the two tables are
		' versioned, cached and rebuilt independently because each name is checked on its own.
		Tablename = "tblConfiguration"
		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If

		' ValidatedObjectList acts as a per-name cache. Once a name is in it, the version query,
		' existence check and rebuild are all skipped and the method returns True at once.
		If LocalDatabase.ValidatedObjectList.Contains(Tablename) = False Then
			' Schema version for the CREATE statement below. Any change to the columns or the
			' index must raise this number, because only a mismatch with the version stored in
			' tblSyncTables triggers the drop and recreate.
			Dim CorrectVersionNo As Integer = 20

			' Reads the version recorded for this table; a failure is converted with
			' asServerObjectReplyContext and returned before any schema work starts.
			Dim LocalObjectVersionContext = LocalDatabase.GetLocalObjectVersionNo(Tablename)
			If LocalObjectVersionContext.Success = False Then
				Return LocalObjectVersionContext.asServerObjectReplyContext(False)
			End If

			' A failed existence check is returned as it is, so the caller sees that context's own
			' error rather than one built here.
			Dim TableExistsContext = LocalDatabase.TableExists(Tablename)
			If TableExistsContext.Success = False Then Return TableExistsContext

			' Rebuild when the version differs or the table is missing. Example: stored version 19
			' with the table present gives 19 <> 20, so the table is dropped, recreated and its
			' tblSyncTables row updated to 20. Stored version 20 with the table absent still
			' recreates the table, then takes the update branch below.
			If LocalObjectVersionContext.ReplyObject <> CorrectVersionNo OrElse TableExistsContext.ReplyObject = False Then
				Dim ReplyContext2 As ServerReplyContext
				' Only an existing table is dropped; DROP TABLE without IF EXISTS on a missing
				' table is an error in SQLite and would abort the rebuild.
				If TableExistsContext.ReplyObject = True Then
					ReplyContext2 = LocalDatabase.ExecuteLocalSQL("Drop table " & Tablename & "")
					If ReplyContext2.Success = False Then
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ReplyContext2.ErrorContext
						Return ReplyContext
					End If
				End If

				Dim sql As System.Text.StringBuilder

				'Create Table
				sql = New System.Text.StringBuilder
				' SQLite accepts the bracketed type names as written and stores values by type
				' affinity, so [nvarchar], [bit] and [money] describe intent rather than enforce a
				' type. The GUID columns Configuration and Language hold text.
				sql.AppendLine("CREATE TABLE " & Tablename & "(")
				' The primary key on the GUID text allows at most one row per configuration, which
				' ConfigurationLookupItemAsync relies on when it keeps the last row it reads.
				sql.AppendLine("  [Configuration] [text]  Not NULL Primary Key, ")
				sql.AppendLine("  [BusinessName] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [AddressLine1] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [AddressLine2] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [Town] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [County] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [RegionOrState] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [CountryCode] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [PostCode] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [TelNo] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [EmailAddress] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [CultureCode] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [Language] [text]  Not NULL, ")
				sql.AppendLine("  [DatabaseMajor] [smallint]  Not NULL, ")
				sql.AppendLine("  [DatabaseMinor] [int]  Not NULL, ")
				sql.AppendLine("  [CompanyNo] [nchar]  Not NULL, ")
				sql.AppendLine("  [VATNumber] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [LogoutPeriod] [smallint]  Not NULL, ")
				sql.AppendLine("  [StartAcademicYearMonth] [tinyint]  Not NULL, ")
				sql.AppendLine("  [StartSchoolYearMonth] [tinyint]  Not NULL, ")
				sql.AppendLine("  [UseArea] [bit]  Not NULL, ")
				sql.AppendLine("  [UseDepartment] [bit]  Not NULL, ")
				sql.AppendLine("  [UseGroups] [bit]  Not NULL, ")
				sql.AppendLine("  [UseFaculty] [bit]  Not NULL, ")
				sql.AppendLine("  [UseEthnicGroups] [bit]  Not NULL, ")
				sql.AppendLine("  [UsePupilSchools] [bit]  Not NULL, ")
				sql.AppendLine("  [UseBursary] [bit]  Not NULL, ")
				sql.AppendLine("  [UseFSM] [bit]  Not NULL, ")
				sql.AppendLine("  [UseLAC] [bit]  Not NULL, ")
				sql.AppendLine("  [UseSEN] [bit]  Not NULL, ")
				sql.AppendLine("  [UseHasBeenInCare] [bit]  Not NULL, ")
				sql.AppendLine("  [UseIsCarer] [bit]  Not NULL, ")
				sql.AppendLine("  [UseNationality] [bit]  Not NULL, ")
				sql.AppendLine("  [FromEmail] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [ReplyEmail] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [EnquiryTelNo] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [PupilDsc] [nvarchar]  Not NULL, ")
				' The email template columns and AdultAge allow NULL. ReadLookup and the sync
				' writers pass them through the ProxyHelper nullable helpers instead of reading or
				' writing them directly.
				sql.AppendLine("  [EmailTemplateCardExpired] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateFailedPayment] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateInvoicePaymentProcessed] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateNewAccount] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplatePaymentAndScheduleSuccess] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplatePaymentSuccess] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateScheduledPayment] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateScheduledPaymentProcessed] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateScheduledPaymentAmended] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateRefundSuccess] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateNewOrganisationDebtor] [text]  NULL, ")
				sql.AppendLine("  [EmailTemplateFailedPaymentScheduleCancelled] [text]  NULL, ")
				sql.AppendLine("  [AdultAge] [tinyint]  NULL, ")
				sql.AppendLine("  [ChildResponsibilityAge] [tinyint]  Not NULL, ")
				sql.AppendLine("  [WriteOffLimit] [money]  Not NULL, ")
				sql.AppendLine("  [CreditsRequireAuthorisation] [bit]  Not NULL, ")
				sql.AppendLine("  [AutoGenerateRefunds] [bit]  Not NULL, ")
				sql.AppendLine("  [LogoExists] [bit]  Not NULL, ")
				sql.AppendLine("  [UseGenre] [bit]  Not NULL, ")
				sql.AppendLine("  [UseActivityGroup] [bit]  Not NULL, ")
				sql.AppendLine("  [UseActivity] [bit]  Not NULL, ")
				sql.AppendLine("  [UsePupilExams] [bit]  Not NULL, ")
				sql.AppendLine("  [UseSubjects] [bit]  Not NULL, ")
				sql.AppendLine("  [UseTeacherContracts] [bit]  Not NULL, ")
				sql.AppendLine("  [UseLocalAuthority] [bit]  Not NULL, ")
				sql.AppendLine("  [AutoInviteZendevio] [bit]  Not NULL, ")
				' RecordDeleted, ModifiedDateTime and LastSyncDateTime are local bookkeeping. The
				' lookups filter on RecordDeleted = 0, the sync writers set the two timestamps,
				' and ReadLookup reads none of the three.
				sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

				' A failure here returns at once, leaving any dropped table gone and the version
				' record unchanged; the name is not cached, so the next call finds no table and
				' retries the whole rebuild.
				ReplyContext2 = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If ReplyContext2.Success = False Then
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ReplyContext2.ErrorContext
					Return ReplyContext
				End If

				'Create Index
				sql = New System.Text.StringBuilder
				' The index is named after the table, for example tblConfiguration_Language, and
				' covers the Language filter in ConfigurationLookupByLanguageAsync. In SQLite,
				' dropping a table also drops its indexes, so recreating the index after a rebuild
				' does not collide with an old one.
				sql.AppendLine("CREATE INDEX " & Tablename & "_Language On " & Tablename & " (Language)")
				ReplyContext2 = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If ReplyContext2.Success = False Then
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ReplyContext2.ErrorContext
					Return ReplyContext
				End If

				' A version of -1 is handled as a table with no tblSyncTables row, so a row is
				' inserted with version 20; any other value updates the existing row. Example: a
				' first run reporting -1 inserts the table name with 20, while an upgrade from
				' another version runs the UPDATE instead.
				If LocalObjectVersionContext.ReplyObject = -1 Then
					'Add to SyncTable
					ReplyContext2 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & Tablename & "'," & CorrectVersionNo & ")")
					If ReplyContext2.Success = False Then
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ReplyContext2.ErrorContext
						Return ReplyContext
					End If
				Else
					ReplyContext2 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CorrectVersionNo & " where TableName = '" & Tablename & "'")
					If ReplyContext2.Success = False Then
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ReplyContext2.ErrorContext
						Return ReplyContext
					End If
				End If

				' False tells callers such as GetConfigurationToSyncAsync that the table was
				' freshly built and holds no rows.
				ReplyContext.ReplyObject = False
			End If

			' The name is cached whether or not a rebuild happened, so every later call that sees
			' this list returns True without touching the database.
			LocalDatabase.ValidatedObjectList.Add(If(Tablename, ""))
		End If

		Return ReplyContext

	End Function
#End Region

#Region "Create Collections"
	''' <summary>
	''' Maps the current row of a reader from a lookup query into an LKConfigurationModel. Columns
	''' are fetched by name, so the column order of Select * from LookupSQL does not matter, but
	''' every column named here must be present in the result. Non-nullable values are assigned
	''' through implicit conversion from what SQLite returns to the model's property types.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKConfigurationModel

		Dim Item As New LKConfigurationModel()

		' Configuration and Language are stored as GUID text. Guid.Parse throws on text that is
		' not a GUID, and every caller shown here catches that and returns Success False.
		Item.Configuration = Guid.Parse(sdr("Configuration"))
		Item.BusinessName = sdr("BusinessName")
		Item.AddressLine1 = sdr("AddressLine1")
		Item.AddressLine2 = sdr("AddressLine2")
		Item.Town = sdr("Town")
		Item.County = sdr("County")
		Item.RegionOrState = sdr("RegionOrState")
		Item.CountryCode = sdr("CountryCode")
		Item.PostCode = sdr("PostCode")
		Item.TelNo = sdr("TelNo")
		Item.EmailAddress = sdr("EmailAddress")
		Item.CultureCode = sdr("CultureCode")
		Item.Language = Guid.Parse(sdr("Language"))
		Item.DatabaseMajor = sdr("DatabaseMajor")
		Item.DatabaseMinor = sdr("DatabaseMinor")
		Item.CompanyNo = sdr("CompanyNo")
		Item.VATNumber = sdr("VATNumber")
		Item.LogoutPeriod = sdr("LogoutPeriod")
		Item.StartAcademicYearMonth = sdr("StartAcademicYearMonth")
		Item.StartSchoolYearMonth = sdr("StartSchoolYearMonth")
		Item.UseArea = sdr("UseArea")
		Item.UseDepartment = sdr("UseDepartment")
		Item.UseGroups = sdr("UseGroups")
		Item.UseFaculty = sdr("UseFaculty")
		Item.UseEthnicGroups = sdr("UseEthnicGroups")
		Item.UsePupilSchools = sdr("UsePupilSchools")
		Item.UseBursary = sdr("UseBursary")
		Item.UseFSM = sdr("UseFSM")
		Item.UseLAC = sdr("UseLAC")
		Item.UseSEN = sdr("UseSEN")
		Item.UseHasBeenInCare = sdr("UseHasBeenInCare")
		Item.UseIsCarer = sdr("UseIsCarer")
		Item.UseNationality = sdr("UseNationality")
		Item.FromEmail = sdr("FromEmail")
		Item.ReplyEmail = sdr("ReplyEmail")
		Item.EnquiryTelNo = sdr("EnquiryTelNo")
		Item.PupilDsc = sdr("PupilDsc")
		' The nullable template GUIDs are read through ReadSQLiteNullable(Of Guid) because these
		' columns may hold NULL, which a plain conversion to Guid cannot represent.
		Item.EmailTemplateCardExpired = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateCardExpired"), "Guid")
		Item.EmailTemplateFailedPayment = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateFailedPayment"), "Guid")
		Item.EmailTemplateInvoicePaymentProcessed = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateInvoicePaymentProcessed"), "Guid")
		Item.EmailTemplateNewAccount = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateNewAccount"), "Guid")
		Item.EmailTemplatePaymentAndScheduleSuccess = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplatePaymentAndScheduleSuccess"), "Guid")
		Item.EmailTemplatePaymentSuccess = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplatePaymentSuccess"), "Guid")
		Item.EmailTemplateScheduledPayment = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateScheduledPayment"), "Guid")
		Item.EmailTemplateScheduledPaymentProcessed = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateScheduledPaymentProcessed"), "Guid")
		Item.EmailTemplateScheduledPaymentAmended = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateScheduledPaymentAmended"), "Guid")
		Item.EmailTemplateRefundSuccess = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateRefundSuccess"), "Guid")
		Item.EmailTemplateNewOrganisationDebtor = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateNewOrganisationDebtor"), "Guid")
		Item.EmailTemplateFailedPaymentScheduleCancelled = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("EmailTemplateFailedPaymentScheduleCancelled"), "Guid")
		' AdultAge is the only nullable numeric column and uses the Byte form of the same helper;
		' ChildResponsibilityAge below is NOT NULL and is assigned directly.
		Item.AdultAge = ProxyHelper.ReadSQLiteNullable(Of Byte)(sdr("AdultAge"), "Byte")
		Item.ChildResponsibilityAge = sdr("ChildResponsibilityAge")
		Item.WriteOffLimit = sdr("WriteOffLimit")
		Item.CreditsRequireAuthorisation = sdr("CreditsRequireAuthorisation")
		Item.AutoGenerateRefunds = sdr("AutoGenerateRefunds")
		Item.LogoExists = sdr("LogoExists")
		Item.UseGenre = sdr("UseGenre")
		Item.UseActivityGroup = sdr("UseActivityGroup")
		Item.UseActivity = sdr("UseActivity")
		Item.UsePupilExams = sdr("UsePupilExams")
		Item.UseSubjects = sdr("UseSubjects")
		Item.UseTeacherContracts = sdr("UseTeacherContracts")
		Item.UseLocalAuthority = sdr("UseLocalAuthority")
		Item.AutoInviteZendevio = sdr("AutoInviteZendevio")

		Return Item

	End Function
#End Region

#Region "Lookups"
	''' <summary>
	''' Builds the base query for either table, with no filter or sort. Example: UseMasterDatabase
	''' True gives Select * from tblConfigurationMaster; each caller appends its own where clause
	''' beginning with a space.
	''' </summary>
	Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
		Dim Tablename As String

		Tablename = "tblConfiguration"
		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If

		Return "Select * from " & Tablename & ""
	End Function

#End Region

#Region "Client Functions"
	''' <summary>
	''' Returns the configuration
	''' </summary>
	Public Async Function GetConfigurationAsync(Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ConfigurationModel))
		'Get Record from server

		Return Await GetAsync(Of ConfigurationModel)("Configuration", "", UseMaster).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Sends the model to the server through UpdateAsync under the resource name Configuration,
	''' with UseMaster passed through unchanged.
	''' </summary>
	Public Async Function UpdateConfigurationAsync(ByVal ConfigurationModel As ConfigurationModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

		Dim ReplyContext = Await UpdateAsync(Of ConfigurationModel)("Configuration", ConfigurationModel, UseMaster).ConfigureAwait(False)

		' AcceptAllChanges runs only after success, so on failure the model is left exactly as it
		' was passed in.
		If ReplyContext.Success = True Then
			ConfigurationModel.AcceptAllChanges()
		End If

		Return ReplyContext

	End Function
#End Region

#Region "Sync Functions"
	''' <summary>
	''' Validates, and possibly rebuilds, the local table before passing LastSyncDateTime, Offset
	''' and Take through to GetToSyncAsync for the Configuration resource.
	''' </summary>
	Public Async Function GetConfigurationToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncConfigurationModel))
		'Get Record from server

		Dim LocalTableReplyContext = ValidateLocalTable(UseMasterDatabase)
		If LocalTableReplyContext.Success Then
			' The validation result is forwarded: True when the local table was already in place,
			' False when it was just created empty.
			Return Await GetToSyncAsync(Of syncConfigurationModel)("Configuration", LocalTableReplyContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		Else
			' On validation failure no server call is made; the validation error is copied into a
			' list reply of the expected type.
			Dim ReplyContext As New ServerLKModelListReplyContext(Of syncConfigurationModel)
			ReplyContext.SetError(LocalTableReplyContext.ErrorContext, "")
			Return ReplyContext
		End If


	End Function
	''' <summary>
	''' Update a single record. Used by syncService
	''' </summary>
	Public Async Function UpdateConfigurationToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncConfigurationModel As syncConfigurationModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		' Single-record form: wraps the model in a one-item list, so inserts, updates, timestamps
		' and error handling follow exactly the list path.
		Return Await UpdateConfigurationListToSyncAsync(RecordInSync, New List(Of syncConfigurationModel) From {syncConfigurationModel}, UseMasterDatabase)

	End Function

	''' <summary>
	''' Update a list of records. Used by syncservice
	''' </summary>
	Public Async Function UpdateConfigurationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncConfigurationModels As List(Of syncConfigurationModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		' Upserts each server record into the local table. The table is validated first, which may
		' drop and recreate it; a failure there is returned before any command is built.
		Dim LocalTableReplyContext = ValidateLocalTable(UseMasterDatabase)

		If LocalTableReplyContext.Success = False Then
			Return LocalTableReplyContext.ToServerReplyContext
		End If

		' Must follow the same naming rule as ValidateLocalTable so the commands target the table
		' that was just validated.
		Dim Tablename As String = "tblConfiguration"
		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If

		' The three commands are created once and reused for every record. Their parameter
		' collections are cleared per record, and the Finally block below disposes all three on
		' every exit path.
		Dim CommandReader As SqliteCommand
		Dim CommandUpdate As SqliteCommand
		Dim CommandInsert As SqliteCommand

		CommandReader = New SqliteCommand("Select [Configuration] from " & Tablename & " where Configuration = @Configuration", LocalDatabase.LocalDatabaseConnection)
		CommandReader.CommandType = CommandType.Text
		' Rewrites every column except RecordDeleted, so an update leaves a soft-deleted row still
		' marked deleted. Configuration is set to the same value it is matched on, so the key does
		' not change.
		CommandUpdate = New SqliteCommand("Update " & Tablename & " Set [Configuration] = @Configuration,[BusinessName] = @BusinessName,[AddressLine1] = @AddressLine1,[AddressLine2] = @AddressLine2,[Town] = @Town,[County] = @County,[RegionOrState] = @RegionOrState,[CountryCode] = @CountryCode,[PostCode] = @PostCode,[TelNo] = @TelNo,[EmailAddress] = @EmailAddress,[CultureCode] = @CultureCode,[Language] = @Language,[DatabaseMajor] = @DatabaseMajor,[DatabaseMinor] = @DatabaseMinor,[CompanyNo] = @CompanyNo,[VATNumber] = @VATNumber,[LogoutPeriod] = @LogoutPeriod,[StartAcademicYearMonth] = @StartAcademicYearMonth,[StartSchoolYearMonth] = @StartSchoolYearMonth,[UseArea] = @UseArea,[UseDepartment] = @UseDepartment,[UseGroups] = @UseGroups,[UseFaculty] = @UseFaculty,[UseEthnicGroups] = @UseEthnicGroups,[UsePupilSchools] = @UsePupilSchools,[UseBursary] = @UseBursary,[UseFSM] = @UseFSM,[UseLAC] = @UseLAC,[UseSEN] = @UseSEN,[UseHasBeenInCare] = @UseHasBeenInCare,[UseIsCarer] = @UseIsCarer,[UseNationality] = @UseNationality,[FromEmail] = @FromEmail,[ReplyEmail] = @ReplyEmail,[EnquiryTelNo] = @EnquiryTelNo,[PupilDsc] = @PupilDsc,[EmailTemplateCardExpired] = @EmailTemplateCardExpired,[EmailTemplateFailedPayment] = @EmailTemplateFailedPayment,[EmailTemplateInvoicePaymentProcessed] = @EmailTemplateInvoicePaymentProcessed,[EmailTemplateNewAccount] = @EmailTemplateNewAccount,[EmailTemplatePaymentAndScheduleSuccess] = @EmailTemplatePaymentAndScheduleSuccess,[EmailTemplatePaymentSuccess] = @EmailTemplatePaymentSuccess,[EmailTemplateScheduledPayment] = @EmailTemplateScheduledPayment,[EmailTemplateScheduledPaymentProcessed] = @EmailTemplateScheduledPaymentProcessed,[EmailTemplateScheduledPaymentAmended] = @EmailTemplateScheduledPaymentAmended,[EmailTemplateRefundSuccess] = @EmailTemplateRefundSuccess,[EmailTemplateNewOrganisationDebtor] = @EmailTemplateNewOrganisationDebtor,[EmailTemplateFailedPaymentScheduleCancelled] = @EmailTemplateFailedPaymentScheduleCancelled,[AdultAge] = @AdultAge,[ChildResponsibilityAge] = @ChildResponsibilityAge,[WriteOffLimit] = @WriteOffLimit,[CreditsRequireAuthorisation] = @CreditsRequireAuthorisation,[AutoGenerateRefunds] = @AutoGenerateRefunds,[LogoExists] = @LogoExists,[UseGenre] = @UseGenre,[UseActivityGroup] = @UseActivityGroup,[UseActivity] = @UseActivity,[UsePupilExams] = @UsePupilExams,[UseSubjects] = @UseSubjects,[UseTeacherContracts] = @UseTeacherContracts,[UseLocalAuthority] = @UseLocalAuthority,[AutoInviteZendevio] = @AutoInviteZendevio,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" & " Where  [Configuration]= @Configuration", LocalDatabase.LocalDatabaseConnection)
		CommandUpdate.CommandType = CommandType.Text
		' Inserts always write RecordDeleted as the literal 0, so a newly inserted row is visible
		' to the lookups at once.
		CommandInsert = New SqliteCommand("Insert into " & Tablename & "([Configuration],[BusinessName],[AddressLine1],[AddressLine2],[Town],[County],[RegionOrState],[CountryCode],[PostCode],[TelNo],[EmailAddress],[CultureCode],[Language],[DatabaseMajor],[DatabaseMinor],[CompanyNo],[VATNumber],[LogoutPeriod],[StartAcademicYearMonth],[StartSchoolYearMonth],[UseArea],[UseDepartment],[UseGroups],[UseFaculty],[UseEthnicGroups],[UsePupilSchools],[UseBursary],[UseFSM],[UseLAC],[UseSEN],[UseHasBeenInCare],[UseIsCarer],[UseNationality],[FromEmail],[ReplyEmail],[EnquiryTelNo],[PupilDsc],[EmailTemplateCardExpired],[EmailTemplateFailedPayment],[EmailTemplateInvoicePaymentProcessed],[EmailTemplateNewAccount],[EmailTemplatePaymentAndScheduleSuccess],[EmailTemplatePaymentSuccess],[EmailTemplateScheduledPayment],[EmailTemplateScheduledPaymentProcessed],[EmailTemplateScheduledPaymentAmended],[EmailTemplateRefundSuccess],[EmailTemplateNewOrganisationDebtor],[EmailTemplateFailedPaymentScheduleCancelled],[AdultAge],[ChildResponsibilityAge],[WriteOffLimit],[CreditsRequireAuthorisation],[AutoGenerateRefunds],[LogoExists],[UseGenre],[UseActivityGroup],[UseActivity],[UsePupilExams],[UseSubjects],[UseTeacherContracts],[UseLocalAuthority],[AutoInviteZendevio],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Configuration,@BusinessName,@AddressLine1,@AddressLine2,@Town,@County,@RegionOrState,@CountryCode,@PostCode,@TelNo,@EmailAddress,@CultureCode,@Language,@DatabaseMajor,@DatabaseMinor,@CompanyNo,@VATNumber,@LogoutPeriod,@StartAcademicYearMonth,@StartSchoolYearMonth,@UseArea,@UseDepartment,@UseGroups,@UseFaculty,@UseEthnicGroups,@UsePupilSchools,@UseBursary,@UseFSM,@UseLAC,@UseSEN,@UseHasBeenInCare,@UseIsCarer,@UseNationality,@FromEmail,@ReplyEmail,@EnquiryTelNo,@PupilDsc,@EmailTemplateCardExpired,@EmailTemplateFailedPayment,@EmailTemplateInvoicePaymentProcessed,@EmailTemplateNewAccount,@EmailTemplatePaymentAndScheduleSuccess,@EmailTemplatePaymentSuccess,@EmailTemplateScheduledPayment,@EmailTemplateScheduledPaymentProcessed,@EmailTemplateScheduledPaymentAmended,@EmailTemplateRefundSuccess,@EmailTemplateNewOrganisationDebtor,@EmailTemplateFailedPaymentScheduleCancelled,@AdultAge,@ChildResponsibilityAge,@WriteOffLimit,@CreditsRequireAuthorisation,@AutoGenerateRefunds,@LogoExists,@UseGenre,@UseActivityGroup,@UseActivity,@UsePupilExams,@UseSubjects,@UseTeacherContracts,@UseLocalAuthority,@AutoInviteZendevio,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
		CommandInsert.CommandType = CommandType.Text

		Dim ReplyContext As New ServerReplyContext

		Try


			' Records are written one statement at a time and no transaction is started here, so a
			' failure part-way leaves the earlier records in the list already written.
			For Each syncConfigurationModel As syncConfigurationModel In syncConfigurationModels

				Dim RecordExists As Boolean = False

				' On a database reported as new, the existence query is skipped and RecordExists
				' stays False, so every record goes to the INSERT. This relies on the table
				' holding none of the incoming keys.
				If LocalDatabase.IsNewDatabase = False Then
					'Check to see if record exists
					CommandReader.Parameters.Clear()
					' The key is bound as GUID text, the same form Configuration is stored in, so
					' the comparison is text against text.
					CommandReader.Parameters.AddWithValue("@Configuration", syncConfigurationModel.Configuration.ToString())

					Try

						Using Reader = Await CommandReader.ExecuteReaderAsync

							' Any returned row marks the record as existing; the primary key
							' limits the result to one row.
							While (Reader.Read())
								RecordExists = True
							End While
						End Using

					Catch ex As Exception
						' A failed existence check returns at once, with the DocumentSQLiteCommand
						' output as additional information. The Return still passes through the
						' outer Finally, so the commands are disposed.
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
						ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CommandReader)
						Return ReplyContext
					End Try
				End If

				If RecordExists = True Then
					'Update Record
					CommandUpdate.Parameters.Clear()
					' Parameters are cleared just above for each record; without that, each record
					' would add another copy of every parameter name.
					Try

						With syncConfigurationModel

							CommandUpdate.Parameters.AddWithValue("@Configuration", .Configuration.ToString())
							CommandUpdate.Parameters.AddWithValue("@BusinessName", .BusinessName)
							CommandUpdate.Parameters.AddWithValue("@AddressLine1", .AddressLine1)
							CommandUpdate.Parameters.AddWithValue("@AddressLine2", .AddressLine2)
							CommandUpdate.Parameters.AddWithValue("@Town", .Town)
							CommandUpdate.Parameters.AddWithValue("@County", .County)
							CommandUpdate.Parameters.AddWithValue("@RegionOrState", .RegionOrState)
							CommandUpdate.Parameters.AddWithValue("@CountryCode", .CountryCode)
							CommandUpdate.Parameters.AddWithValue("@PostCode", .PostCode)
							CommandUpdate.Parameters.AddWithValue("@TelNo", .TelNo)
							CommandUpdate.Parameters.AddWithValue("@EmailAddress", .EmailAddress)
							CommandUpdate.Parameters.AddWithValue("@CultureCode", .CultureCode)
							CommandUpdate.Parameters.AddWithValue("@Language", .Language.ToString())
							CommandUpdate.Parameters.AddWithValue("@DatabaseMajor", .DatabaseMajor)
							CommandUpdate.Parameters.AddWithValue("@DatabaseMinor", .DatabaseMinor)
							CommandUpdate.Parameters.AddWithValue("@CompanyNo", .CompanyNo)
							CommandUpdate.Parameters.AddWithValue("@VATNumber", .VATNumber)
							CommandUpdate.Parameters.AddWithValue("@LogoutPeriod", .LogoutPeriod)
							CommandUpdate.Parameters.AddWithValue("@StartAcademicYearMonth", .StartAcademicYearMonth)
							CommandUpdate.Parameters.AddWithValue("@StartSchoolYearMonth", .StartSchoolYearMonth)
							CommandUpdate.Parameters.AddWithValue("@UseArea", .UseArea)
							CommandUpdate.Parameters.AddWithValue("@UseDepartment", .UseDepartment)
							CommandUpdate.Parameters.AddWithValue("@UseGroups", .UseGroups)
							CommandUpdate.Parameters.AddWithValue("@UseFaculty", .UseFaculty)
							CommandUpdate.Parameters.AddWithValue("@UseEthnicGroups", .UseEthnicGroups)
							CommandUpdate.Parameters.AddWithValue("@UsePupilSchools", .UsePupilSchools)
							CommandUpdate.Parameters.AddWithValue("@UseBursary", .UseBursary)
							CommandUpdate.Parameters.AddWithValue("@UseFSM", .UseFSM)
							CommandUpdate.Parameters.AddWithValue("@UseLAC", .UseLAC)
							CommandUpdate.Parameters.AddWithValue("@UseSEN", .UseSEN)
							CommandUpdate.Parameters.AddWithValue("@UseHasBeenInCare", .UseHasBeenInCare)
							CommandUpdate.Parameters.AddWithValue("@UseIsCarer", .UseIsCarer)
							CommandUpdate.Parameters.AddWithValue("@UseNationality", .UseNationality)
							CommandUpdate.Parameters.AddWithValue("@FromEmail", .FromEmail)
							CommandUpdate.Parameters.AddWithValue("@ReplyEmail", .ReplyEmail)
							CommandUpdate.Parameters.AddWithValue("@EnquiryTelNo", .EnquiryTelNo)
							CommandUpdate.Parameters.AddWithValue("@PupilDsc", .PupilDsc)
							' Nullable GUID and Byte properties go through SetSQLiteNullable with
							' the same type names that ReadLookup passes to ReadSQLiteNullable;
							' keep the two in step when adding a nullable column.
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateCardExpired", ProxyHelper.SetSQLiteNullable(.EmailTemplateCardExpired, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateFailedPayment", ProxyHelper.SetSQLiteNullable(.EmailTemplateFailedPayment, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateInvoicePaymentProcessed", ProxyHelper.SetSQLiteNullable(.EmailTemplateInvoicePaymentProcessed, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateNewAccount", ProxyHelper.SetSQLiteNullable(.EmailTemplateNewAccount, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplatePaymentAndScheduleSuccess", ProxyHelper.SetSQLiteNullable(.EmailTemplatePaymentAndScheduleSuccess, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplatePaymentSuccess", ProxyHelper.SetSQLiteNullable(.EmailTemplatePaymentSuccess, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateScheduledPayment", ProxyHelper.SetSQLiteNullable(.EmailTemplateScheduledPayment, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateScheduledPaymentProcessed", ProxyHelper.SetSQLiteNullable(.EmailTemplateScheduledPaymentProcessed, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateScheduledPaymentAmended", ProxyHelper.SetSQLiteNullable(.EmailTemplateScheduledPaymentAmended, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateRefundSuccess", ProxyHelper.SetSQLiteNullable(.EmailTemplateRefundSuccess, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateNewOrganisationDebtor", ProxyHelper.SetSQLiteNullable(.EmailTemplateNewOrganisationDebtor, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@EmailTemplateFailedPaymentScheduleCancelled", ProxyHelper.SetSQLiteNullable(.EmailTemplateFailedPaymentScheduleCancelled, "Guid"))
							CommandUpdate.Parameters.AddWithValue("@AdultAge", ProxyHelper.SetSQLiteNullable(.AdultAge, "Byte"))
							CommandUpdate.Parameters.AddWithValue("@ChildResponsibilityAge", .ChildResponsibilityAge)
							CommandUpdate.Parameters.AddWithValue("@WriteOffLimit", .WriteOffLimit)
							CommandUpdate.Parameters.AddWithValue("@CreditsRequireAuthorisation", .CreditsRequireAuthorisation)
							CommandUpdate.Parameters.AddWithValue("@AutoGenerateRefunds", .AutoGenerateRefunds)
							CommandUpdate.Parameters.AddWithValue("@LogoExists", .LogoExists)
							CommandUpdate.Parameters.AddWithValue("@UseGenre", .UseGenre)
							CommandUpdate.Parameters.AddWithValue("@UseActivityGroup", .UseActivityGroup)
							CommandUpdate.Parameters.AddWithValue("@UseActivity", .UseActivity)
							CommandUpdate.Parameters.AddWithValue("@UsePupilExams", .UsePupilExams)
							CommandUpdate.Parameters.AddWithValue("@UseSubjects", .UseSubjects)
							CommandUpdate.Parameters.AddWithValue("@UseTeacherContracts", .UseTeacherContracts)
							CommandUpdate.Parameters.AddWithValue("@UseLocalAuthority", .UseLocalAuthority)
							CommandUpdate.Parameters.AddWithValue("@AutoInviteZendevio", .AutoInviteZendevio)


							' RecordInSync True means the row now matches the server:
							' ModifiedDateTime is cleared and LastSyncDateTime becomes the current
							' local time. False records a local change: ModifiedDateTime becomes
							' now and LastSyncDateTime keeps the model's own value.
							If RecordInSync = True Then
								CommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								CommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
							Else
								' Both timestamps are written as text at minute precision with a
								' 24-hour clock, so a time of 3:07:45 PM appears as 15:07 after
								' the date and the seconds are dropped.
								CommandUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
								CommandUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", .LastSyncDateTime))
							End If

						End With

						Await CommandUpdate.ExecuteNonQueryAsync


					Catch ex As Exception
						' An update failure returns immediately, documenting the update command;
						' the remaining records are not processed.
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
						ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CommandUpdate)
						Return ReplyContext
					End Try

				Else
					'Insert Record
					Try

						With syncConfigurationModel
							' Cleared inside the With block before binding, for the same reason as
							' the update parameters.
							CommandInsert.Parameters.Clear()
							CommandInsert.Parameters.AddWithValue("@Configuration", .Configuration.ToString())
							CommandInsert.Parameters.AddWithValue("@BusinessName", .BusinessName)
							CommandInsert.Parameters.AddWithValue("@AddressLine1", .AddressLine1)
							CommandInsert.Parameters.AddWithValue("@AddressLine2", .AddressLine2)
							CommandInsert.Parameters.AddWithValue("@Town", .Town)
							CommandInsert.Parameters.AddWithValue("@County", .County)
							CommandInsert.Parameters.AddWithValue("@RegionOrState", .RegionOrState)
							CommandInsert.Parameters.AddWithValue("@CountryCode", .CountryCode)
							CommandInsert.Parameters.AddWithValue("@PostCode", .PostCode)
							CommandInsert.Parameters.AddWithValue("@TelNo", .TelNo)
							CommandInsert.Parameters.AddWithValue("@EmailAddress", .EmailAddress)
							CommandInsert.Parameters.AddWithValue("@CultureCode", .CultureCode)
							CommandInsert.Parameters.AddWithValue("@Language", .Language.ToString())
							CommandInsert.Parameters.AddWithValue("@DatabaseMajor", .DatabaseMajor)
							CommandInsert.Parameters.AddWithValue("@DatabaseMinor", .DatabaseMinor)
							CommandInsert.Parameters.AddWithValue("@CompanyNo", .CompanyNo)
							CommandInsert.Parameters.AddWithValue("@VATNumber", .VATNumber)
							CommandInsert.Parameters.AddWithValue("@LogoutPeriod", .LogoutPeriod)
							CommandInsert.Parameters.AddWithValue("@StartAcademicYearMonth", .StartAcademicYearMonth)
							CommandInsert.Parameters.AddWithValue("@StartSchoolYearMonth", .StartSchoolYearMonth)
							CommandInsert.Parameters.AddWithValue("@UseArea", .UseArea)
							CommandInsert.Parameters.AddWithValue("@UseDepartment", .UseDepartment)
							CommandInsert.Parameters.AddWithValue("@UseGroups", .UseGroups)
							CommandInsert.Parameters.AddWithValue("@UseFaculty", .UseFaculty)
							CommandInsert.Parameters.AddWithValue("@UseEthnicGroups", .UseEthnicGroups)
							CommandInsert.Parameters.AddWithValue("@UsePupilSchools", .UsePupilSchools)
							CommandInsert.Parameters.AddWithValue("@UseBursary", .UseBursary)
							CommandInsert.Parameters.AddWithValue("@UseFSM", .UseFSM)
							CommandInsert.Parameters.AddWithValue("@UseLAC", .UseLAC)
							CommandInsert.Parameters.AddWithValue("@UseSEN", .UseSEN)
							CommandInsert.Parameters.AddWithValue("@UseHasBeenInCare", .UseHasBeenInCare)
							CommandInsert.Parameters.AddWithValue("@UseIsCarer", .UseIsCarer)
							CommandInsert.Parameters.AddWithValue("@UseNationality", .UseNationality)
							CommandInsert.Parameters.AddWithValue("@FromEmail", .FromEmail)
							CommandInsert.Parameters.AddWithValue("@ReplyEmail", .ReplyEmail)
							CommandInsert.Parameters.AddWithValue("@EnquiryTelNo", .EnquiryTelNo)
							CommandInsert.Parameters.AddWithValue("@PupilDsc", .PupilDsc)
							CommandInsert.Parameters.AddWithValue("@EmailTemplateCardExpired", ProxyHelper.SetSQLiteNullable(.EmailTemplateCardExpired, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateFailedPayment", ProxyHelper.SetSQLiteNullable(.EmailTemplateFailedPayment, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateInvoicePaymentProcessed", ProxyHelper.SetSQLiteNullable(.EmailTemplateInvoicePaymentProcessed, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateNewAccount", ProxyHelper.SetSQLiteNullable(.EmailTemplateNewAccount, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplatePaymentAndScheduleSuccess", ProxyHelper.SetSQLiteNullable(.EmailTemplatePaymentAndScheduleSuccess, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplatePaymentSuccess", ProxyHelper.SetSQLiteNullable(.EmailTemplatePaymentSuccess, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateScheduledPayment", ProxyHelper.SetSQLiteNullable(.EmailTemplateScheduledPayment, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateScheduledPaymentProcessed", ProxyHelper.SetSQLiteNullable(.EmailTemplateScheduledPaymentProcessed, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateScheduledPaymentAmended", ProxyHelper.SetSQLiteNullable(.EmailTemplateScheduledPaymentAmended, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateRefundSuccess", ProxyHelper.SetSQLiteNullable(.EmailTemplateRefundSuccess, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateNewOrganisationDebtor", ProxyHelper.SetSQLiteNullable(.EmailTemplateNewOrganisationDebtor, "Guid"))
							CommandInsert.Parameters.AddWithValue("@EmailTemplateFailedPaymentScheduleCancelled", ProxyHelper.SetSQLiteNullable(.EmailTemplateFailedPaymentScheduleCancelled, "Guid"))
							CommandInsert.Parameters.AddWithValue("@AdultAge", ProxyHelper.SetSQLiteNullable(.AdultAge, "Byte"))
							CommandInsert.Parameters.AddWithValue("@ChildResponsibilityAge", .ChildResponsibilityAge)
							CommandInsert.Parameters.AddWithValue("@WriteOffLimit", .WriteOffLimit)
							CommandInsert.Parameters.AddWithValue("@CreditsRequireAuthorisation", .CreditsRequireAuthorisation)
							CommandInsert.Parameters.AddWithValue("@AutoGenerateRefunds", .AutoGenerateRefunds)
							CommandInsert.Parameters.AddWithValue("@LogoExists", .LogoExists)
							CommandInsert.Parameters.AddWithValue("@UseGenre", .UseGenre)
							CommandInsert.Parameters.AddWithValue("@UseActivityGroup", .UseActivityGroup)
							CommandInsert.Parameters.AddWithValue("@UseActivity", .UseActivity)
							CommandInsert.Parameters.AddWithValue("@UsePupilExams", .UsePupilExams)
							CommandInsert.Parameters.AddWithValue("@UseSubjects", .UseSubjects)
							CommandInsert.Parameters.AddWithValue("@UseTeacherContracts", .UseTeacherContracts)
							CommandInsert.Parameters.AddWithValue("@UseLocalAuthority", .UseLocalAuthority)
							CommandInsert.Parameters.AddWithValue("@AutoInviteZendevio", .AutoInviteZendevio)

							' Same timestamp rule as the update branch, so a record ends with the
							' same bookkeeping whether it was inserted or updated.
							If RecordInSync = True Then
								CommandInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								CommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
							Else
								CommandInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", System.DateTime.Now))
								CommandInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", .LastSyncDateTime))
							End If

						End With

						Await CommandInsert.ExecuteNonQueryAsync


					Catch ex As Exception
						ReplyContext.Success = False
						ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
						ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CommandInsert)
						' Exit For leaves the loop instead of returning, with the same effect as
						' the other failure paths: no further records are written, and the failed
						' context is returned after the Finally disposes the commands.
						Exit For
					End Try

				End If

			Next

		Catch ex As Exception
			' Catches failures outside the per-command Try blocks, for example a list that is
			' Nothing, and records the connection string instead of a command.
			ReplyContext.Success = False
			ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
			ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
		Finally
			CommandReader.Dispose()
			CommandUpdate.Dispose()
			CommandInsert.Dispose()
		End Try


		' Success is set to False only on the failure paths; otherwise the context is returned as
		' it was constructed.
		Return ReplyContext

	End Function

	''' <summary>
	''' Syncservice marking as deleted
	''' </summary>
	Public Async Function DeleteConfigurationToSyncAsync(ByVal RecordInSync As Boolean, Configuration As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		' Removes one record from the local table. When RecordInSync is True the row is deleted
		' physically; otherwise RecordDeleted is set to 1, so the row stays but every lookup hides
		' it. The validation reply is held here as a ServerReplyContext and converted with
		' ToServerReplyContext on failure.
		Dim ReplyContext As ServerReplyContext = ValidateLocalTable(UseMasterDatabase)
		If ReplyContext.Success = False Then
			Return ReplyContext.ToServerReplyContext
		End If

		Dim Tablename As String = "tblConfiguration"

		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If


		' A fresh context replaces the validation reply, so the Boolean outcome of validation is
		' not returned as this method's result.
		ReplyContext = New ServerReplyContext

		If RecordInSync = True Then

			'Delete Record
			Using Command As New SqliteCommand("Delete from " & Tablename & " where [Configuration] = @Configuration",
			LocalDatabase.LocalDatabaseConnection)
				Command.CommandType = CommandType.Text
				Try
					' The key is bound as GUID text to match the stored form; a key with no
					' matching row is not an error, because the statement simply affects no rows.
					Command.Parameters.AddWithValue("@Configuration", Configuration.ToString)

					Await Command.ExecuteNonQueryAsync


				Catch ex As Exception
					' Errors are recorded but not rethrown; the method still returns normally,
					' with Success False.
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
				End Try
			End Using
		Else
			'Mark as Deleted
			Using Command As New SqliteCommand("Update " & Tablename & " Set RecordDeleted = 1 where [Configuration] = @Configuration",
			LocalDatabase.LocalDatabaseConnection)
				Command.CommandType = CommandType.Text
				Try
					' A soft delete leaves the row and its timestamps in place; a later sync
					' update rewrites the data but keeps RecordDeleted at 1.
					Command.Parameters.AddWithValue("@Configuration", Configuration.ToString)

					Await Command.ExecuteNonQueryAsync


				Catch ex As Exception
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
				End Try
			End Using
		End If

		Return ReplyContext

	End Function

	''' <summary>
	''' List form of the delete: builds one IN clause from all the GUIDs, so the whole list is
	''' deleted or marked in a single statement, which SQLite applies atomically.
	''' </summary>
	Public Async Function DeleteConfigurationListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncConfigurationGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim ReplyContext As ServerReplyContext = ValidateLocalTable(UseMasterDatabase)
		If ReplyContext.Success = False Then
			Return ReplyContext.ToServerReplyContext
		End If

		Dim Tablename As String = "tblConfiguration"

		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If

		' DeletedList is a comma-separated list of quoted GUID texts. Example: for two GUIDs g1
		' and g2 the loop yields 'g1','g2', so the condition reads [Configuration] In ('g1','g2');
		' a comma is added only before the second and later items.
		Dim DeletedList As String = ""

		' With an empty list, DeletedList stays empty and the statement ends in In (), which
		' SQLite accepts and which matches no rows.
		For Each Item In syncConfigurationGuids
			If DeletedList <> "" Then
				DeletedList &= ","
			End If

			DeletedList &= "'" & Item.ToString() & "'"
		Next

		ReplyContext = New ServerReplyContext

		If RecordInSync = True Then

			'Delete Record
			Using Command As New SqliteCommand("Delete from " & Tablename & " where [Configuration] In (" & DeletedList & ")",
			LocalDatabase.LocalDatabaseConnection)
				Command.CommandType = CommandType.Text
				Try
					' No parameters are bound here; the GUID texts are already embedded in the
					' command text.
					Await Command.ExecuteNonQueryAsync


				Catch ex As Exception
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
				End Try
			End Using
		Else
			'Mark as Deleted
			Using Command As New SqliteCommand("Update " & Tablename & " Set RecordDeleted = 1 where [Configuration] In (" & DeletedList & ")",
			LocalDatabase.LocalDatabaseConnection)
				Command.CommandType = CommandType.Text
				Try

					Await Command.ExecuteNonQueryAsync


				Catch ex As Exception
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
				End Try
			End Using
		End If

		Return ReplyContext

	End Function
#End Region

#Region "Lookup String's"
	''' <summary>
	''' Returns a lookup list of Configuration
	''' </summary>
	Public Async Function ConfigurationLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKConfigurationModel))

		' Returns every non-deleted row, optionally narrowed by Predicate and sorted by the text
		' from GetLookupListSortOrder, or by BusinessName when that text is empty. Predicate is
		' SQL text inserted as it is into the where clause, so it must name columns of the chosen
		' table by their SQL names.
		Dim ReplyContext As New ServerLKModelListReplyContext(Of LKConfigurationModel)
		Dim LocalTableReplyContext = ValidateLocalTable(UseMasterDatabase)

		Dim Tablename As String

		Tablename = "tblConfiguration"
		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If

		If LocalTableReplyContext.Success Then
			Dim sql As String = ""

			' An empty sort falls back to BusinessName; any other value is appended verbatim, so
			' it must carry its own order by keyword.
			Dim sort As String = GetLookupListSortOrder()

			If sort = "" Then
				sort = "order by " & Tablename & ".BusinessName"
			End If

			sql = LookupSQL(UseMasterDatabase)

			If Predicate = "" Then
				sql &= " where " & Tablename & ".RecordDeleted = 0 " & sort
			Else
				' Predicate is wrapped in parentheses so an OR inside it cannot escape the
				' deleted-row filter. Example: Predicate Town = 'A' or Town = 'B' yields Select *
				' from tblConfiguration where (Town = 'A' or Town = 'B') and
				' tblConfiguration.RecordDeleted = 0 order by tblConfiguration.BusinessName.
				sql &= " where (" & Predicate & ") and " & Tablename & ".RecordDeleted = 0 " & sort
			End If

			Using Command = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)

				Try
					Command.CommandType = Data.CommandType.Text
					Using Reader = Await Command.ExecuteReaderAsync

						While (Reader.Read())
							' Rows are mapped one by one through ReadLookup; if one fails, reading
							' stops and the list keeps the rows already added, with Success set to
							' False.
							ReplyContext.ModelList.Add(ReadLookup(Reader))
						End While
					End Using


				Catch ex As Exception
					ReplyContext.Success = False
					ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
				End Try
			End Using
		Else
			' A validation failure skips the query and passes on the validation error.
			ReplyContext.Success = False
			ReplyContext.ErrorContext = LocalTableReplyContext.ErrorContext
		End If

		Return ReplyContext

	End Function

	''' <summary>
	''' Fetches one non-deleted row by key. If no row matches, Model is never assigned and no error
	''' is set, so Success alone does not show whether the record was found.
	''' </summary>
	Public Async Function ConfigurationLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKConfigurationModel))

		Dim LocalTableReplyContext = ValidateLocalTable(UseMasterDatabase)

		If LocalTableReplyContext.Success = False Then
			' A validation failure returns a new item reply carrying only the validation error.
			Return New ServerLKModelReplyContext(Of LKConfigurationModel) With {.Success = False, .ErrorContext = LocalTableReplyContext.ErrorContext}
		End If

		Dim Tablename As String

		Tablename = "tblConfiguration"
		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If

		Dim ReplyContext = New ServerLKModelReplyContext(Of LKConfigurationModel)
		' Example: with UseMasterDatabase False the text is Select * from tblConfiguration where
		' Configuration = '<ID>' and tblConfiguration.RecordDeleted=0, with the GUID in its
		' default hyphenated form.
		Using Command = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Configuration = '{0}' and " & Tablename & ".RecordDeleted=0 ", ID.ToString()), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = Data.CommandType.Text
				Using Reader = Await Command.ExecuteReaderAsync

					While (Reader.Read())
						' The loop keeps the last row read; the primary key on Configuration
						' allows at most one.
						ReplyContext.Model = ReadLookup(Reader)
					End While
				End Using


			Catch ex As Exception
				ReplyContext.Success = False
				ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
				ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try
		End Using

		Return ReplyContext

	End Function

	''' <summary>
	''' Returns the non-deleted rows whose Language matches the given GUID, using the same sort
	''' fallback as ConfigurationLookupAsync; the filter column is the one indexed by
	''' ValidateLocalTable.
	''' </summary>
	Public Async Function ConfigurationLookupByLanguageAsync(Language As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKConfigurationModel))

		Dim ReplyContext As New ServerModelListReplyContext(Of LKConfigurationModel)
		Dim LocalTableReplyContext = ValidateLocalTable(UseMasterDatabase)

		If LocalTableReplyContext.Success = False Then
			ReplyContext.Success = False
			ReplyContext.ErrorContext = LocalTableReplyContext.ErrorContext
			Return ReplyContext
		End If

		Dim Tablename As String

		Tablename = "tblConfiguration"
		If UseMasterDatabase = True Then
			Tablename &= "Master"
		End If

		Dim sql As String = ""
		Dim sort As String = GetLookupListSortOrder()

		If sort = "" Then
			sort = "order by " & Tablename & ".BusinessName"
		End If

		sql = LookupSQL(UseMasterDatabase)
		' The where clause keeps a {0} placeholder that String.Format fills with the Language GUID
		' below. The sort text is formatted too, so it must not contain braces.
		sql &= " where " & Tablename & ".Language = '{0}' and " & Tablename & ".RecordDeleted=0 " & sort

		' String.Format writes the Guid in its default hyphenated text form, which matches how the
		' sync writers store Language.
		Using Command = New SqliteCommand((String.Format(sql, Language)), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = Data.CommandType.Text
				Using Reader = Await Command.ExecuteReaderAsync

					While (Reader.Read())
						ReplyContext.ModelList.Add(ReadLookup(Reader))
					End While
				End Using

			Catch ex As Exception
				ReplyContext.Success = False
				ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
				ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
				' Returning here gives the same result as falling through; either way the list
				' holds any rows read before the failure.
				Return ReplyContext
			End Try
		End Using


		Return ReplyContext

	End Function
#End Region

End Class
