' Holds one activity level lookup row, a Guid key and a description; ID reads the ActivityLevel
' key, so no separate identity is stored.
Imports System.Runtime.Serialization

Public Class LKActivityLevelModel
	Inherits Core.BaseModel
	Implements Core.ILKRowBaseModel

	<DataMember>
	Public Property ActivityLevel As Guid

	<DataMember>
	Public Property ActivityLevelDsc As String

	Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
		Get
			Return ActivityLevel
		End Get
	End Property
End Class
