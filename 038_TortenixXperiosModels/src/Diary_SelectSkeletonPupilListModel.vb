' Holds a Guid identifier, an email string, two name strings, an optional date and an optional
' PupilID, each exposed through a property that passes values straight to its field.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectSkeletonPupilListModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		' TuitionApplicant gets a new random Guid per instance, while PupilID below starts without
		' a value, so the two identifiers look different when unset.
		_TuitionApplicant = Guid.NewGuid
		_ParentGuardianEmail = ""
		_PupilFirstName = ""
		_PupilLastName = ""
		' DOB is Date?, so Nothing means no date rather than Date.MinValue.
		_DOB = Nothing
		_PupilID = Nothing
	End Sub

	Private _TuitionApplicant As Guid
	<DataMember()>
	Public Property TuitionApplicant() As Guid
		Get
			Return _TuitionApplicant
		End Get
		Set(ByVal value As Guid)
			_TuitionApplicant = value
		End Set
	End Property

	Private _ParentGuardianEmail As String
	<DataMember()>
	Public Property ParentGuardianEmail() As String
		Get
			Return _ParentGuardianEmail
		End Get
		Set(ByVal value As String)
			_ParentGuardianEmail = value
		End Set
	End Property

	Private _PupilFirstName As String
	<DataMember()>
	Public Property PupilFirstName() As String
		Get
			Return _PupilFirstName
		End Get
		Set(ByVal value As String)
			_PupilFirstName = value
		End Set
	End Property

	Private _PupilLastName As String
	<DataMember()>
	Public Property PupilLastName() As String
		Get
			Return _PupilLastName
		End Get
		Set(ByVal value As String)
			_PupilLastName = value
		End Set
	End Property

	Private _DOB As Date?
	<DataMember()>
	Public Property DOB() As Date?
		Get
			Return _DOB
		End Get
		Set(ByVal value As Date?)
			_DOB = value
		End Set
	End Property

	Private _PupilID As Guid?
	<DataMember()>
	Public Property PupilID() As Guid?
		Get
			Return _PupilID
		End Get
		Set(ByVal value As Guid?)
			_PupilID = value
		End Set
	End Property

End Class
