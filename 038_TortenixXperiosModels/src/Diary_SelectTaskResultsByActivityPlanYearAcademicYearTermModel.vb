' Holds a session number, an optional start time, a Boolean flag, a description, a Guid key and a
' colour string. Each is stored through a pass-through property, with defaults set in the
' constructor.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectTaskResultsByActivityPlanYearAcademicYearTermModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		' SessionNo is a plain Integer, so assigning Nothing stores 0, and an unset session number
		' cannot be told apart from session 0.
		_SessionNo = Nothing
		_StartDateTime = Nothing
		_MadeUp = False
		_TaskResultDsc = ""
		' TaskResult starts as Guid.Empty and ColourHex as an empty string. ColourHex is stored
		' exactly as assigned, with no format check.
		_TaskResult = Guid.Empty
		_ColourHex = ""
	End Sub

	Private _SessionNo As Integer
	<DataMember()>
	Public Property SessionNo() As Integer
		Get
			Return _SessionNo
		End Get
		Set(ByVal value As Integer)
			_SessionNo = value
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

	Private _MadeUp As Boolean
	<DataMember()>
	Public Property MadeUp() As Boolean
		Get
			Return _MadeUp
		End Get
		Set(ByVal value As Boolean)
			_MadeUp = value
		End Set
	End Property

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

	Private _TaskResult As Guid
	<DataMember()>
	Public Property TaskResult() As Guid
		Get
			Return _TaskResult
		End Get
		Set(ByVal value As Guid)
			_TaskResult = value
		End Set
	End Property

	Private _ColourHex As String
	<DataMember()>
	Public Property ColourHex() As String
		Get
			Return _ColourHex
		End Get
		Set(ByVal value As String)
			_ColourHex = value
		End Set
	End Property

End Class
