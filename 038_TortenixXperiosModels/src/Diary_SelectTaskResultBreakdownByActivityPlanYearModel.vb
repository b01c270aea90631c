' Pairs a description string with an optional lesson count, both as plain pass-through properties.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectTaskResultBreakdownByActivityPlanYearModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		_TaskResultDsc = ""
		' LessonCount starts without a value, so a fresh instance reports no count rather than
		' zero.
		_LessonCount = Nothing
	End Sub

	Private _TaskResultDsc As String
	<DataMember()>
	Public Property TaskResultDsc() As String
		Get
			Return _TaskResultDsc
		End Get
		Set(ByVal value As String)
			_TaskResultDsc = value
		End Set
	End Property

	Private _LessonCount As Integer?
	<DataMember()>
	Public Property LessonCount() As Integer?
		Get
			Return _LessonCount
		End Get
		Set(ByVal value As Integer?)
			_LessonCount = value
		End Set
	End Property

End Class
