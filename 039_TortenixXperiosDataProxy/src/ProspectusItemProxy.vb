' Reads prospectus items either from a local SQLite table or from the remote service. The
' constructors set two flags: UseMasterDatabase and UseUnauthorisedAPIService. UseMasterDatabase
' picks the local table name and is passed into the lookup SQL transform. For the local path,
' ValidateLocalTable should run first so the table exists at the expected schema version; then
' LookupSQL supplies the joined query and ReadLookup turns each returned row into an
' LKProspectusItemModel. The async methods build query strings and hand them to the base-class
' GetModelListAsync or GetModelAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Sets no flag and no API key, so every setting stays at the base-class default.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' In this overload UseUnauthorisedAPIService defaults to True, whereas the overload below
	''' defaults it to False.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Sets no API key, so this overload fits callers that never pass one.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
	End Sub
	''' <summary>
	''' ReplyObject is True when the table was already valid and False when it had to be rebuilt. If
	''' any step fails, Success is False and the failing step's ErrorContext is returned.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim retval As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName As String = "tblProspectusItem"
		' With the master flag set, the table name becomes tblProspectusItemMaster.
		If UseMasterDatabase Then TableName &= "Master"
		Using db As New DatabaseConnection
			' Changing this number forces a rebuild of every existing local copy the next time
			' this runs. For example, a stored version of 8 gets dropped and recreated.
			Dim expectedversionno As Integer = 9
			Dim versionno = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
			If Not versionno.Success Then Return versionno.AsServerObjectReplyContext(False)
			Dim tableexists = LocalDatabase.TableExists(TableName, db.Connection)
			' This reply is returned unchanged on failure, because its type already matches the
			' function's return type.
			If Not tableexists.Success Then Return tableexists
			' A rebuild happens when the version differs or when the table is missing, even if the
			' version matches.
			If versionno.ReplyObject <> expectedversionno OrElse Not tableexists.ReplyObject Then
				If tableexists.ReplyObject Then
					' The drop runs only when the table exists, so the create statements below
					' always run against a table that is absent.
					Dim dropres = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", db.Connection)
					If Not dropres.Success Then
						retval.Success = False
						retval.ErrorContext = dropres.ErrorContext 'NOTLOGGED
						Return retval
					End If
				End If
				' The statements run in list order and stop at the first failure, which can leave
				' only some of them applied.
				Dim createtable As List(Of String) = ProspectusItemModel.GetCreateSQLite(UseMasterDatabase)
				For Each sql In createtable
					Dim createres = LocalDatabase.ExecuteLocalSQL(sql, db.Connection)
					If Not createres.Success Then
						retval.Success = False
						retval.ErrorContext = createres.ErrorContext 'NOTLOGGED
						Return retval
					End If
				Next
				' Signals to the caller that the table was just created rather than found valid.
				retval.ReplyObject = False
			End If
		End Using
		Return retval
	End Function
	''' <summary>
	''' Maps one row of the LookupSQL result, so the column names must match its aliases, such as
	''' AdditionalInfoFormDsc. Columns read through ReadSQLiteNullable can be null. The other
	''' columns, for example ServiceType, VATCode and Title, are converted directly, so a null value
	''' there makes the conversion throw.
	''' </summary>
	Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKProspectusItemModel
		Return New LKProspectusItemModel() With {
			.ProspectusItem=Guid.Parse(sdr("ProspectusItem")),
			.Prospectus=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Prospectus"),"Guid"),
			.VenueID=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VenueID"),"Guid"),
			.ServiceType=Guid.Parse(sdr("ServiceType")),
			.HireAvailable=CBool(sdr("HireAvailable")),
			.AdditionalInformationForm=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"),"Guid"),
			.HireInformationForm=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("HireInformationForm"),"Guid"),
			.RequestCurrentLevel=CBool(sdr("RequestCurrentLevel")),
			.AgeFrom=CByte(sdr("AgeFrom")),
			.AgeTo=CByte(sdr("AgeTo")),
			.FromSchoolYear=CInt(sdr("FromSchoolYear")),
			.ToSchoolYear=CInt(sdr("ToSchoolYear")),
			.TeacherID=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"),"Guid"),
			.Activity=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Activity"),"Guid"),
			.ResourceGroup=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceGroup"),"Guid"),
			.ActivityRate1=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate1"),"Guid"),
			.ActivityRate2=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate2"),"Guid"),
			.ActivityRate3=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate3"),"Guid"),
			.ActivityRate4=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate4"),"Guid"),
			.VATCode=Guid.Parse(sdr("VATCode")),
			.Frequency=CByte(sdr("Frequency")),
			.MinimumFrequencyUnit=CInt(sdr("MinimumFrequencyUnit")),
			.MaximumFrequencyUnit=CInt(sdr("MaximumFrequencyUnit")),
			.ActivityPlan=CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"),"Guid"),
			.TeacherApprovalRequired=CBool(sdr("TeacherApprovalRequired")),
			.LinkedToTerms=CBool(sdr("LinkedToTerms")),
			.Term1Sessions=CInt(sdr("Term1Sessions")),
			.Term2Sessions=CInt(sdr("Term2Sessions")),
			.Term3Sessions=CInt(sdr("Term3Sessions")),
			.Term4Sessions=CInt(sdr("Term4Sessions")),
			.Term5Sessions=CInt(sdr("Term5Sessions")),
			.Term6Sessions=CInt(sdr("Term6Sessions")),
			.MoreInfoURL=CStr(sdr("MoreInfoURL")),
			.Archive=CBool(sdr("Archive")),
			.ServiceTypeDsc=CStr(sdr("ServiceTypeDsc")),
			.ServiceTypeCategory=CByte(sdr("ServiceTypeCategory")),
			.ProspectusItemLanguage=Guid.Parse(sdr("ProspectusItemLanguage")),
			.Language=Guid.Parse(sdr("Language")),
			.Title=CStr(sdr("Title")),
			.DescriptionDetail=CStr(sdr("DescriptionDetail")),
			.FirstName=CoreFunctions.ReadSQLiteNullable(Of String)(sdr("FirstName"),"String"),
			.LastName=CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LastName"),"String"),
			.AdditionalInfoFormDsc=CoreFunctions.ReadSQLiteNullable(Of String)(sdr("AdditionalInfoFormDsc"),"String"),
			.HireInfoFormDsc=CoreFunctions.ReadSQLiteNullable(Of String)(sdr("HireInfoFormDsc"),"String"),
			.ActivityPlanDsc=CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ActivityPlanDsc"),"String")
		}
	End Function
	''' <summary>
	''' The inner joins drop any item that has no matching service type or language row. An item
	''' with several language rows comes back once per language. The left joins keep items that have
	''' no teacher, form or activity plan; those columns then come back null, which fits the
	''' nullable reads in ReadLookup. tblTortenixForm is joined twice, under aliases A and I, so
	''' that the two form references each get their own description.
	''' </summary>
	Public Function LookupSQL(
 ) As String
		' The query names tblProspectusItem. UseMasterDatabase is passed along, so
		' TransformLookupSQL receives the flag that also chose the table name in
		' ValidateLocalTable.
		Return TransformLookupSQL("select
			tblProspectusItem.ProspectusItem,
			tblProspectusItem.Prospectus,
			tblProspectusItem.VenueID,
			tblProspectusItem.ServiceType,
			tblProspectusItem.HireAvailable,
			tblProspectusItem.AdditionalInformationForm,
			tblProspectusItem.HireInformationForm,
			tblProspectusItem.RequestCurrentLevel,
			tblProspectusItem.AgeFrom,
			tblProspectusItem.AgeTo,
			tblProspectusItem.FromSchoolYear,
			tblProspectusItem.ToSchoolYear,
			tblProspectusItem.TeacherID,
			tblProspectusItem.Activity,
			tblProspectusItem.ResourceGroup,
			tblProspectusItem.ActivityRate1,
			tblProspectusItem.ActivityRate2,
			tblProspectusItem.ActivityRate3,
			tblProspectusItem.ActivityRate4,
			tblProspectusItem.VATCode,
			tblProspectusItem.Frequency,
			tblProspectusItem.MinimumFrequencyUnit,
			tblProspectusItem.MaximumFrequencyUnit,
			tblProspectusItem.ActivityPlan,
			tblProspectusItem.TeacherApprovalRequired,
			tblProspectusItem.LinkedToTerms,
			tblProspectusItem.Term1Sessions,
			tblProspectusItem.Term2Sessions,
			tblProspectusItem.Term3Sessions,
			tblProspectusItem.Term4Sessions,
			tblProspectusItem.Term5Sessions,
			tblProspectusItem.Term6Sessions,
			tblProspectusItem.MoreInfoURL,
			tblProspectusItem.Archive,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			tblProspectusItemLanguage.ProspectusItemLanguage,
			tblProspectusItemLanguage.Language,
			tblProspectusItemLanguage.Title,
			tblProspectusItemLanguage.DescriptionDetail,
			tblContact.FirstName,
			tblContact.LastName,
			a.TortenixFormDsc as AdditionalInfoFormDsc,
			i.TortenixFormDsc as HireInfoFormDsc,
			ActivityPlanDsc
			from tblProspectusItem
			inner join tblServiceType on tblServiceType.ServiceType=tblProspectusItem.ServiceType
			inner join tblProspectusItemLanguage on tblProspectusItemLanguage.ProspectusItem=tblProspectusItem.ProspectusItem
			left join tblContact on ContactID=TeacherID
			left join tblTortenixForm A on A.TortenixForm=AdditionalInformationForm
			left join tblTortenixForm I on I.TortenixForm=HireInformationForm
			left join tblActivityPlan on tblActivityPlan.ActivityPlan=tblProspectusItem.ActivityPlan
		", UseMasterDatabase)
	End Function
	Public Async Function SelectByResourcePurchaseServiceTypeAsync(LanguageCode As String, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectByResourcePurchaseServiceTypeModel))
		' A null LanguageCode is sent as an empty value. The code is escaped so that characters
		' such as & cannot break the query string.
		Dim querystring As String = $"LanguageCode={Uri.EscapeDataString(If(LanguageCode, ""))}&AcademicYear={AcademicYear}"
		Return Await GetModelListAsync(Of ProspectusItem_SelectByResourcePurchaseServiceTypeModel)("ProspectusItem/SelectByResourcePurchaseServiceType", querystring).ConfigureAwait(False)
	End Function
	''' <summary>
	''' Booleans are written into the query string as True or False. For paging, the second page of
	''' 10000 items would use Offset=10000 with Take=10000.
	''' </summary>
	Public Async Function GetProspectusItemModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ProspectusItemModel))
		Dim querystring As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of ProspectusItemModel)("ProspectusItem/GetProspectusItemModelList", querystring).ConfigureAwait(False)
	End Function
	''' <summary>
	''' The dependants mask is sent as a plain decimal integer, and the single-item call uses the
	''' bare ProspectusItem route.
	''' </summary>
	Public Async Function GetProspectusItemModelAsync(ProspectusItem As Guid, ProspectusItemDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ProspectusItemModel))
		Dim querystring As String = $"ProspectusItem={ProspectusItem}&ProspectusItemDependantsMask={ProspectusItemDependantsMask}"
		Return Await GetModelAsync(Of ProspectusItemModel)("ProspectusItem", querystring).ConfigureAwait(False)
	End Function
End Class
