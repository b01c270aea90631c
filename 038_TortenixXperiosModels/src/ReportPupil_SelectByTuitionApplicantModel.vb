' Holds one pupil report row for the tuition-applicant lookup: the report's period, teacher,
' comments, status and source, plus the pupil's names. It is built on ListBaseModel.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Public Class ReportPupil_SelectByTuitionApplicantModel
	Inherits ListBaseModel
	''' <summary>
	''' Unlike the Guid.Empty defaults around it, each new instance gets a fresh Guid here, so two
	''' unset models will not share a ReportPupil value.
	''' </summary>
	<System.Runtime.Serialization.DataMember()> Public Property ReportPupil() As Guid = Guid.NewGuid
	<System.Runtime.Serialization.DataMember()> Public Property ReportPeriod() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ReportTeacherID() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ReportTeacherComment() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportManagerAnnotation() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportManagerComment() As String = ""
	''' <summary>
	''' Nothing here means no authoriser was recorded.
	''' </summary>
	<System.Runtime.Serialization.DataMember()> Public Property ReportAuthorisedBy() As Guid? = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property ReportStatus() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property SourceType() As Integer = 0
	<System.Runtime.Serialization.DataMember()> Public Property SourceID() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property FirstName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property LastName() As String = ""
End Class
