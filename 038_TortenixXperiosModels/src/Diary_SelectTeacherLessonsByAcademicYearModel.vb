' Holds three Guid identifiers, two text fields and an optional start time. Each is exposed
' through a property that reads and writes its backing field directly.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectTeacherLessonsByAcademicYearModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		' Only ActivityPlanYear gets a new random Guid per instance. VenueID and ActivityPlan
		' start as Guid.Empty, so a fresh object carries one non-empty key and two empty ones
		' until a caller fills them.
		_ActivityPlanYear = Guid.NewGuid
		_VenueID = Guid.Empty
		_VenueName = ""
		_ActivityPlan = Guid.Empty
		_ActivityPlanDsc = ""
		' StartDateTime is Date?, so Nothing leaves it without a value rather than Date.MinValue.
		_StartDateTime = Nothing
	End Sub

	Private _ActivityPlanYear As Guid
	<DataMember()>
	Public Property ActivityPlanYear() As Guid
		Get
			Return _ActivityPlanYear
		End Get
		Set(ByVal value As Guid)
			_ActivityPlanYear = value
		End Set
	End Property

	Private _VenueID As Guid
	<DataMember()>
	Public Property VenueID() As Guid
		Get
			Return _VenueID
		End Get
		Set(ByVal value As Guid)
			_VenueID = value
		End Set
	End Property

	Private _VenueName As String
	<DataMember()>
	Public Property VenueName() As String
		Get
			Return _VenueName
		End Get
		Set(ByVal value As String)
			_VenueName = value
		End Set
	End Property

	Private _ActivityPlan As Guid
	<DataMember()>
	Public Property ActivityPlan() As Guid
		Get
			Return _ActivityPlan
		End Get
		Set(ByVal value As Guid)
			_ActivityPlan = value
		End Set
	End Property

	Private _ActivityPlanDsc As String
	<DataMember()>
	Public Property ActivityPlanDsc() As String
		Get
			Return _ActivityPlanDsc
		End Get
		Set(ByVal value As String)
			_ActivityPlanDsc = value
		End Set
	End Property

	Private _StartDateTime As Date?
	<DataMember()>
	Public Property StartDateTime() As Date?
		Get
			Return _StartDateTime
		End Get
		Set(ByVal value As Date?)
			_StartDateTime = value
		End Set
	End Property

End Class
