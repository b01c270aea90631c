' Holds one activity group lookup row, with its teacher activity type key, an optional faculty
' key, and that type's description and integer category; ID returns the ActivityGroup key.
Imports System.Runtime.Serialization

Public Class LKActivityGroupModel
	Inherits Core.BaseModel
	Implements Core.ILKRowBaseModel

	<DataMember>
	Public Property ActivityGroup As Guid
	<DataMember>
	Public Property ActivityGroupDsc As String
	<DataMember>
	Public Property TeacherActivityType As Guid
	<DataMember>
	Public Property Faculty As Guid?
	<DataMember>
	Public Property TeacherActivityTypeDsc As String
	<DataMember>
	Public Property TeacherActivityCategory As Integer

	Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
		Get
			Return ActivityGroup
		End Get
	End Property

End Class
