' Declares a view model for a file attached to a contact activity. The content is a Byte array,
' with the name, disposition and type held as strings.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKContactActivityAttachmentViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactActivityAttachmentModel As LKContactActivityAttachmentModel

  ReadOnly Property AttachmentName As String
  ReadOnly Property Attachment As Byte()
  ReadOnly Property ContactActivity As Guid
  ReadOnly Property Disposition As String
  ReadOnly Property AttachmentType As String

#End Region
End Interface
