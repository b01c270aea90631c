' Holds one pupil report row for the venue lookup. It adds the teacher's names and the activity
' plan to the report fields, and it builds on ListBaseModel like the other report rows.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Public Class ReportPupil_SelectByVenueModel
	Inherits ListBaseModel
	''' <summary>
	''' A new Guid is generated for each instance, so an unset row still carries a distinct key
	''' instead of Guid.Empty.
	''' </summary>
	<System.Runtime.Serialization.DataMember()> Public Property ReportPupil() As Guid = Guid.NewGuid
	<System.Runtime.Serialization.DataMember()> Public Property ReportPeriod() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ReportTeacherID() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ReportTeacherComment() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportManagerAnnotation() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportManagerComment() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportAuthorisedBy() As Guid? = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property ReportStatus() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property SourceType() As Integer = 0
	<System.Runtime.Serialization.DataMember()> Public Property SourceID() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property TeacherFirstName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property TeacherLastName() As String = ""
	''' <summary>
	''' This is nullable here, so Nothing stands for a row with no activity plan. ActivityPlanDsc
	''' still defaults to an empty string, not Nothing.
	''' </summary>
	<System.Runtime.Serialization.DataMember()> Public Property ActivityPlan() As Guid? = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property FirstName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property LastName() As String = ""
End Class
