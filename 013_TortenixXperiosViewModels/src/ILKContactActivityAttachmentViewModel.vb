' Gives a read-only view of one attachment on a contact activity, linked to that activity by Guid,
' with the model as the only settable member.
Imports Tortenix.Xperios.Models

Public Interface ILKContactActivityAttachmentViewModel
	Inherits ILKBaseViewModel

	Overloads Property LKContactActivityAttachmentModel As LKContactActivityAttachmentModel


	ReadOnly Property AttachmentName As String
	''' <summary>
	''' Raw attachment content as a Byte array; being an array, it can be Nothing.
	''' </summary>
	ReadOnly Property Attachment As Byte()
	ReadOnly Property ContactActivity As Guid
	ReadOnly Property Disposition As String
	ReadOnly Property AttachmentType As String

End Interface
