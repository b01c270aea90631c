''' <summary>
''' Holds one contact activity attachment as raw bytes with its name, disposition and type strings,
''' a ContactActivity Guid and an archive flag, while ILKRowBaseModel.ID returns the
''' ContactActivityAttachment Guid as the row identity.
''' </summary>
Public Class LKContactActivityAttachmentModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements Tortenix.Models.ILKRowBaseModel

    Public Property ContactActivityAttachment As Guid
    Public Property AttachmentName As String
    Public Property Attachment As Byte()
    Public Property ContactActivity As Guid
    Public Property Disposition As String
    Public Property AttachmentType As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ContactActivityAttachment
        End Get
    End Property
End Class
