' Describes one agreement row: plan year, contact, plan description and frequency, session counts
' and lesson timing. ContactName, Weekday, LessonHour and LessonMinutes default to Nothing rather
' than empty strings, so readers must handle null text.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Teacher_SelectAgreementsByTeacherContractModel
	Inherits ListBaseModel

#Region "Public Properties"
	<DataMember>
	Public Property PlanYear As Guid? = Nothing
	<DataMember>
	Public Property ContactName As String = Nothing
	<DataMember>
	Public Property ActivityPlanDsc As String = ""
	<DataMember>
	Public Property PlanFrequency As String = ""
	<DataMember>
	Public Property VariationCount As Integer? = Nothing
	<DataMember>
	Public Property TotalSessions As Integer? = Nothing
	<DataMember>
	Public Property Weekday As String = Nothing
	''' <summary>
	''' Hour and minutes arrive as separate strings rather than a time value, so any time arithmetic
	''' needs parsing first.
	''' </summary>
	<DataMember>
	Public Property LessonHour As String = Nothing
	<DataMember>
	Public Property LessonMinutes As String = Nothing
	<DataMember>
	Public Property LessonDuration As Integer = 0
	<DataMember>
	Public Property ServiceTypeCategory As Byte = 0
#End Region

End Class
