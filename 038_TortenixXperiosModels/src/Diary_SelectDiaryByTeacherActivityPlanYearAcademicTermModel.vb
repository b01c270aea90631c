' Carries one row of a diary listing: a diary key, a session number, an optional task result with
' its description, and a colour string.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class Diary_SelectDiaryByTeacherActivityPlanYearAcademicTermModel
	Inherits ListBaseModel

#Region " Properties "

	<DataMember()> Public Property DiaryID() As Guid
	<DataMember()> Public Property SessionNo() As Integer
	<DataMember()> Public Property TaskResult() As Guid?
	<DataMember()> Public Property TaskResultDsc() As String
	<DataMember()> Public Property ColourHex() As String

#End Region


	Public Sub New()

		DiaryID = Guid.NewGuid
		SessionNo = 0
		' TaskResult starts with no value, while TaskResultDsc and ColourHex start as empty
		' strings rather than Nothing.
		TaskResult = Nothing
		TaskResultDsc = ""
		ColourHex = ""

	End Sub

End Class
