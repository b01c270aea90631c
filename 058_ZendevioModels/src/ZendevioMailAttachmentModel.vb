' Serializable attachment record: a Guid identifier plus its name, content, disposition and type,
' each held as a plain string.
Imports System.Runtime.Serialization

Public Class ZendevioMailAttachmentModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <DataMember> Public Property AttachmentID As Guid
    <DataMember> Public Property AttachmentName As String
    <DataMember> Public Property Attachment As String
    <DataMember> Public Property Disposition As String
    <DataMember> Public Property AttachmentType As String

End Class
