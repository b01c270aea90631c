' Gives the audition applicant proxy a local SQLite side and a remote side. ValidateLocalTable
' compares the local table's stored version and existence with the current version, and drops and
' recreates the table when either is off. LookupSQL and ReadLookup are a pair: the column names
' the query selects are the names ReadLookup reads into an LKAuditionApplicantModel. The async
' methods build a query string and pass it, with a route, to GetModelListAsync. The constructors
' set the master-database flag that the table name and lookup SQL depend on.
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Public Class AuditionApplicantProxy
	Inherits TortenixBaseProxy

#Region "New"
	Public Sub New()
	End Sub

	''' <summary>
	''' UseUnauthorisedAPIService defaults to True here but to False in the overload without a key,
	''' so the two overloads act differently when the flag is left out.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' No API key is set here.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' On success, ReplyObject True means the table existed at the current version and was left
	''' alone. False means it was dropped if present and then recreated. On failure, Success is
	''' False and ErrorContext holds the step's error.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim ro As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim tn As String = "tblAuditionApplicant"
		' The master variant is a separate table, e.g. "tblAuditionApplicantMaster".
		If UseMasterDatabase Then tn &= "Master"
		Using dbl As New DatabaseConnection
			' Raising this number rebuilds the table on the next call, since any stored version
			' other than it triggers the drop and recreate.
			Const CurrentVersion As Integer = 6
			' If the version lookup fails, that failure is returned as a Boolean reply before the
			' table is touched.
			Dim vrc = LocalDatabase.GetLocalObjectVersionNo(tn, dbl.Connection)
			If vrc.Success = False Then
				ro = vrc.AsServerObjectReplyContext(False)
				Return ro
			End If
			Dim rc As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tn, dbl.Connection)
			If rc.Success = False Then Return rc
			' Stored version 5 with the table present: drop, create, ReplyObject False. Stored
			' version 6 with the table missing: create only.
			If vrc.ReplyObject <> CurrentVersion OrElse rc.ReplyObject = False Then
				If rc.ReplyObject = True Then
					' The drop runs only when the table exists, because a plain DROP TABLE fails
					' in SQLite on a missing table.
					Dim rec = LocalDatabase.ExecuteLocalSQL("Drop table " & tn, dbl.Connection)
					If rec.Success = False Then
						ro.Success = False
						ro.ErrorContext = rec.ErrorContext
						Return ro
					End If
				End If
				' The statements run in order and the first failure returns at once; statements
				' already run stay applied.
				Dim c = AuditionApplicantModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each sql In c
					Dim cec = LocalDatabase.ExecuteLocalSQL(sql, dbl.Connection)
					If cec.Success = False Then
						ro.Success = False
						ro.ErrorContext = cec.ErrorContext
						Return ro
					End If
				Next
				ro.ReplyObject = False
			End If
		End Using
		Return ro
	End Function

#End Region

#Region "Lookups"

	''' <summary>
	''' The reader must be on a row produced by LookupSQL. Columns read with Guid.Parse, CStr,
	''' CDate, CDec or CBool must hold values, because DBNull fails those conversions. Nullable
	''' columns go through ReadSQLiteNullable. Guids are read from their text form.
	''' </summary>
	Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionApplicantModel
		Dim ro As New LKAuditionApplicantModel With {.AuditionApplicant = Guid.Parse(CStr(sdr("AuditionApplicant")))}
		ro.Audition = Guid.Parse(CStr(sdr("Audition")))
		ro.PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid")
		ro.Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid")
		ro.Booker = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid")
		ro.InvoiceTransID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
		ro.Status = CStr(sdr("Status"))
		ro.ApplicationDateTime = CDate(sdr("ApplicationDateTime"))
		ro.ApplicationRef = CStr(sdr("ApplicationRef"))
		ro.DiscountCodeID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("DiscountCodeID"), "Guid")
		ro.Bursary1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
		ro.Bursary2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
		ro.Bursary1Amt = CDec(sdr("Bursary1Amt"))
		ro.Bursary2Amt = CDec(sdr("Bursary2Amt"))
		ro.InterestSource = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("InterestSource"), "Guid")
		ro.AdditionalInformationForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
		ro.LeaveRequestDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LeaveRequestDate"), "DateTime")
		ro.LeaveRequestInfo = CStr(sdr("LeaveRequestInfo"))
		ro.LeaveReason = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
		ro.LeaveReasonInfo = CStr(sdr("LeaveReasonInfo"))
		ro.FinishDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("FinishDate"), "DateTime")
		ro.ChangeRequestDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ChangeRequestDate"), "DateTime")
		ro.ChangeRequestInfo = CStr(sdr("ChangeRequestInfo"))
		ro.Reason = CStr(sdr("Reason"))
		ro.Experience = CStr(sdr("Experience"))
		ro.VATCode = Guid.Parse(CStr(sdr("VATCode")))
		ro.AuditionDsc = CStr(sdr("AuditionDsc"))
		ro.ServiceType = Guid.Parse(CStr(sdr("ServiceType")))
		ro.ServiceTypeDsc = CStr(sdr("ServiceTypeDsc"))
		' CByte fails for values above 255.
		ro.ServiceTypeCategory = CByte(sdr("ServiceTypeCategory"))
		ro.AcademicYear = Guid.Parse(CStr(sdr("AcademicYear")))
		ro.FirstName = CStr(sdr("FirstName"))
		ro.LastName = CStr(sdr("LastName"))
		ro.BlockAllCommunication = CBool(sdr("BlockAllCommunication"))
		' An applicant with no matching invoice still has these columns, because the SQL turns the
		' left join's nulls into 0.
		ro.TransValue = CDec(sdr("TransValue"))
		ro.PaidValue = CDec(sdr("PaidValue"))
		Return ro
	End Function

	Public Function LookupSQL() As String
		' The inner joins drop any applicant whose audition, pupil contact or service type row is
		' absent, so a null PupilID never reaches ReadLookup. The left join keeps applicants
		' without an invoice. The SQL is written with unsuffixed table names and passed to
		' TransformLookupSQL with the master flag.
		Return TransformLookupSQL("Select	AuditionApplicant,
			tblAuditionApplicant.Audition,
			tblAuditionApplicant.PupilID,
			tblAuditionApplicant.Debtor,
			tblAuditionApplicant.Booker,
			tblAuditionApplicant.InvoiceTransID,
			tblAuditionApplicant.Status,
			tblAuditionApplicant.ApplicationDateTime,
			tblAuditionApplicant.ApplicationRef,
			tblAuditionApplicant.DiscountCodeID,
			tblAuditionApplicant.Bursary1,
			tblAuditionApplicant.Bursary2,
			tblAuditionApplicant.Bursary1Amt,
			tblAuditionApplicant.Bursary2Amt,
			tblAuditionApplicant.InterestSource,
			tblAuditionApplicant.AdditionalInformationForm,
			tblAuditionApplicant.LeaveRequestDate,
			tblAuditionApplicant.LeaveRequestInfo,
			tblAuditionApplicant.LeaveReason,
			tblAuditionApplicant.LeaveReasonInfo,
			tblAuditionApplicant.FinishDate,
			tblAuditionApplicant.ChangeRequestDate,
			tblAuditionApplicant.ChangeRequestInfo,
			tblAuditionApplicant.Reason,
			tblAuditionApplicant.Experience,
			tblAuditionApplicant.VATCode,
			tblAudition.AuditionDsc,
			tblAudition.ServiceType,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			tblAudition.AcademicYear,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			ifnull(tblDLInvoice.TransValue,0) as TransValue,
			ifnull(tblDLInvoice.PaidValue,0) as PaidValue
			from	tblAuditionApplicant
			inner join tblAudition on tblAudition.Audition=tblAuditionApplicant.Audition
			inner join tblContact PC on PC.ContactID=tblAuditionApplicant.PupilID
			inner join tblServiceType on tblServiceType.ServiceType=tblAudition.ServiceType
			left join tblDLInvoice on tblDLInvoice.TransID=tblAuditionApplicant.InvoiceTransID
		", UseMasterDatabase)
	End Function

#End Region


#Region "Methods"
	Public Async Function SelectByContactAsync(SignedInContactID As Guid, Debtor As Guid) As Task(Of ServerModelListReplyContext(Of AuditionApplicant_SelectByContactModel))
		' Guids interpolate in their hyphenated hex form, so these values need no URL escaping.
		Dim urlQuery As String = $"SignedInContactID={SignedInContactID}&Debtor={Debtor}"
		' ConfigureAwait(False) lets the continuation run without returning to the caller's
		' synchronization context.
		Return Await GetModelListAsync(Of AuditionApplicant_SelectByContactModel)("AuditionApplicant/SelectByContact", urlQuery).ConfigureAwait(False)
	End Function

	Public Async Function GetAuditionApplicantModelListByBursary2Async(Bursary2 As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
		' The dependants mask is sent as a plain integer.
		Dim urlQuery As String = $"Bursary2={Bursary2}&AuditionApplicantDependantsMask={AuditionApplicantDependantsMask}"
		Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByBursary2", urlQuery).ConfigureAwait(False)
	End Function

	Public Async Function GetAuditionApplicantModelListByDebtorAsync(Debtor As Guid, AuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
		Dim urlQuery As String = $"Debtor={Debtor}&AuditionApplicantDependantsMask={AuditionApplicantDependantsMask}"
		Return Await GetModelListAsync(Of AuditionApplicantModel)("AuditionApplicant/GetAuditionApplicantModelListByDebtor", urlQuery).ConfigureAwait(False)
	End Function

#End Region

End Class
