' Pairs a Guid with a description string. The constructor gives GroupID a fresh random Guid and
' GroupDsc an empty string, and both properties pass values straight through to their fields.
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization


Public Class Diary_SelectTeacherGroupLessonAssociationModel
		Inherits Tortenix.Xperios.Core.ListBaseModel

	Public Sub New()
		MyBase.New()
		_GroupID = Guid.NewGuid
		_GroupDsc = ""
	End Sub

	Private _GroupID As Guid
	<DataMember()>
	Public Property GroupID() As Guid
		Get
			Return _GroupID
		End Get
		Set(ByVal value As Guid)
			_GroupID = value
		End Set
	End Property

	Private _GroupDsc As String
	<DataMember()>
	Public Property GroupDsc() As String
		Get
			Return _GroupDsc
		End Get
		Set(ByVal value As String)
			_GroupDsc = value
		End Set
	End Property

End Class
