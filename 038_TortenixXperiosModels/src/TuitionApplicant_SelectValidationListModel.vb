' Carries one applicant row for a validation list: status and dates, pupil and teacher names,
' debtor contacts, subject and activity descriptions, age and school year. Defaults decide what an
' unpopulated row holds.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectValidationListModel
	Inherits ListBaseModel

	<DataMember()> Public Property Status As String = ""
	<DataMember()> Public Property PupilID As Guid? = Nothing
	<DataMember()> Public Property StartDate As Date? = Nothing
	<DataMember()> Public Property ServiceType As Guid = Guid.Empty
	<DataMember()> Public Property CurrentLevel As String = ""
	<DataMember()> Public Property ContactName As String = ""
	<DataMember()> Public Property FirstName As String = ""
	<DataMember()> Public Property LastName As String = ""
	''' <summary>
	''' Teacher names default to Nothing, while pupil and contact names default to empty strings.
	''' </summary>
	<DataMember()> Public Property TeacherFirstName As String = Nothing
	<DataMember()> Public Property TeacherLastName As String = Nothing
	<DataMember()> Public Property HireRequired As Boolean = False
	<DataMember()> Public Property TuitionApplicant As Guid = Guid.Empty
	''' <summary>
	''' Set from the local clock when the object is built, so an unfilled row shows its creation
	''' time rather than an empty date.
	''' </summary>
	<DataMember()> Public Property ApplicationDateTime As Date = DateTime.Now
	<DataMember()> Public Property ProspectusItem As Guid? = Nothing
	<DataMember()> Public Property DebtorName As String = ""
	<DataMember()> Public Property DebtorLandline As String = ""
	<DataMember()> Public Property DebtorMobileNo As String = ""
	<DataMember()> Public Property DebtorEmail As String = ""
	<DataMember()> Public Property Subject As Guid? = Nothing
	<DataMember()> Public Property Title As String = Nothing
	<DataMember()> Public Property DescriptionDetail As String = Nothing
	<DataMember()> Public Property ActivityDsc As String = ""
	<DataMember()> Public Property Duration As Integer = 0
	<DataMember()> Public Property SubjectDsc As String = Nothing
	<DataMember()> Public Property RemissionDsc As String = Nothing
	<DataMember()> Public Property ActivityRateDsc As String = Nothing
    ''' <summary>
    ''' Here the school year is a nullable Integer with a separate text description, unlike the
    ''' string year in the other models.
    ''' </summary>
    <DataMember()> Public Property PupilSchoolYear As Integer? = Nothing
    <DataMember()> Public Property PupilSchoolYearDsc As String = Nothing
    <DataMember()> Public Property Age As Integer? = Nothing

End Class
