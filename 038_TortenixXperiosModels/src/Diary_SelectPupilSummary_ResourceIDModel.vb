' Carries a flat set of values for one record: identifiers, descriptive text and a set of dates.
' It adds only these properties to what it inherits from BaseModel. Every property reads and
' writes its private backing field directly, with no validation or change notification, so any
' value, including Nothing, is accepted. The constructor is the only place defaults are set, and
' callers overwrite them after construction. The text fields start as Nothing rather than an empty
' string, so code that reads RefID, ResourceDsc, Make, LocationSection, ResourceTypeDsc or
' ResourceGroupDsc must allow for a null reference.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectPupilSummary_ResourceIDModel
		Inherits Tortenix.Xperios.Core.BaseModel

	Public Sub New()
		MyBase.New()
		' Guid.NewGuid gives each newly built instance its own random DiaryID, so
		' default-constructed models do not share an identifier unless a caller assigns one.
		_DiaryID = Guid.NewGuid
		' Assigning Nothing to a Guid? field leaves it without a value, so ResourceID.HasValue is
		' False until a caller sets it; the same applies to HireID and the nullable dates below.
		_ResourceID = Nothing
		_RefID = Nothing
		_ResourceDsc = Nothing
		_Make = Nothing
		_LocationSection = Nothing
		_ResourceTypeDsc = Nothing
		_ResourceGroupDsc = Nothing
		_HireID = Nothing
		' ResourceAssignment is a plain Guid rather than Guid?, so its unset state is Guid.Empty
		' rather than a missing value.
		_ResourceAssignment = Guid.Empty
		' DateAssigned starts at the local clock time when the object is built, with
		' DateTimeKind.Local. An instance that is never given a date therefore still carries its
		' creation time rather than an empty value.
		_DateAssigned = DateTime.Now
		_DateProvided = Nothing
		_DateReturned = Nothing
		_DateReturnDue = Nothing
	End Sub

	Private _DiaryID As Guid
	<DataMember()>
	Public Property DiaryID() As Guid
		Get
			Return _DiaryID
		End Get
		Set(ByVal value As Guid)
			_DiaryID = value
		End Set
	End Property

	Private _ResourceID As Guid?
	<DataMember()>
	Public Property ResourceID() As Guid?
		Get
			Return _ResourceID
		End Get
		Set(ByVal value As Guid?)
			_ResourceID = value
		End Set
	End Property

	Private _RefID As String
	<DataMember()>
	Public Property RefID() As String
		Get
			Return _RefID
		End Get
		Set(ByVal value As String)
			_RefID = value
		End Set
	End Property

	Private _ResourceDsc As String
	<DataMember()>
	Public Property ResourceDsc() As String
		Get
			Return _ResourceDsc
		End Get
		Set(ByVal value As String)
			_ResourceDsc = value
		End Set
	End Property

	Private _Make As String
	<DataMember()>
	Public Property Make() As String
		Get
			Return _Make
		End Get
		Set(ByVal value As String)
			_Make = value
		End Set
	End Property

	Private _LocationSection As String
	<DataMember()>
	Public Property LocationSection() As String
		Get
			Return _LocationSection
		End Get
		Set(ByVal value As String)
			_LocationSection = value
		End Set
	End Property

	Private _ResourceTypeDsc As String
	<DataMember()>
	Public Property ResourceTypeDsc() As String
		Get
			Return _ResourceTypeDsc
		End Get
		Set(ByVal value As String)
			_ResourceTypeDsc = value
		End Set
	End Property

	Private _ResourceGroupDsc As String
	<DataMember()>
	Public Property ResourceGroupDsc() As String
		Get
			Return _ResourceGroupDsc
		End Get
		Set(ByVal value As String)
			_ResourceGroupDsc = value
		End Set
	End Property

	Private _HireID As Guid?
	<DataMember()>
	Public Property HireID() As Guid?
		Get
			Return _HireID
		End Get
		Set(ByVal value As Guid?)
			_HireID = value
		End Set
	End Property

	Private _ResourceAssignment As Guid
	<DataMember()>
	Public Property ResourceAssignment() As Guid
		Get
			Return _ResourceAssignment
		End Get
		Set(ByVal value As Guid)
			_ResourceAssignment = value
		End Set
	End Property

	Private _DateAssigned As DateTime
	<DataMember()>
	Public Property DateAssigned() As DateTime
		Get
			Return _DateAssigned
		End Get
		Set(ByVal value As DateTime)
			_DateAssigned = value
		End Set
	End Property

	Private _DateProvided As DateTime?
	<DataMember()>
	Public Property DateProvided() As DateTime?
		Get
			Return _DateProvided
		End Get
		Set(ByVal value As DateTime?)
			_DateProvided = value
		End Set
	End Property

	Private _DateReturned As DateTime?
	<DataMember()>
	Public Property DateReturned() As DateTime?
		Get
			Return _DateReturned
		End Get
		Set(ByVal value As DateTime?)
			_DateReturned = value
		End Set
	End Property

	Private _DateReturnDue As DateTime?
	<DataMember()>
	Public Property DateReturnDue() As DateTime?
		Get
			Return _DateReturnDue
		End Get
		Set(ByVal value As DateTime?)
			_DateReturnDue = value
		End Set
	End Property

End Class
