' Holds three descriptive strings and two optional whole-number figures. Each property passes
' values straight to its backing field, and the constructor fixes the starting state.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectRequiredDurationStatsModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		' The text fields start as empty strings, so a fresh instance returns "" rather than
		' Nothing from them.
		_ActivityRateDsc = ""
		_ActivityPlanType = ""
		_TeachingGroup = ""
		' NoOfPupils and RequiredDuration are Integer?, so Nothing leaves them without a value,
		' and callers can tell that apart from an explicit zero.
		_NoOfPupils = Nothing
		_RequiredDuration = Nothing
	End Sub

	Private _ActivityRateDsc As String
	<DataMember()>
	Public Property ActivityRateDsc() As String
		Get
			Return _ActivityRateDsc
		End Get
		Set(ByVal value As String)
			_ActivityRateDsc = value
		End Set
	End Property

	Private _ActivityPlanType As String
	<DataMember()>
	Public Property ActivityPlanType() As String
		Get
			Return _ActivityPlanType
		End Get
		Set(ByVal value As String)
			_ActivityPlanType = value
		End Set
	End Property

	Private _TeachingGroup As String
	<DataMember()>
	Public Property TeachingGroup() As String
		Get
			Return _TeachingGroup
		End Get
		Set(ByVal value As String)
			_TeachingGroup = value
		End Set
	End Property

	Private _NoOfPupils As Integer?
	<DataMember()>
	Public Property NoOfPupils() As Integer?
		Get
			Return _NoOfPupils
		End Get
		Set(ByVal value As Integer?)
			_NoOfPupils = value
		End Set
	End Property

	Private _RequiredDuration As Integer?
	<DataMember()>
	Public Property RequiredDuration() As Integer?
		Get
			Return _RequiredDuration
		End Get
		Set(ByVal value As Integer?)
			_RequiredDuration = value
		End Set
	End Property

End Class
