' Holds one activity cancellation reason lookup row, a Guid key and a description; ID returns that
' key, and Archive is a plain settable flag.
Imports System.Runtime.Serialization

Public Class LKActivityCancelReasonModel
	Inherits Core.BaseModel
	Implements Core.ILKRowBaseModel

	<DataMember>
	Public Property ActivityCancelReason As Guid

	<DataMember>
	Public Property ActivityCancelReasonDsc As String

	Public Property Archive As Boolean Implements Core.ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements Core.ILKRowBaseModel.ID
		Get
			Return ActivityCancelReason
		End Get
	End Property
End Class
