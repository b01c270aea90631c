' Maps teacher rows from a local SQLite database into models, keeps the local teacher table at a
' fixed schema version, and fetches one list from a remote service asynchronously. The
' constructors set the UseMasterDatabase and UseUnauthorisedAPIService flags, and the table name,
' create statements and lookup query all depend on UseMasterDatabase. ValidateLocalTable should
' run before rows are read, since it drops and recreates the table when the stored version
' differs. Each SQL text is paired with a reader that reads its columns by name, so a query's
' column list and its reader must change together.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Net.Http

Partial Public Class TeacherProxy
	Inherits TortenixBaseProxy

	Private Const sql_Teacher_SelectTeacherDBSInfoForVenue As String = "Select        tblContact.ContactID,        tblContact.FirstName,         tblContact.LastName,        tblContact.WorkEmail,        tblContact.ZendevioContactID,        tblContact.Mobile1,        tblTeacher.DfEENo,        tblTeacher.DBSCheckRef,        tblTeacher.DBSCheck,        tblTeacher.DBSFormSentToContactDate,        tblTeacher.DBSFormReturnedFromContactDate,        tblTeacher.DBSCheckSubmit,        tblTeacher.DBSCheckNotes, " & vbTab & "    vc.ContactName From tblDiary inner join tblActivityPlanYear AP on AP.ActivityPlanYear = tblDiary.ActivityPlanYear inner join tblActivityPlan A on A.ActivityPlan = AP.ActivityPlan  inner join tblTeacher on tblTeacher.TeacherID = tblDiary.Owner inner join tblContact on tblContact.ContactID=tblTeacher.TeacherID inner join tblContact VC on VC.ContactID=A.VenueID Where tblDiary.ContactCategory in (32) and AP.AcademicYear = @AcademicYear and  @VenueContactID in (A.VenueID,'00000000-0000-0000-0000-000000000000') group by         tblContact.ContactID,        tblContact.FirstName,         tblContact.LastName,        tblContact.WorkEmail,        tblContact.ZendevioContactID,        tblContact.Mobile1,        tblTeacher.DfEENo,        tblTeacher.DBSCheckRef,        tblTeacher.DBSCheck,        tblTeacher.DBSFormSentToContactDate,        tblTeacher.DBSFormReturnedFromContactDate,        tblTeacher.DBSCheckSubmit,        tblTeacher.DBSCheckNotes, " & vbTab & "    vc.ContactName "

	''' <summary>
	''' Lists teachers with Archive=0 joined to their contact row, and groups on every column so
	''' duplicate rows collapse into one. Unlike the venue query it selects no ContactName column.
	''' </summary>
	Private Const sql_Teacher_SelectTeacherDBSInfo As String = "Select        tblContact.ContactID,        tblContact.FirstName,         tblContact.LastName,        tblContact.WorkEmail,        tblContact.ZendevioContactID,        tblContact.Mobile1,        tblTeacher.DfEENo,        tblTeacher.DBSCheckRef,        tblTeacher.DBSCheck,        tblTeacher.DBSFormSentToContactDate,        tblTeacher.DBSFormReturnedFromContactDate,        tblTeacher.DBSCheckSubmit,        tblTeacher.DBSCheckNotes From tblTeacher inner join tblContact on tblContact.ContactID=tblTeacher.TeacherID where tblTeacher.Archive=0 group by         tblContact.ContactID,        tblContact.FirstName,         tblContact.LastName,        tblContact.WorkEmail,        tblContact.ZendevioContactID,        tblContact.Mobile1,        tblTeacher.DfEENo,        tblTeacher.DBSCheckRef,        tblTeacher.DBSCheck,        tblTeacher.DBSFormSentToContactDate,        tblTeacher.DBSFormReturnedFromContactDate,        tblTeacher.DBSCheckSubmit,        tblTeacher.DBSCheckNotes "

	''' <summary>
	''' Reads a row from the non-venue DBS query. Guid.Parse throws if ContactID is not valid GUID
	''' text. Nullable dates and the Zendevio GUID go through ReadSQLiteNullable with a type name,
	''' while other columns are assigned directly. ContactName is set to an empty string because
	''' this query has no such column.
	''' </summary>
	Private Function ReadDBSLookup(sdr As SqliteDataReader) As Teacher_SelectTeacherDBSInfoModel
		Return New Teacher_SelectTeacherDBSInfoModel With {
			.ContactID = Guid.Parse(sdr("ContactID")),
			.FirstName = sdr("FirstName"),
			.LastName = sdr("LastName"),
			.WorkEmail = sdr("WorkEmail"),
			.Mobile1 = sdr("Mobile1"),
			.ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid"),
			.DfEENo = sdr("DfEENo"),
			.DBSCheckRef = sdr("DBSCheckRef"),
			.DBSCheck = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSCheck"), "DateTime"),
			.DBSCheckSubmit = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSCheckSubmit"), "DateTime"),
			.DBSFormSentToContactDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSFormSentToContactDate"), "DateTime"),
			.DBSFormReturnedFromContactDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSFormReturnedFromContactDate"), "DateTime"),
			.DBSCheckNotes = sdr("DBSCheckNotes"),
			.ContactName = ""
		}
	End Function

	''' <summary>
	''' Same mapping as ReadDBSLookup, but it also reads ContactName, so it only works with the
	''' venue query's column list. On the non-venue query the read of the absent ContactName column
	''' fails.
	''' </summary>
	Private Function ReadDBSLookupForVenue(sdr As SqliteDataReader) As Teacher_SelectTeacherDBSInfoModel
		Return New Teacher_SelectTeacherDBSInfoModel With {
			.ContactID = Guid.Parse(sdr("ContactID")),
			.FirstName = sdr("FirstName"),
			.LastName = sdr("LastName"),
			.WorkEmail = sdr("WorkEmail"),
			.Mobile1 = sdr("Mobile1"),
			.ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid"),
			.DfEENo = sdr("DfEENo"),
			.DBSCheckRef = sdr("DBSCheckRef"),
			.DBSCheck = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSCheck"), "DateTime"),
			.DBSCheckSubmit = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSCheckSubmit"), "DateTime"),
			.DBSFormSentToContactDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSFormSentToContactDate"), "DateTime"),
			.DBSFormReturnedFromContactDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSFormReturnedFromContactDate"), "DateTime"),
			.DBSCheckNotes = sdr("DBSCheckNotes"),
			.ContactName = CStr(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ContactName"), "String"))
		}
	End Function

	''' <summary>
	''' Leaves every flag and the API key at their base-class defaults.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' In this overload UseUnauthorisedAPIService defaults to True, while the Boolean-only overload
	''' defaults it to False.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets no APIKey, so that property keeps whatever value the base class gives it.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
	End Sub


#Region "Validate Local db"


	''' <summary>
	''' Sets ReplyObject True when the table already exists at the expected version. Sets it False
	''' after a rebuild, and sets Success False on any failed step. For example, if the table exists
	''' at version 4, it is dropped, recreated, and the reply is Success with False. If the table is
	''' missing, it is created without a drop.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName As String = "tblTeacher"
		If UseMasterDatabase Then
			' Master mode uses a separate table, for example tblTeacherMaster.
			TableName &= "Master"
		End If
		Using dc As New DatabaseConnection
			Const expectedVersion = 5
			' The version lookup runs before the existence check, and its failure is returned with
			' ReplyObject False.
			Dim versionResult = LocalDatabase.GetLocalObjectVersionNo(TableName, dc.Connection)
			If Not versionResult.Success Then
				reply = versionResult.AsServerObjectReplyContext(False)
				Return reply
			End If
			Dim tableCheck = LocalDatabase.TableExists(TableName, dc.Connection)
			If Not tableCheck.Success Then
				' The failed existence reply is returned as it is, error context included.
				Return tableCheck
			End If
			' Either a version mismatch or a missing table forces the rebuild.
			If versionResult.ReplyObject <> expectedVersion OrElse tableCheck.ReplyObject = False Then
				If tableCheck.ReplyObject = True Then
					' The drop only runs when the table exists, and the table name is built solely
					' from the fixed strings above.
					Dim dropReply = LocalDatabase.ExecuteLocalSQL($"Drop table {TableName}", dc.Connection)
					If Not dropReply.Success Then
						reply.Success = False
						reply.ErrorContext = dropReply.ErrorContext
						Return reply
					End If
				End If
				' The create statements run in order, and the first failure returns at once, so a
				' table dropped just before may stay partly created.
				Dim createSQL = TeacherModel.GetCreateSQLite(UseMasterDatabase)
				For Each sql In createSQL
					Dim createReply = LocalDatabase.ExecuteLocalSQL(sql, dc.Connection)
					If Not createReply.Success Then
						reply.Success = False
						reply.ErrorContext = createReply.ErrorContext
						Return reply
					End If
				Next
				' False tells the caller that the table was rebuilt during this call.
				reply.ReplyObject = False
			End If
		End Using
		Return reply
	End Function
#End Region


#Region "Reading data"


	''' <summary>
	''' Reads columns by the names in LookupSQL's select list, so both must change together. The
	''' contact columns there are unqualified, and this method reads them by those same bare names.
	''' Every nullable date and GUID uses ReadSQLiteNullable, and every other value is assigned
	''' directly from the reader.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherModel
		Return New LKTeacherModel With {
			.TeacherID = Guid.Parse(sdr("TeacherID")),
			.DateStarted = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DateStarted"), "DateTime"),
			.DateFinished = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DateFinished"), "DateTime"),
			.PayReference = sdr("PayReference"),
			.DOB = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DOB"), "DateTime"),
			.QualifiedTeacher = sdr("QualifiedTeacher"),
			.DfEENo = sdr("DfEENo"),
			.TravelBase = sdr("TravelBase"),
			.Area = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid"),
			.Faculty = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Faculty"), "Guid"),
			.LineManager = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LineManager"), "Guid"),
			.TeacherQualification = sdr("TeacherQualification"),
			.BioText = sdr("BioText"),
			.VisionModerator = sdr("VisionModerator"),
			.VisionAdministrator = sdr("VisionAdministrator"),
			.DBSCheck = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSCheck"), "DateTime"),
			.DBSCheckSubmit = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSCheckSubmit"), "DateTime"),
			.DBSCheckRef = sdr("DBSCheckRef"),
			.DBSFormSentToContactDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSFormSentToContactDate"), "DateTime"),
			.DBSFormReturnedFromContactDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DBSFormReturnedFromContactDate"), "DateTime"),
			.DBSCheckNotes = sdr("DBSCheckNotes"),
			.EWCRegistrationExpires = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("EWCRegistrationExpires"), "DateTime"),
			.EWCRegistrationCategory = sdr("EWCRegistrationCategory"),
			.SafeguardingTraining = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("SafeguardingTraining"), "DateTime"),
			.LastObservation = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LastObservation"), "DateTime"),
			.NINumber = sdr("NINumber"),
			.JobRole = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("JobRole"), "Guid"),
			.LastObservation1 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LastObservation1"), "DateTime"),
			.SafeguardingNotes = sdr("SafeguardingNotes"),
			.ObservationNotes = sdr("ObservationNotes"),
			.PLIExpires = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("PLIExpires"), "DateTime"),
			.PLINotes = sdr("PLINotes"),
			.EmergencyContactName = sdr("EmergencyContactName"),
			.EmergencyContactTelNo = sdr("EmergencyContactTelNo"),
			.EmergencyContactEmail = sdr("EmergencyContactEmail"),
			.Archive = sdr("Archive"),
			.Title = sdr("Title"),
			.FirstName = sdr("FirstName"),
			.LastName = sdr("LastName"),
			.Email = sdr("Email"),
			.WorkEmail = sdr("WorkEmail"),
			.Mobile1 = sdr("Mobile1"),
			.AddressLine1 = sdr("AddressLine1"),
			.AddressLine2 = sdr("AddressLine2"),
			.Town = sdr("Town"),
			.County = sdr("County"),
			.PostCode = sdr("PostCode"),
			.ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid"),
			.BlockAllCommunication = sdr("BlockAllCommunication")
		}

	End Function


	''' <summary>
	''' The query text and the UseMasterDatabase flag go to the base TransformLookupSQL, whose
	''' result is returned. The inner join leaves out teachers without a matching tblContact row.
	''' The unqualified contact columns only work while those names appear in just one of the two
	''' tables.
	''' </summary>
	Public Function LookupSQL() As String
		Return TransformLookupSQL("select tblTeacher.TeacherID,
			tblTeacher.DateStarted,
			tblTeacher.DateFinished,
			tblTeacher.PayReference,
			tblTeacher.DOB,
			tblTeacher.QualifiedTeacher,
			tblTeacher.DfEENo,
			tblTeacher.TravelBase,
			tblTeacher.Area,
			tblTeacher.Faculty,
			tblTeacher.LineManager,
			tblTeacher.TeacherQualification,
			tblTeacher.BioText,
			tblTeacher.VisionModerator,
			tblTeacher.VisionAdministrator,
			tblTeacher.DBSCheck,
			tblTeacher.DBSCheckSubmit,
			tblTeacher.DBSCheckRef,
			tblTeacher.DBSFormSentToContactDate,
			tblTeacher.DBSFormReturnedFromContactDate,
			tblTeacher.DBSCheckNotes,
			tblTeacher.EWCRegistrationExpires,
			tblTeacher.EWCRegistrationCategory,
			tblTeacher.SafeguardingTraining,
			tblTeacher.LastObservation,
			tblTeacher.NINumber,
			tblTeacher.JobRole,
			tblTeacher.LastObservation1,
			tblTeacher.SafeguardingNotes,
			tblTeacher.ObservationNotes,
			tblTeacher.PLIExpires,
			tblTeacher.PLINotes,
			tblTeacher.EmergencyContactName,
			tblTeacher.EmergencyContactTelNo,
			tblTeacher.EmergencyContactEmail,
			tblTeacher.Archive,
			Title,
			FirstName,
			LastName,
			Email,
			WorkEmail,
			Mobile1,
			AddressLine1,
			AddressLine2,
			Town,
			County,
			PostCode,
			ZendevioContactID,
			BlockAllCommunication
			from
			tblTeacher
			inner join tblContact on tblContact.ContactID=TeacherID
		", UseMasterDatabase)
	End Function

	''' <summary>
	''' Orders lookup lists by surname, then first name, to break ties.
	''' </summary>
	Protected Overrides Function GetLookupListSortOrder() As String
		Return "order by LastName, FirstName"
	End Function

#End Region

	''' <summary>
	''' Returns the remote reply from GetModelListAsync for the given endpoint path.
	''' ConfigureAwait(False) means the continuation does not need the caller's synchronisation
	''' context.
	''' </summary>
	Public Async Function ProgressionConfirmationRequiredAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Teacher_ProgressionConfirmationRequiredModel))


		' Interpolating a Guid writes its default hyphenated form into the query parameter.
		Dim FuncParams As String = $"TeacherID={TeacherID}"

		Return Await GetModelListAsync(Of Teacher_ProgressionConfirmationRequiredModel)("Teacher/ProgressionConfirmationRequired", FuncParams).ConfigureAwait(False)

	End Function
End Class
