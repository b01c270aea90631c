' Carries an attachment's bytes and metadata, each tagged DataMember for serialization; unlike
' LKContactActivityAttachmentModel it has no Archive flag or ID property.
Imports System.Runtime.Serialization

Public Class syncContactActivityAttachmentModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <DataMember>
    Public Property ContactActivityAttachment As Guid
    <DataMember>
    Public Property AttachmentName As String
    <DataMember>
    Public Property Attachment As Byte()
    <DataMember>
    Public Property ContactActivity As Guid
    <DataMember>
    Public Property Disposition As String
    <DataMember>
    Public Property AttachmentType As String

End Class
