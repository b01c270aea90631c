' Holds a Guid ContactID, two name strings, an email string and an optional ZendevioContactID.
' Each is held in its own field behind a property that reads and writes it directly.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectTeachersByLessonModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		' ContactID starts as a new random Guid per instance, while ZendevioContactID starts
		' without a value, so the two identifiers look different when unset. The name and email
		' strings start as "" rather than Nothing.
		_ContactID = Guid.NewGuid
		_FirstName = ""
		_LastName = ""
		_Email = ""
		_ZendevioContactID = Nothing
	End Sub

	Private _ContactID As Guid
	<DataMember()>
	Public Property ContactID() As Guid
		Get
			Return _ContactID
		End Get
		Set(ByVal value As Guid)
			_ContactID = value
		End Set
	End Property

	Private _FirstName As String
	<DataMember()>
	Public Property FirstName() As String
		Get
			Return _FirstName
		End Get
		Set(ByVal value As String)
			_FirstName = value
		End Set
	End Property

	Private _LastName As String
	<DataMember()>
	Public Property LastName() As String
		Get
			Return _LastName
		End Get
		Set(ByVal value As String)
			_LastName = value
		End Set
	End Property

	Private _Email As String
	<DataMember()>
	Public Property Email() As String
		Get
			Return _Email
		End Get
		Set(ByVal value As String)
			_Email = value
		End Set
	End Property

	Private _ZendevioContactID As Guid?
	<DataMember()>
	Public Property ZendevioContactID() As Guid?
		Get
			Return _ZendevioContactID
		End Get
		Set(ByVal value As Guid?)
			_ZendevioContactID = value
		End Set
	End Property

End Class
