' Carries a set of values: two Guid identifiers, several text fields, an optional
' ZendevioContactID and a Boolean flag. Each property reads and writes its own backing field with
' no checks, and the constructor sets defaults that callers replace. Text fields begin as empty
' strings and the two plain Guid identifiers begin as Guid.Empty. An unfilled instance is
' therefore recognised by those empty values rather than by null references.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectSchoolContactsByTeacherModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		_SchoolEmail = ""
		' SchoolID and ContactID are plain Guids, so Guid.Empty is the only way this model marks
		' them as not set. Code that looks them up should check for Guid.Empty first.
		_SchoolID = Guid.Empty
		_SchoolName = ""
		_FirstName = ""
		_LastName = ""
		_ContactID = Guid.Empty
		_Email = ""
		_ActivityPlanDsc = ""
		_AssociationEmail = ""
		' ZendevioContactID is nullable, so unlike the other identifiers it starts with no value
		' at all instead of Guid.Empty.
		_ZendevioContactID = Nothing
		' False is also the Boolean default, so an instance whose Individual flag is never
		' assigned reads as False.
		_Individual = False
	End Sub

	Private _SchoolEmail As String
	<DataMember()>
	Public Property SchoolEmail() As String
		Get
			Return _SchoolEmail
		End Get
		Set(ByVal value As String)
			_SchoolEmail = value
		End Set
	End Property

	Private _SchoolID As Guid
	<DataMember()>
	Public Property SchoolID() As Guid
		Get
			Return _SchoolID
		End Get
		Set(ByVal value As Guid)
			_SchoolID = value
		End Set
	End Property

	Private _SchoolName As String
	<DataMember()>
	Public Property SchoolName() As String
		Get
			Return _SchoolName
		End Get
		Set(ByVal value As String)
			_SchoolName = value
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

	Private _AssociationEmail As String
	<DataMember()>
	Public Property AssociationEmail() As String
		Get
			Return _AssociationEmail
		End Get
		Set(ByVal value As String)
			_AssociationEmail = value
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

	Private _Individual As Boolean
	<DataMember()>
	Public Property Individual() As Boolean
		Get
			Return _Individual
		End Get
		Set(ByVal value As Boolean)
			_Individual = value
		End Set
	End Property

End Class
