' Holds one pupil's data for the by-debtor report: comments, status, teacher and venue names,
' activity plan, attendance counts, start and end assessment codes, and a nested list of level
' descriptions. Strings default to empty text except the assessment codes. Those codes, the counts
' and the dates default to Nothing, so a missing value can be told apart from zero or an empty
' code.
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Core

Public Class ReportPupil_SelectReportDataByDebtorModel
	Inherits ListBaseModel

    <System.Runtime.Serialization.DataMember()> Public Property ReportPupil() As Guid = Guid.NewGuid
    <System.Runtime.Serialization.DataMember()> Public Property ReportTeacherComment() As String = ""
    <System.Runtime.Serialization.DataMember()> Public Property ReportManagerComment() As String = ""
    <System.Runtime.Serialization.DataMember()> Public Property ReportAuthorisedBy() As Guid? = Nothing
    <System.Runtime.Serialization.DataMember()> Public Property ReportStatus() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property SourceType() As Integer = 0
	<System.Runtime.Serialization.DataMember()> Public Property TeacherFirstName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property TeacherLastName() As String = ""

    <System.Runtime.Serialization.DataMember()> Public Property VenueName() As String = ""

    <System.Runtime.Serialization.DataMember()> Public Property ActivityPlanDsc() As String = ""


    <System.Runtime.Serialization.DataMember()> Public Property FirstName() As String = ""
	<System.Runtime.Serialization.DataMember()> Public Property LastName() As String = ""

	<System.Runtime.Serialization.DataMember()> Public Property AttendedSessionsCount() As Integer? = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property TotalSessionsCount() As Integer? = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property StartAssessmentCode() As String = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property StartAssessmentCodeDate() As Date? = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property EndAssessmentCode() As String = Nothing
	<System.Runtime.Serialization.DataMember()> Public Property EndAssessmentCodeDate() As Date? = Nothing

	''' <summary>
	''' The list is created with New when the instance is built, so a fresh instance exposes an
	''' empty list to add to instead of Nothing.
	''' </summary>
	<System.Runtime.Serialization.DataMember()>
	Public Property ReportPupil_SelectReportDataByDebtor_LevelDscModelList As New List(Of ReportPupil_SelectReportDataByDebtor_LevelDscModel)

	''' <summary>
	''' The base constructor runs first, and the property initialisers, such as the new Guid and the
	''' empty list, run after it.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
End Class
