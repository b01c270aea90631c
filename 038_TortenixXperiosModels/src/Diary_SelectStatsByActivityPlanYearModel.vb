' Holds six optional whole-number counts and attendance figures. Each is a property over an
' Integer? field that the constructor leaves without a value. Nothing here computes or enforces
' any relationship between the counts; whatever a caller assigns is stored as given.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectStatsByActivityPlanYearModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		' Every count starts as Nothing, so a consumer can tell a figure that was never supplied
		' from a genuine zero. In Visual Basic, arithmetic on Integer? values gives Nothing when
		' any operand is Nothing. For example, a Delivered of 5 plus an Undelivered of Nothing
		' gives Nothing, not 5. Totals built from these properties therefore need a HasValue check
		' or GetValueOrDefault.
		_ScheduledSessionCount = Nothing
		_DeliveredSessionCount = Nothing
		_UndeliveredSessionCount = Nothing
		_RemainingSessionCount = Nothing
		_ExpectedAttendance = Nothing
		_ActualAttendance = Nothing
	End Sub

	Private _ScheduledSessionCount As Integer?
	<DataMember()>
	Public Property ScheduledSessionCount() As Integer?
		Get
			Return _ScheduledSessionCount
		End Get
		Set(ByVal value As Integer?)
			_ScheduledSessionCount = value
		End Set
	End Property

	Private _DeliveredSessionCount As Integer?
	<DataMember()>
	Public Property DeliveredSessionCount() As Integer?
		Get
			Return _DeliveredSessionCount
		End Get
		Set(ByVal value As Integer?)
			_DeliveredSessionCount = value
		End Set
	End Property

	Private _UndeliveredSessionCount As Integer?
	<DataMember()>
	Public Property UndeliveredSessionCount() As Integer?
		Get
			Return _UndeliveredSessionCount
		End Get
		Set(ByVal value As Integer?)
			_UndeliveredSessionCount = value
		End Set
	End Property

	Private _RemainingSessionCount As Integer?
	<DataMember()>
	Public Property RemainingSessionCount() As Integer?
		Get
			Return _RemainingSessionCount
		End Get
		Set(ByVal value As Integer?)
			_RemainingSessionCount = value
		End Set
	End Property

	Private _ExpectedAttendance As Integer?
	<DataMember()>
	Public Property ExpectedAttendance() As Integer?
		Get
			Return _ExpectedAttendance
		End Get
		Set(ByVal value As Integer?)
			_ExpectedAttendance = value
		End Set
	End Property

	Private _ActualAttendance As Integer?
	<DataMember()>
	Public Property ActualAttendance() As Integer?
		Get
			Return _ActualAttendance
		End Get
		Set(ByVal value As Integer?)
			_ActualAttendance = value
		End Set
	End Property

End Class
