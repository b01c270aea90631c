' Holds one attachment of a queued email or SMS activity: its bytes, name, disposition and type.
' The row has its own Guid key and is linked to its activity by that activity's Guid.
Option Strict On
Option Explicit On
Option Infer On

Imports Tortenix.Core

Public Class ContactActivity_SelectQueueEmailsSMS_ContactActivityAttachment_Model
	Inherits BaseModel

#Region "Public Properties"

	''' <summary>
	''' DataMember marks each property for data contract serialization, so each value here travels
	''' with the model.
	''' </summary>
	<Runtime.Serialization.DataMember()>
	Public Property ContactActivityAttachment() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property ContactActivity() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property AttachmentName() As String

	<Runtime.Serialization.DataMember()>
	Public Property Attachment() As Byte()

	<Runtime.Serialization.DataMember()>
	Public Property Disposition() As String

	<Runtime.Serialization.DataMember()>
	Public Property AttachmentType() As String

#End Region

#Region "Constructor"

	Public Sub New()

		_ContactActivityAttachment = Guid.NewGuid
		_ContactActivity = Guid.Empty
		_AttachmentName = ""
		' Attachment starts as Nothing rather than as an empty array, so code that reads the bytes
		' must allow for a null array when none was set.
		_Attachment = Nothing
		_Disposition = ""
		_AttachmentType = ""


	End Sub

#End Region


End Class
