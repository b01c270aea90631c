' Keeps a local SQLite table of exam session applicants at an expected schema version, reads rows
' of a joined lookup query into lookup models, and fetches applicant lists from API endpoints.
' ValidateLocalTable checks the table's recorded version and existence and rebuilds it from the
' model's create statements when either is off. LookupSQL produces the query whose columns
' ReadLookup reads by name, so the two must change together. The constructors set base-class
' flags, and UseMasterDatabase is what ValidateLocalTable and LookupSQL read here.
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy.TortenixAPI
Imports Tortenix.Xperios.Models
Imports System.Data.Common
Imports System.Net.Http
Imports System.Web

Partial Public Class ExamSessionApplicantProxy
	Inherits Tortenix.Xperios.DataProxy.TortenixBaseProxy



#Region "Constructors"

	''' <summary>
	''' Leaves every base-class flag and the API key at whatever the base constructor sets.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Here UseUnauthorisedAPIService defaults to True, while the Boolean-only overload defaults it
	''' to False, so the overload chosen changes that flag when the argument is omitted.
	''' </summary>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' A call such as New(True) binds here rather than to the key overload, and no APIKey is set.
	''' </summary>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

#End Region

#Region "Functions"

	''' <summary>
	''' Gives True when the table was already current, False when it was dropped and/or created in
	''' this call, and Success = False with the failing step's error context otherwise.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim _rp As New ServerObjectReplyContext(Of Boolean)
		_rp.ReplyObject = True
		Dim _table As String = "tblExamSessionApplicant"
		' With the master flag set, the table checked and rebuilt is
		' "tblExamSessionApplicantMaster".
		If Me.UseMasterDatabase Then _table += "Master"

		Using db As New DatabaseConnection

			' Any local table whose recorded version differs from this value is dropped and
			' recreated on the next check, so it must move in step with the create statements.
			Const iVersion As Integer = 6

			'check table version
			Dim resp As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(_table, db.Connection)
			' A failed version read ends the check before existence is tested or any SQL runs.
			If Not resp.Success Then
				Return resp.AsServerObjectReplyContext(False)
			End If

			Dim objectExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(_table, db.Connection)
			If Not objectExists.Success Then Return objectExists

			' Rebuild when the recorded version differs or the table is missing; for example, a
			' recorded version of 5 on an existing table leads to drop then create.
			If resp.ReplyObject <> iVersion OrElse Not objectExists.ReplyObject Then
				' The drop runs only for an existing table, so a missing table goes straight to
				' the create statements.
				If objectExists.ReplyObject Then

					'drop table
					Dim srtable = LocalDatabase.ExecuteLocalSQL("Drop table " & _table & "", db.Connection)
					If Not srtable.Success Then
						_rp.Success = False
						_rp.ErrorContext = srtable.ErrorContext

						' If the drop fails, the prepared reply goes back with the drop's error and
						' no create statements run.
						Return _rp
					End If

				End If


				'create table
				Dim cSQL As List(Of String) = ExamSessionApplicantModel.GetCreateSQLite(Me.UseMasterDatabase)

				' Statements run in list order and the first failure returns at once; statements
				' already executed are not undone here.
				For Each s In cSQL
					Dim srcreate = LocalDatabase.ExecuteLocalSQL(s, db.Connection)
					If Not srcreate.Success Then
						_rp.Success = False
						_rp.ErrorContext = srcreate.ErrorContext
						Return _rp
					End If
				Next

				' False tells the caller the table was rebuilt in this call rather than found
				' current.
				_rp.ReplyObject = False

			End If

		End Using

		Return _rp

	End Function

	''' <summary>
	''' Columns are read by name, so every name here must appear in LookupSQL's select list.
	''' Guid.Parse is used for columns treated as required and throws on a null or malformed value,
	''' while ReadSQLiteNullable handles the optional Guid and date columns.
	''' </summary>
	Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKExamSessionApplicantModel
		Dim _rp = New LKExamSessionApplicantModel
		With _rp
			.ExamSessionApplicant = Guid.Parse(sdr("ExamSessionApplicant"))
			.ExamSession = Guid.Parse(sdr("ExamSession"))
			.PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid")
			.Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid")
			.Booker = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid")
			.InvoiceTransID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("InvoiceTransID"), "Guid")
			' Plain assignments take the reader's Object value and depend on Visual Basic
			' converting it to each property's type.
			.Status = sdr("Status")
			.ApplicationDateTime = sdr("ApplicationDateTime")
			.ApplicationRef = sdr("ApplicationRef")
			.DiscountCodeID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("DiscountCodeID"), "Guid")
			.Bursary1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
			.Bursary2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
			.Bursary1Amt = sdr("Bursary1Amt")
			.Bursary2Amt = sdr("Bursary2Amt")
			.InterestSource = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("InterestSource"), "Guid")
			.AdditionalInformationXML = sdr("AdditionalInformationXML")
			.AdditionalInformationForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
			.LeaveRequestDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("LeaveRequestDate"), "DateTime")
			.LeaveRequestInfo = sdr("LeaveRequestInfo")
			.LeaveReason = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid")
			.LeaveReasonInfo = sdr("LeaveReasonInfo")
			.FinishDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("FinishDate"), "DateTime")
			.ChangeRequestDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ChangeRequestDate"), "DateTime")
			.ChangeRequestInfo = sdr("ChangeRequestInfo")
			.ExamTime = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ExamTime"), "DateTime")
			.ExamCentre = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ExamCentre"), "Guid")
			.UnavailableDates = sdr("UnavailableDates")
			.TeacherGivenPermission = sdr("TeacherGivenPermission")
			.ApplicantsTeacherName = sdr("ApplicantsTeacherName")
			.ApplicantsTeacherEmail = sdr("ApplicantsTeacherEmail")
			.PrerequisiteResult = sdr("PrerequisiteResult")
			.PrerequisiteDate = sdr("PrerequisiteDate")
			.Subject = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid")
			.Notes = sdr("Notes")
			.ExamSessionGrade = Guid.Parse(sdr("ExamSessionGrade"))
			.AccompanistRequired = sdr("AccompanistRequired")
			.AccompanistCost = sdr("AccompanistCost")
			.CertificateRequired = sdr("CertificateRequired")
			.CertificateCost = sdr("CertificateCost")
			.Tags = sdr("Tags")
			.Remission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid")
			.Subsidy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subsidy"), "Guid")
			.DiscountDsc = sdr("DiscountDsc")
			.Discount = sdr("Discount")
			.Narrative = sdr("Narrative")
			.VATCode = Guid.Parse(sdr("VATCode"))
			.ExamSessionDsc = sdr("ExamSessionDsc")
			.ServiceType = Guid.Parse(sdr("ServiceType"))
			.ServiceTypeDsc = sdr("ServiceTypeDsc")
			.ServiceTypeCategory = sdr("ServiceTypeCategory")
			.AcademicYear = Guid.Parse(sdr("AcademicYear"))
			.FirstName = sdr("FirstName")
			.LastName = sdr("LastName")
			.BlockAllCommunication = sdr("BlockAllCommunication")
			' These two come from the left-joined invoice table; LookupSQL wraps them in ifnull,
			' so an applicant with no invoice reads 0 instead of null.
			.TransValue = sdr("TransValue")
			.PaidValue = sdr("PaidValue")
		End With
		Return _rp
	End Function

	''' <summary>
	''' The inner joins drop any applicant without a matching session, pupil contact or service
	''' type, so rows with a null PupilID never appear even though ReadLookup treats PupilID as
	''' optional.
	''' </summary>
	Public Function LookupSQL() As String
		Dim sSQL As String = "Select  tblExamSessionApplicant.ExamSessionApplicant,
			tblExamSessionApplicant.ExamSession,
			tblExamSessionApplicant.PupilID,
			tblExamSessionApplicant.Debtor,
			tblExamSessionApplicant.Booker,
			tblExamSessionApplicant.InvoiceTransID,
			tblExamSessionApplicant.Status,
			tblExamSessionApplicant.ApplicationDateTime,
			tblExamSessionApplicant.ApplicationRef,
			tblExamSessionApplicant.DiscountCodeID,
			tblExamSessionApplicant.Bursary1,
			tblExamSessionApplicant.Bursary2,
			tblExamSessionApplicant.Bursary1Amt,
			tblExamSessionApplicant.Bursary2Amt,
			tblExamSessionApplicant.InterestSource,
			tblExamSessionApplicant.AdditionalInformationXML,
			tblExamSessionApplicant.AdditionalInformationForm,
			tblExamSessionApplicant.LeaveRequestDate,
			tblExamSessionApplicant.LeaveRequestInfo,
			tblExamSessionApplicant.LeaveReason,
			tblExamSessionApplicant.LeaveReasonInfo,
			tblExamSessionApplicant.FinishDate,
			tblExamSessionApplicant.ChangeRequestDate,
			tblExamSessionApplicant.ChangeRequestInfo,
			tblExamSessionApplicant.ExamTime,
			tblExamSessionApplicant.ExamCentre,
			tblExamSessionApplicant.UnavailableDates,
			tblExamSessionApplicant.TeacherGivenPermission,
			tblExamSessionApplicant.ApplicantsTeacherName,
			tblExamSessionApplicant.ApplicantsTeacherEmail,
			tblExamSessionApplicant.PrerequisiteResult,
			tblExamSessionApplicant.PrerequisiteDate,
			tblExamSessionApplicant.Subject,
			tblExamSessionApplicant.Notes,
			tblExamSessionApplicant.ExamSessionGrade,
			tblExamSessionApplicant.AccompanistRequired,
			tblExamSessionApplicant.AccompanistCost,
			tblExamSessionApplicant.CertificateRequired,
			tblExamSessionApplicant.CertificateCost,
			tblExamSessionApplicant.Tags,
			tblExamSessionApplicant.Remission,
			tblExamSessionApplicant.Subsidy,
			tblExamSessionApplicant.DiscountDsc,
			tblExamSessionApplicant.Discount,
			tblExamSessionApplicant.Narrative,
			tblExamSessionApplicant.VATCode,
			tblExamSession.ExamSessionDsc,
			tblExamSession.ServiceType,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			tblExamSession.AcademicYear,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			ifnull(TransValue,0) as TransValue,
			ifnull(PaidValue,0) as PaidValue
			From tblExamSessionApplicant
			inner join tblExamSession on tblExamSession.ExamSession=tblExamSessionApplicant.ExamSession
			inner join tblContact PC on PC.ContactID=tblExamSessionApplicant.PupilID
			inner join tblServiceType on tblServiceType.ServiceType=tblExamSession.ServiceType
			left join tblDLInvoice on tblDLInvoice.TransID=tblExamSessionApplicant.InvoiceTransID
		"
		' The text names the non-master tables; it is passed with the master flag to the base
		' class's TransformLookupSQL, and its result is what callers get.
		Return TransformLookupSQL(sSQL, Me.UseMasterDatabase)
	End Function

	Public Async Function SelectByContactAsync(SignedInContactID As Guid, Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicant_SelectByContactModel))
		' Guid interpolation yields only hex digits and hyphens, so the values need no URL
		' encoding.
		Dim qry = $"SignedInContactID={SignedInContactID}&Debtor={Debtor}"
		' The base class's reply is returned unchanged; ConfigureAwait(False) lets the
		' continuation run without the caller's synchronisation context.
		Return Await Me.GetModelListAsync(Of ExamSessionApplicant_SelectByContactModel)("ExamSessionApplicant/SelectByContact", qry).ConfigureAwait(False)
	End Function

	Public Async Function GetExamSessionApplicantModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Tortenix.Xperios.Models.ExamSessionApplicantModel))
		' Same pattern as SelectByContactAsync, with the debtor as the only query value.
		Dim qry = $"Debtor={Debtor}"
		Return Await Me.GetModelListAsync(Of Tortenix.Xperios.Models.ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantModelListByDebtor", qry).ConfigureAwait(False)
	End Function

#End Region


End Class
