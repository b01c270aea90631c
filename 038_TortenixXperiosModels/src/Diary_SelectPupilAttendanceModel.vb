Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' Gets a collection of Pupil Attendances
''' </summary>
Public Class Diary_SelectPupilAttendanceModel
	Inherits ListBaseModel


#Region " Constructor "
	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New()


	End Sub
#End Region

#Region " Properties "


	' DiaryID
	<DataMember()> _
	Public Property DiaryID As Guid = Guid.NewGuid

	' AcademicYearTerm
	<DataMember()> _
	Public Property AcademicYearTerm As Guid? = Nothing

	' StartDateTime
	<DataMember()> _
	Public Property StartDateTime As Date? = Nothing

	' SessionNo
	<DataMember()> _
	Public Property SessionNo As Integer = 0

	' Notes
	<DataMember()> _
	Public Property Notes As String = String.Empty

	' AssessmentCode
	<DataMember()> _
	Public Property AssessmentCode As String = String.Empty

	' Present
	<DataMember()> _
	Public Property Present As Boolean? = Nothing

	' RegisterKey
	<DataMember()> _
	Public Property RegisterKey As Guid? = Nothing

	' RegisterKeyChar
	<DataMember()> _
	Public Property RegisterKeyChar As String = String.Empty

	' StatusDsc
	<DataMember()> _
	Public Property StatusDsc As String = String.Empty

	' AcademicYearTermDsc
	<DataMember()> _
	Public Property AcademicYearTermDsc As String = String.Empty

	' LessonStatus
	<DataMember()> _
	Public Property LessonStatus As String = String.Empty


#End Region


End Class
