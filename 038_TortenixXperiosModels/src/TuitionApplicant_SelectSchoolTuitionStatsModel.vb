' Carries one row of tuition statistics: a service type category and nullable duration, lesson and
' pupil counts.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class TuitionApplicant_SelectSchoolTuitionStatsModel
	Inherits ListBaseModel

	<DataMember()> Public Property ServiceTypeCategory As Byte = 0
	''' <summary>
	''' Nothing here means no value was supplied, which is distinct from a count of zero.
	''' </summary>
	<DataMember()> Public Property DurationMins As Integer? = Nothing
	<DataMember()> Public Property BlockSchoolBilledPupils As Integer? = Nothing
	<DataMember()> Public Property Lessons As Integer? = Nothing
	<DataMember()> Public Property TutorManagedPupils As Integer? = Nothing
	<DataMember()> Public Property SchoolManagedPupils As Integer? = Nothing
	<DataMember()> Public Property ParentManagedPupils As Integer? = Nothing

End Class
