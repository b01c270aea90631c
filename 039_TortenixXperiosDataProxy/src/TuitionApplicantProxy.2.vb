' Builds the query text that lists tuition applicants with their pupil, venue, teacher, rate,
' plan, subsidy and remission details, and offers async calls that fetch applicant data. Two calls
' send a pair of Guids as URL arguments to named server endpoints through GetModelListAsync. The
' other three build a filter from Guid values and hand it to TuitionApplicantLookupAsync.
' UseMasterDatabase is the shared state: it is passed to TransformLookupSQL and picks the table
' name that prefixes each lookup filter, and it is read afresh on every call.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class TuitionApplicantProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' The three inner joins drop any applicant whose venue contact, service type or activity has
	''' no matching row, while every other join is a left join and so leaves missing columns null.
	''' When no tblPupil row matches, FirstName, LastName and DOB fall back to the applicant's own
	''' Pupil fields. When one does match, the names come from the pupil contact and DOB from
	''' tblPupil. Teacher names are empty text when TeacherID is null. Because VenueContactID is
	''' matched against both tblCentre and tblSchool, Area takes the centre's area, or the school's
	''' area when the centre gives null. RequestedArea is built the same way.
	''' </summary>
	Public Function LookupSQL() As String
		' Each non-'Z' transfer or progression row joined as FTA or PTA gives its own result row,
		' so an applicant with two such rows is returned twice.
		Return TransformLookupSQL("select
			tblTuitionApplicant.TuitionApplicant,
			tblTuitionApplicant.PupilID,
			tblTuitionApplicant.Booker,
			tblTuitionApplicant.ServiceType,
			tblTuitionApplicant.VenueContactID,
			tblTuitionApplicant.Debtor,
			tblTuitionApplicant.ActivityPlan,
			tblTuitionApplicant.ApplicationDateTime,
			tblTuitionApplicant.ApplicationRef,
			tblTuitionApplicant.Status,
			tblTuitionApplicant.InterestSource,
			tblTuitionApplicant.StartDate,
			tblTuitionApplicant.Notes,
			tblTuitionApplicant.HireRequired,
			tblTuitionApplicant.HireID,
			tblTuitionApplicant.CurrentLevel,
			tblTuitionApplicant.Activity,
			tblTuitionApplicant.TeacherID,
			tblTuitionApplicant.Subject,
			tblTuitionApplicant.ActivityRate,
			tblTuitionApplicant.Bursary1,
			tblTuitionApplicant.Bursary1Amt,
			tblTuitionApplicant.Bursary2,
			tblTuitionApplicant.Bursary2Amt,
			tblTuitionApplicant.Remission,
			tblTuitionApplicant.Subsidy,
			tblTuitionApplicant.DiscountDsc,
			tblTuitionApplicant.Discount,
			tblTuitionApplicant.Narrative,
			tblTuitionApplicant.FinishDate,
			tblTuitionApplicant.LeaveRequestNotificationDate,
			tblTuitionApplicant.LeaveRequestDate,
			tblTuitionApplicant.LeaveRequestInfo,
			tblTuitionApplicant.LeaveReasonInfo,
			tblTuitionApplicant.LeaveReason,
			tblTuitionApplicant.Tags,
			tblTuitionApplicant.OfferDate,
			tblTuitionApplicant.ActivityPlanType,
			tblTuitionApplicant.ChangeRequestDate,
			tblTuitionApplicant.ChangeRequestInfo,
			FTA.TuitionApplicant TransferedTo,
			tblTuitionApplicant.TransferedFrom,
			tblTuitionApplicant.AcademicYear,
			tblTuitionApplicant.AcceptedDate,
			PTA.TuitionApplicant ProgressedTo,
			tblTuitionApplicant.ProgressedFrom,
			tblTuitionApplicant.ProgressedNotification,
			tblTuitionApplicant.Term1InvoiceLineID,
			tblTuitionApplicant.Term2InvoiceLineID,
			tblTuitionApplicant.Term3InvoiceLineID,
			tblTuitionApplicant.Term4InvoiceLineID,
			tblTuitionApplicant.Term5InvoiceLineID,
			tblTuitionApplicant.Term6InvoiceLineID,
			tblTuitionApplicant.PupilSchoolClass,
			tblTuitionApplicant.Gender,
			tblTuitionApplicant.PupilSchoolYear,
			tblTuitionApplicant.PupilDOB,
			tblTuitionApplicant.VATCode,
			tblRemission.RemissionDsc,
			tblRemission.RemissionType,
			tblRemission.RemissionValue,
			tblSubsidy.SubsidyDsc,
			tblSubsidy.SubsidyType,
			tblSubsidy.SubsidyValue,
			tblActivityPlan.ActivityPlanDsc,
			case
			when tblPupil.PupilID is Null then tblTuitionApplicant.PupilFirstName
			else PC.FirstName
			end as FirstName,
			case when tblPupil.PupilID is Null
			then tblTuitionApplicant.PupilLastName
			else PC.LastName
			end as LastName,
			PC.BlockAllCommunication,
			VC.ContactName as VenueContactName,
			tblServiceType.ServiceTypeCategory,
			case when tblPupil.PupilID is Null
			then tblTuitionApplicant.PupilDOB
			else tblPupil.DOB
			end as DOB,
			tblPupil.SchoolYearOffset,
			case when tblTuitionApplicant.TeacherID is Null
			then ''
			else TC.FirstName
			end as TeacherFirstName,
			case when tblTuitionApplicant.TeacherID is Null
			then ''
			else TC.LastName
			end as TeacherLastName,
			tblActivityRate.ActivityRateDsc,
			tblActivityRate.Duration PupilDuration,
			tblActivityRate.ContactTimeEquiv,
			tblActivityRate.BandTimeEquivType,
			tblActivityRate.ContactTimeBand1Pupils,
			tblActivityRate.ContactTimeBand1Duration,
			tblActivityRate.ContactTimeBand2Duration,
			tblActivity.ActivityDsc,
			COALESCE(tblCentre.Area, tblSchool.Area) as Area,
			COALESCE(tblCentre.Area, tblSchool.Area) as RequestedArea
			from tblTuitionApplicant
			inner join tblContact VC on VC.ContactID = tblTuitionApplicant.VenueContactID
			inner join tblServiceType on tblServiceType.ServiceType=tblTuitionApplicant.ServiceType
			inner join tblActivity on tblActivity.Activity=tblTuitionApplicant.Activity
			left join tblSchool on tblSchool.SchoolID=tblTuitionApplicant.VenueContactID
			left join tblCentre on tblCentre.CentreID=tblTuitionApplicant.VenueContactID
			left join tblPupil on tblPupil.PupilID = tblTuitionApplicant.PupilId
			left join tblContact PC on PC.ContactID = tblTuitionApplicant.PupilId
			left join tblContact TC on TC.ContactID = tblTuitionApplicant.TeacherID
			left join tblActivityPlan on tblActivityPlan.ActivityPlan=tblTuitionApplicant.ActivityPlan
			left join tblActivityRate on tblActivityRate.ActivityRate=tblTuitionApplicant.ActivityRate
			left join tblSubsidy on tblSubsidy.Subsidy=tblTuitionApplicant.Subsidy
			left join tblRemission on tblRemission.Remission=tblTuitionApplicant.Remission
			left join tblTuitionApplicant FTA on FTA.TransferedFrom=tblTuitionApplicant.TuitionApplicant and FTA.Status <> 'Z'
			left join tblTuitionApplicant PTA on PTA.ProgressedFrom=tblTuitionApplicant.TuitionApplicant and PTA.Status <> 'Z'
		", UseMasterDatabase)
	End Function

	''' <summary>
	''' Sends the applicant and academic year Guids to the TuitionApplicant/DiarisePupil endpoint
	''' and returns the reply context that GetModelListAsync produces, typed to
	''' TuitionApplicant_DiarisePupilModel.
	''' </summary>
	Public Async Function DiarisePupilAsync(ByVal TuitionApplicant As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_DiarisePupilModel))
		' A Guid needs no URL escaping, since its text holds only hex digits and hyphens.
		Dim urlArguments = $"TuitionApplicant={TuitionApplicant}&AcademicYear={AcademicYear}"

		' ConfigureAwait(False) means the rest of this method does not resume on the caller's
		' context.
		Return Await GetModelListAsync(Of TuitionApplicant_DiarisePupilModel)("TuitionApplicant/DiarisePupil", urlArguments).ConfigureAwait(False)
	End Function

#Region "Custom Above"
#End Region

	''' <summary>
	''' Both conditions are joined with And, so a row must match the plan and the year.
	''' String.Format writes each Guid in its default hyphenated form inside single quotes, giving
	''' for example tblTuitionApplicant.ActivityPlan = '&lt;guid&gt;' And
	''' tblTuitionApplicant.AcademicYear = '&lt;guid&gt;'. This method awaits without
	''' ConfigureAwait, unlike the endpoint calls, so it resumes on the caller's context.
	''' </summary>
	Public Async Function TuitionApplicantLookupByActivityPlanAcademicYearAsync(ByVal ActivityPlan As Guid, ByVal AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
		' The name is chosen inside each call, so switching UseMasterDatabase between calls
		' changes the prefix of the next filter.
		Dim tableName = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
		' Filters are qualified with tblTuitionApplicantMaster when UseMasterDatabase is set; the
		' waiting lookups below do the same.
		Return Await TuitionApplicantLookupAsync(String.Format(tableName & ".ActivityPlan = '{0}' And " & tableName & ".AcademicYear = '{1}'", ActivityPlan, AcademicYear))
	End Function

	Public Async Function TuitionApplicantLookupWaitingByVenueContactIDAsync(ByVal VenueContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
		' Only applicants with status W, Q, L or T count as waiting here.
		Dim tableName = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
		' The venue match and the status test are joined with and, so an applicant at this venue
		' with any other status is left out.
		Return Await TuitionApplicantLookupAsync(String.Format(tableName & ".VenueContactID = '{0}' and " & tableName & ".Status in ('W','Q','L','T')", VenueContactID))
	End Function

	''' <summary>
	''' This works like the venue lookup above but matches on TeacherID instead of VenueContactID.
	''' </summary>
	Public Async Function TuitionApplicantLookupWaitingByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
		Dim tableName = If(UseMasterDatabase, "tblTuitionApplicantMaster", "tblTuitionApplicant")
		' This uses the same W, Q, L, T status set as the venue lookup, so the two waiting lookups
		' agree only while both lists stay the same.
		Return Await TuitionApplicantLookupAsync(String.Format(tableName & ".TeacherID = '{0}' and " & tableName & ".Status in ('W','Q','L','T')", TeacherID))
	End Function

	''' <summary>
	''' Asks the TuitionApplicant/SelectInForceTeachersByPupil endpoint for the rows tied to one
	''' pupil in one academic year.
	''' </summary>
	Public Async Function SelectInForceTeachersByPupilAsync(ByVal PupilID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectInForceTeachersByPupilModel))
		' A Guid needs no URL escaping here either.
		Dim urlArguments = $"PupilID={PupilID}&AcademicYear={AcademicYear}"

		' As in DiarisePupilAsync, the call resumes without the caller's context, and the reply
		' context is returned as GetModelListAsync gives it.
		Return Await GetModelListAsync(Of TuitionApplicant_SelectInForceTeachersByPupilModel)("TuitionApplicant/SelectInForceTeachersByPupil", urlArguments).ConfigureAwait(False)
	End Function

End Class
