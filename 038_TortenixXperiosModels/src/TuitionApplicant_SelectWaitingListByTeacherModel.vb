' Holds one flat record that joins applicant, pupil, debtor contact, activity, subject, venue and
' hire fields, each marked DataMember for data contract serialization. It declares only properties
' with initial values and adds no logic to the inherited list base model.
Imports System.Runtime.Serialization

Public Class TuitionApplicant_SelectWaitingListByTeacherModel
	Inherits Core.ListBaseModel

	<DataMember> Public Property Status As String = ""
	<DataMember> Public Property PupilID As System.Nullable(Of System.Guid) = Nothing
	<DataMember> Public Property StartDate As System.Nullable(Of DateTime) = Nothing
	<DataMember> Public Property OfferDate As System.Nullable(Of DateTime) = Nothing
	''' <summary>
	''' Guid.Empty is the only "no value" this non-nullable field can hold, unlike the nullable Guid
	''' fields such as PupilID, which use Nothing.
	''' </summary>
	<DataMember> Public Property ServiceType As System.Guid = System.Guid.Empty
	<DataMember> Public Property CurrentLevel As String = ""
	<DataMember> Public Property ContactName As String = ""
	<DataMember> Public Property VenueID As System.Guid = System.Guid.Empty
	<DataMember> Public Property FirstName As String = ""
	<DataMember> Public Property LastName As String = ""
	<DataMember> Public Property HireRequired As Boolean = False
	<DataMember> Public Property TuitionApplicant As System.Guid = System.Guid.Empty
	''' <summary>
	''' The initializer runs when an instance is constructed, so a new record carries the local time
	''' of its creation rather than an empty date.
	''' </summary>
	<DataMember> Public Property ApplicationDateTime As System.DateTime = DateTime.Now
	<DataMember> Public Property ProspectusItem As System.Nullable(Of System.Guid) = Nothing
	<DataMember> Public Property LeaveRequestDate As System.Nullable(Of DateTime) = Nothing
	<DataMember> Public Property LeaveRequestInfo As String = ""
	<DataMember> Public Property DebtorName As String = ""
	<DataMember> Public Property DebtorLandline As String = ""
	<DataMember> Public Property DebtorMobileNo As String = ""
	<DataMember> Public Property DebtorEmail As String = ""
	<DataMember> Public Property Subject As System.Nullable(Of System.Guid) = Nothing
	<DataMember> Public Property ActivityRate As System.Nullable(Of System.Guid) = Nothing
	<DataMember> Public Property ActivityPlanType As String = ""
	''' <summary>
	''' Unlike most string fields here, which start as "", Title, DescriptionDetail and the Dsc
	''' fields below start as Nothing, so readers must allow for Nothing.
	''' </summary>
	<DataMember> Public Property Title As String = Nothing
	<DataMember> Public Property DescriptionDetail As String = Nothing
	<DataMember> Public Property ActivityDsc As String = ""
	<DataMember> Public Property Activity As System.Guid = System.Guid.Empty
	<DataMember> Public Property Duration As Integer = 0
	<DataMember> Public Property SubjectDsc As String = Nothing
	<DataMember> Public Property RemissionDsc As String = Nothing
	<DataMember> Public Property ActivityRateDsc As String = Nothing
	''' <summary>
	''' Nullable, so Nothing stays distinct from a real year of 0, and the same holds for Age.
	''' </summary>
	<DataMember> Public Property PupilSchoolYear As System.Nullable(Of Integer) = Nothing
	<DataMember> Public Property PupilSchoolYearDsc As String = Nothing
	<DataMember> Public Property Age As System.Nullable(Of Integer) = Nothing
	<DataMember> Public Property HasHire As Integer = 0
	<DataMember> Public Property HireID As System.Nullable(Of Guid) = Nothing
	<DataMember> Public Property RefID As String = Nothing
	<DataMember> Public Property ResourceDsc As String = Nothing
	<DataMember> Public Property ResourceGroupDsc As String = Nothing
	<DataMember> Public Property DebtorStatus As String = ""
	''' <summary>
	''' Both trailing Guid links are nullable and start as Nothing.
	''' </summary>
	<DataMember> Public Property ProgressedFrom As System.Nullable(Of Guid) = Nothing
	<DataMember> Public Property PreviousAcademicYear As System.Nullable(Of Guid) = Nothing
	<DataMember> Public Property ApplicationType As String = ""
End Class
