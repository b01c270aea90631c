' Keeps a local SQLite pupil table at a fixed schema version, turns rows from a pupil-and-contact
' lookup query into LKPupilModel objects, holds SQL text for linking pupils to the contacts who
' pay for them, and asks the server for a pupil's siblings. The UseMasterDatabase flag, set by the
' constructors, is the shared state: it picks the local table name, the create script and how the
' lookup query is transformed. ReadLookup depends on LookupSQL, because every column that
' ReadLookup reads by name has to be in that query's select list. The sibling search goes out over
' HTTP through GetModelListAsync and does not touch the local database.
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class PupilProxy : Inherits TortenixBaseProxy

	Public Sub New()
	End Sub
	''' <summary>
	''' UseUnauthorisedAPIService defaults to True in this overload but to False in the one below,
	''' so the two constructors behave differently when that argument is left out.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster

		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Sets no API key, so APIKey keeps whatever value it has without this constructor.
	''' </summary>
	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub


#Region "Local Database"


	''' <summary>
	''' Returns ReplyObject True when the local table exists and its stored version equals
	''' latestVersion. It returns False after it has dropped the table and built it again, and it
	''' returns a failed reply if the version lookup, the existence check or the drop fails. For
	''' example, a stored version of 3 with the table present leads to a drop, the create commands
	''' and a reply of False.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim m_GetObjectVersionNoResult = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

		' In master mode the name becomes tblPupilMaster, and that one name drives the version
		' lookup, the existence check and the drop.
		Dim objectName As String = "tblPupil"
		If UseMasterDatabase Then
			objectName &= "Master"
		End If

		' Every step runs on this one connection, and the Using block disposes it on every return
		' path, including the early failure returns.
		Using ldc = New DatabaseConnection()
			' Only equality counts, so a stored version that is higher or lower both lead to a
			' rebuild. A schema change in GetCreateSQLite that keeps this number at 4 will not
			' rebuild tables that already exist.
			Dim latestVersion As Integer = 4
			Dim m_GetLocalObjectVersionNoResult = LocalDatabase.GetLocalObjectVersionNo(objectName, ldc.Connection)
			If Not m_GetLocalObjectVersionNoResult.Success Then
				' Turns the version-lookup failure into a Boolean reply whose ReplyObject is
				' False, so the error context reaches the caller.
				m_GetObjectVersionNoResult = m_GetLocalObjectVersionNoResult.AsServerObjectReplyContext(False)
				Return m_GetObjectVersionNoResult
			End If
			Dim m_TableExistsResult = LocalDatabase.TableExists(objectName, ldc.Connection)
			If Not m_TableExistsResult.Success Then
				' Goes back unchanged, because it already has the Boolean reply type this function
				' returns.
				Return m_TableExistsResult
			End If
			' A rebuild happens when the version differs or the table is missing. A missing table
			' with a matching version still gets built.
			If m_GetLocalObjectVersionNoResult.ReplyObject <> latestVersion OrElse Not m_TableExistsResult.ReplyObject _
			Then
				If m_TableExistsResult.ReplyObject Then
					' The drop runs only when the table exists, so a fresh build never runs Drop
					' against a table that isn't there. The name is put together only from the
					' fixed strings above.
					Dim m_CleanTableResult = LocalDatabase.ExecuteLocalSQL("Drop table " & objectName & "", ldc.Connection)
					If Not m_CleanTableResult.Success Then
						m_GetObjectVersionNoResult.Success = False
						m_GetObjectVersionNoResult.ErrorContext = m_CleanTableResult.ErrorContext
						Return m_GetObjectVersionNoResult
					End If
				End If
				' The create commands come from the model for the same master flag and run in list
				' order on the same connection.
				Dim commands As List(Of String) = Models.PupilModel.GetCreateSQLite(UseMasterDatabase)
				For Each cmd As String In commands
					LocalDatabase.ExecuteLocalSQL(cmd, ldc.Connection)
				Next
				' False tells the caller that the table was created during this call instead of
				' already being current.
				m_GetObjectVersionNoResult.ReplyObject = False
			End If
		End Using

		Return m_GetObjectVersionNoResult
	End Function

	''' <summary>
	''' Reads the reader's current row, so the caller must have advanced it to a row. PupilID must
	''' be a GUID stored as text, or Guid.Parse throws. Columns converted straight with CStr, CInt
	''' or CBool must not be NULL, because those conversions throw on DBNull. Only the columns
	''' passed through ReadSQLiteNullable with a type name may be NULL. CBool maps a stored 0 to
	''' False and any other number to True.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKPupilModel
		Return New LKPupilModel With {
			.PupilID = Guid.Parse(CStr(sdr("PupilID"))),
			.PupilNo = CInt(sdr("PupilNo")),
			.LastName = CStr(sdr("LastName")),
			.DietaryNeeds = CStr(sdr("DietaryNeeds")),
			.MedicalNotes = CStr(sdr("MedicalNotes")),
			.MedicalInformationXML = CStr(sdr("MedicalInformationXML")),
			.UPID = CStr(sdr("UPID")),
			.SEND = CBool(sdr("SEND")),
			.LookedAfterChild = CBool(sdr("LookedAfterChild")),
			.Adult = CBool(sdr("Adult")),
			.DisabilityNote = CStr(sdr("DisabilityNote")),
			.Disability1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability1"), "Guid"),
			.Disability2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability2"), "Guid"),
			.Disability3 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability3"), "Guid"),
			.Disability4 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability4"), "Guid"),
			.Disability5 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability5"), "Guid"),
			.Disability6 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability6"), "Guid"),
			.Disability7 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability7"), "Guid"),
			.Disability8 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Disability8"), "Guid"),
			.SchoolYearOffset = CInt(sdr("SchoolYearOffset")),
			.BeenInCare = CStr(sdr("BeenInCare")),
			.TimeInCare = CStr(sdr("TimeInCare")),
			.YoungCarer = CBool(sdr("YoungCarer")),
			.Contact1ID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Contact1ID"), "Guid"),
			.Contact2ID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Contact2ID"), "Guid"),
			.Contact1RelationshipType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Contact1RelationshipType"), "Guid"),
			.Contact2RelationshipType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Contact2RelationshipType"), "Guid"),
			.EducationEstablishment = CStr(sdr("EducationEstablishment")),
			.ContactShareInfoQuestionDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ContactShareInfoQuestionDate"), "DateTime"),
			.Contact1ShareInfoAllowed = CBool(sdr("Contact1ShareInfoAllowed")),
			.Contact2ShareInfoAllowed = CBool(sdr("Contact2ShareInfoAllowed")),
			.NationalityCode = CStr(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("NationalityCode"), "String")),
			.EthnicGroup = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("EthnicGroup"), "Guid"),
			.DOB = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DOB"), "DateTime"),
			.Gender = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Gender"), "Guid"),
			.FirstName = CStr(sdr("FirstName")),
			.AddressLine1 = CStr(sdr("AddressLine1")),
			.AddressLine2 = CStr(sdr("AddressLine2")),
			.Town = CStr(sdr("Town")),
			.County = CStr(sdr("County")),
			.PostCode = CStr(sdr("PostCode")),
			.CountryCode = CStr(sdr("CountryCode")),
			.Email = CStr(sdr("Email")),
			.Mobile1 = CStr(sdr("Mobile1")),
			.LandLine1 = CStr(sdr("LandLine1")),
			.ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid"),
			.BlockAllCommunication = CBool(sdr("BlockAllCommunication")),
			.Archive = CBool(sdr("Archive")),
			.Contact2IncludeInCorrespondence = CBool(sdr("Contact2IncludeInCorrespondence")),
			.MatureStudent = CBool(sdr("MatureStudent")),
			.Pronouns = CStr(sdr("Pronouns")),
			.GenderSelfIdentify = CStr(sdr("GenderSelfIdentify")),
			.EthnicitySelfIdentify = CStr(sdr("EthnicitySelfIdentify")),
			.FSM = CBool(sdr("FSM")),
			.PupilPremium = CBool(sdr("PupilPremium")),
			.ConsentDate1 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ConsentDate1"), "DateTime"),
			.ConsentDate2 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ConsentDate2"), "DateTime"),
			.ConsentDate3 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ConsentDate3"), "DateTime"),
			.ConsentDate4 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ConsentDate4"), "DateTime"),
			.ConsentDate5 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ConsentDate5"), "DateTime"),
			.ConsentDate6 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ConsentDate6"), "DateTime"),
			.ConsentGiven1 = CBool(sdr("ConsentGiven1")),
			.ConsentGiven2 = CBool(sdr("ConsentGiven2")),
			.ConsentGiven3 = CBool(sdr("ConsentGiven3")),
			.ConsentGiven4 = CBool(sdr("ConsentGiven4")),
			.ConsentGiven5 = CBool(sdr("ConsentGiven5")),
			.ConsentGiven6 = CBool(sdr("ConsentGiven6")),
			.DoctorsName = CStr(sdr("DoctorsName")),
			.DoctorsSurgery = CStr(sdr("DoctorsSurgery")),
			.DoctorsAddress = CStr(sdr("DoctorsAddress")),
			.DoctorsTelNo = CStr(sdr("DoctorsTelNo")),
			.AssistedPurchaseDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("AssistedPurchaseDate"), "DateTime")
		}
	End Function

	''' <summary>
	''' The column names here must match the names ReadLookup reads. The text and the master flag go
	''' to TransformLookupSQL, and its result is what this returns. Because of the inner join on
	''' ContactID=PupilID, a pupil row with no matching tblContact row does not appear at all.
	''' Archive is the only column qualified with its table, so it is read from tblPupil.
	''' </summary>
	Public Function LookupSQL() As String
		Return TransformLookupSQL("select  PupilID," & vbCrLf &
			vbTab & vbTab & vbTab & "PupilNo," & vbCrLf &
			vbTab & vbTab & vbTab & "LastName," & vbCrLf &
			vbTab & vbTab & vbTab & "DietaryNeeds," & vbCrLf &
			vbTab & vbTab & vbTab & "MedicalNotes," & vbCrLf &
			vbTab & vbTab & vbTab & "MedicalInformationXML," & vbCrLf &
			vbTab & vbTab & vbTab & "UPID," & vbCrLf &
			vbTab & vbTab & vbTab & "SEND," & vbCrLf &
			vbTab & vbTab & vbTab & "LookedAfterChild," & vbCrLf &
			vbTab & vbTab & vbTab & "Adult," & vbCrLf &
			vbTab & vbTab & vbTab & "DisabilityNote," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability1," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability2," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability3," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability4," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability5," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability6," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability7," & vbCrLf &
			vbTab & vbTab & vbTab & "Disability8," & vbCrLf &
			vbTab & vbTab & vbTab & "SchoolYearOffset," & vbCrLf &
			vbTab & vbTab & vbTab & "BeenInCare," & vbCrLf &
			vbTab & vbTab & vbTab & "TimeInCare," & vbCrLf &
			vbTab & vbTab & vbTab & "YoungCarer," & vbCrLf &
			vbTab & vbTab & vbTab & "Contact1ID," & vbCrLf &
			vbTab & vbTab & vbTab & "Contact2ID," & vbCrLf &
			vbTab & vbTab & vbTab & "Contact1RelationshipType," & vbCrLf &
			vbTab & vbTab & vbTab & "Contact2RelationshipType," & vbCrLf &
			vbTab & vbTab & vbTab & "EducationEstablishment," & vbCrLf &
			vbTab & vbTab & vbTab & "ContactShareInfoQuestionDate," & vbCrLf &
			vbTab & vbTab & vbTab & "Contact1ShareInfoAllowed," & vbCrLf &
			vbTab & vbTab & vbTab & "Contact2ShareInfoAllowed," & vbCrLf &
			vbTab & vbTab & vbTab & "NationalityCode," & vbCrLf &
			vbTab & vbTab & vbTab & "EthnicGroup," & vbCrLf &
			vbTab & vbTab & vbTab & "DOB," & vbCrLf &
			vbTab & vbTab & vbTab & "Gender," & vbCrLf &
			vbTab & vbTab & vbTab & "FirstName," & vbCrLf &
			vbTab & vbTab & vbTab & "AddressLine1," & vbCrLf &
			vbTab & vbTab & vbTab & "AddressLine2," & vbCrLf &
			vbTab & vbTab & vbTab & "Town," & vbCrLf &
			vbTab & vbTab & vbTab & "County," & vbCrLf &
			vbTab & vbTab & vbTab & "PostCode," & vbCrLf &
			vbTab & vbTab & vbTab & "CountryCode," & vbCrLf &
			vbTab & vbTab & vbTab & "Email," & vbCrLf &
			vbTab & vbTab & vbTab & "Mobile1," & vbCrLf &
			vbTab & vbTab & vbTab & "LandLine1," & vbCrLf &
			vbTab & vbTab & vbTab & "ZendevioContactID," & vbCrLf &
			vbTab & vbTab & vbTab & "BlockAllCommunication," & vbCrLf &
			vbTab & vbTab & vbTab & "tblPupil.Archive," & vbCrLf &
			vbTab & vbTab & vbTab & "Contact2IncludeInCorrespondence," & vbCrLf &
			vbTab & vbTab & vbTab & "MatureStudent," & vbCrLf &
			vbTab & vbTab & vbTab & "Pronouns," & vbCrLf &
			vbTab & vbTab & vbTab & "GenderSelfIdentify," & vbCrLf &
			vbTab & vbTab & vbTab & "EthnicitySelfIdentify," & vbCrLf &
			vbTab & vbTab & vbTab & "FSM," & vbCrLf &
			vbTab & vbTab & vbTab & "PupilPremium," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentDate1," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentDate2," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentDate3," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentDate4," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentDate5," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentDate6," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentGiven1," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentGiven2," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentGiven3," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentGiven4," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentGiven5," & vbCrLf &
			vbTab & vbTab & vbTab & "ConsentGiven6," & vbCrLf &
			vbTab & vbTab & vbTab & "DoctorsName," & vbCrLf &
			vbTab & vbTab & vbTab & "DoctorsSurgery," & vbCrLf &
			vbTab & vbTab & vbTab & "DoctorsAddress," & vbCrLf &
			vbTab & vbTab & vbTab & "DoctorsTelNo," & vbCrLf &
			vbTab & vbTab & vbTab & "AssistedPurchaseDate" & vbCrLf &
			vbTab & vbTab & vbTab & "from tblPupil" & vbCrLf &
			vbTab & vbTab & vbTab & "inner join tblContact on ContactID=PupilID" & vbCrLf &
			vbTab & vbTab, UseMasterDatabase)
	End Function


	''' <summary>
	''' Finds every contact who is recorded as debtor for the pupil in any of the seven
	''' enrolment-type tables, or who is the pupil's Contact1 or Contact2. UNION removes duplicates,
	''' so a Contact1 who is also a group debtor comes back once. The pupil is excluded even when
	''' listed as their own debtor. The left join keeps contacts that have no tblDebtor row.
	''' </summary>
	Private Const sql_SelectPotentialPayers As String =
		"Select ContactID,Individual,Title,FirstName,LastName,ContactName,ContactCategory,Email " & vbTab &
		"from tblContact " & vbTab &
		"inner Join (" & vbTab & vbTab &
		"Select Distinct Debtor from tblTuitionApplicant where PupilID=@PupilID " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct Debtor from tblGroupMember where PupilID=@PupilID " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct Debtor from tblHire where PupilID=@PupilID" & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct Debtor from tblAuditionApplicant where PupilID=@PupilID " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct Debtor from tblEventDelegate where PupilID=@PupilID " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct Debtor from tblStudyMember where PupilID=@PupilID " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct Debtor from tblExamSessionApplicant where PupilID=@PupilID " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Contact1ID from tblPupil where PupilID=@PupilID and Contact1ID is not null " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Contact2ID from tblPupil where PupilID=@PupilID and Contact2ID is not null) a on a.Debtor=ContactID and ContactID<>@PupilID   left join tblDebtor on tblDebtor.Debtor=tblContact.ContactID"

	Private Const sql_SelectPotentialPupils As String =
		"Select ContactID,Individual,Title,FirstName,LastName,ContactName,ContactCategory " & vbTab &
		"from tblContact " & vbTab &
		"inner Join (" & vbTab & vbTab &
		"Select Distinct PupilID from tblTuitionApplicant where Debtor=@Debtor " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct PupilID from tblGroupMember where Debtor=@Debtor " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct PupilID from tblHire where Debtor=@Debtor " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct PupilID from tblAuditionApplicant where Debtor=@Debtor " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct PupilID from tblEventDelegate where Debtor=@Debtor " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct PupilID from tblStudyMember where Debtor=@Debtor " & vbTab & vbTab &
		"union " & vbTab & vbTab &
		"Select Distinct PupilID from tblExamSessionApplicant where Debtor=@Debtor ) a on a.PupilID=ContactID and ContactID<>@Debtor   left join tblPupil on tblPupil.PupilID=tblContact.ContactID"

	Private Const sql_FindSiblingsAcrossAll As String =
		"Select ContactID,FirstName,LastName,DOB     from tblContact     inner Join          (         " &
		"Select Distinct PupilID from tblTuitionApplicant where Debtor=@Debtor and StartDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		"union          " &
		"Select Distinct PupilID from tblGroupMember where Debtor=@Debtor and StartDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		"union          " &
		"Select Distinct PupilID from tblHire where Debtor=@Debtor and AcceptedDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		") a on a.PupilID=ContactID " & vbTab & "left join tblPupil on tblPupil.PupilID=tblContact.ContactID " & vbTab & "order by DOB "
	''' <summary>
	''' Same date rules and ordering as the query above, limited to tuition and group membership, so
	''' hires do not count.
	''' </summary>
	Private Const sql_FindSiblingsAcrossGroupsAndTuition As String =
		"Select ContactID,FirstName,LastName,DOB     from tblContact     inner Join          (         " &
		"Select Distinct PupilID from tblTuitionApplicant where Debtor=@Debtor and StartDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		"union          " &
		"Select Distinct PupilID from tblGroupMember where Debtor=@Debtor and StartDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		") a on a.PupilID=ContactID " & vbTab & "left join tblPupil on tblPupil.PupilID=tblContact.ContactID " & vbTab & "order by DOB "
	''' <summary>
	''' Same rules, with only group membership counting as a link to the debtor.
	''' </summary>
	Private Const sql_FindSiblingsAcrossGroups As String =
		"Select ContactID,FirstName,LastName,DOB     from tblContact     inner Join          (         " &
		"Select Distinct PupilID from tblGroupMember where Debtor=@Debtor and StartDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		") a on a.PupilID=ContactID " & vbTab & "left join tblPupil on tblPupil.PupilID=tblContact.ContactID " & vbTab & "order by DOB "
	''' <summary>
	''' Same rules, with only tuition applications counting as a link to the debtor.
	''' </summary>
	Private Const sql_FindSiblingsAcrossTuition As String =
		"Select ContactID,FirstName,LastName,DOB     from tblContact     inner Join          (         " &
		"Select Distinct PupilID from tblTuitionApplicant where Debtor=@Debtor and StartDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		") a on a.PupilID=ContactID " & vbTab & "left join tblPupil on tblPupil.PupilID=tblContact.ContactID " & vbTab & "order by DOB "
	''' <summary>
	''' Same rules, with only hires counting and AcceptedDate standing in for the start date.
	''' </summary>
	Private Const sql_FindSiblingsAcrossResources As String =
		"Select ContactID,FirstName,LastName,DOB     from tblContact     inner Join          (         " &
		"Select Distinct PupilID as PupilID from tblHire where Debtor=@Debtor and AcceptedDate<=@StartDate and (FinishDate is Null or FinishDate> @StartDate)         " &
		") a on a.PupilID=ContactID " & vbTab & "left join tblPupil on tblPupil.PupilID=tblContact.ContactID " & vbTab & "order by DOB "
	''' <summary>
	''' Sends the request to the server's Pupil/FindSiblingsAcrossAll endpoint instead of running
	''' the local sibling SQL, and returns the list reply as received.
	''' </summary>
	Public Async Function FindSiblingsAcrossAllAsync(ByVal PupilID As Guid, ByVal Debtor As Guid, ByVal StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossAllModel))
		' The values go into the query string without escaping. The GUIDs use their default
		' hyphenated form, and StartDate becomes UTC with milliseconds and a Z suffix, so a Date
		' whose Kind is Unspecified is treated as local time before conversion.
		Dim strParams As String = $"PupilID={PupilID}&Debtor={Debtor}&StartDate={StartDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}"

		' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
		' synchronisation context.
		Dim o_Result = Await GetModelListAsync(Of Pupil_FindSiblingsAcrossAllModel)("Pupil/FindSiblingsAcrossAll", strParams).ConfigureAwait(False)

		Return o_Result
	End Function
#End Region
End Class
