' Holds one row of report data for a pupil: the report's period, teacher, manager comments,
' status, source and activity plan, plus the pupil's and teacher's names. Every member is a public
' auto-property with a default, so a new instance has empty strings and Guid.Empty identifiers
' instead of Nothing. The only exception is ReportAuthorisedBy, which is nullable. It inherits
' from ListBaseModel, so it can be used wherever that type is expected.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core
Public Class ReportPupil_SelectByPupilOrDebtorModel
	Inherits ListBaseModel
	''' <summary>
	''' Both dates are set from the clock as each instance is built, so an unset range covers about
	''' the moment of creation. The two initialisers run one after the other and can differ by a few
	''' ticks.
	''' </summary>
	<System.Runtime.Serialization.DataMember()> Public Property FromDate() As Date = Date.Now
	<System.Runtime.Serialization.DataMember()> Public Property ToDate() As Date = Date.Now
	<System.Runtime.Serialization.DataMember()> Public Property ReportPeriodDsc() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportPupil() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ReportPeriod() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ReportTeacherID() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ReportTeacherComment() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportManagerAnnotation() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ReportManagerComment() As String = ""
	''' <summary>
	''' This is nullable, so Nothing marks a report with no authoriser, which is different from
	''' Guid.Empty.
	''' </summary>
	<System.Runtime.Serialization.DataMember()> Public Property ReportAuthorisedBy() As Guid? = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property ReportStatus() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property SourceType() As Integer = 0
	<System.Runtime.Serialization.DataMember()> Public Property SourceID() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property FirstName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property LastName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property TeacherTitle() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property TeacherFirstName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property TeacherLastName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property ActivityPlan() As Guid = Guid.Empty
	<System.Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc() As String = ""
End Class
