' Holds one activity category lookup row with a Guid key and a description; the interface's ID is
' the ActivityCategory key itself.
Imports System.Runtime.Serialization

Public Class LKActivityCategoryModel
	Inherits Core.BaseModel
	Implements Core.ILKRowBaseModel

	<DataMember>
	Public Property ActivityCategory As Guid
	<DataMember>
	Public Property ActivityCategoryDsc As String

	Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
		Get
			Return ActivityCategory
		End Get
	End Property

End Class
