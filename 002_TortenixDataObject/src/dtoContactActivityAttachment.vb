' Data contract for one file attached to a contact activity, linked back through
' ContactActivityID; Attachment holds the raw bytes and isZipped records whether they are
' compressed.
Imports System.Runtime.Serialization


<Serializable()> _
<DataContract> _
Public Class dtoContactActivityAttachment

    <DataMember()> _
    Public Property ContactActivityAttachmentID As Guid

    <DataMember()> _
    Public Property ContactActivityID As Guid

    <DataMember()> _
    Public Property AttachmentName As String

    <DataMember()> _
    Public Property AttachmentType As Int16

    <DataMember()> _
    Public Property isZipped As Boolean

    ''' <summary>
    ''' Nullable, so an attachment need not reference a shared one.
    ''' </summary>
    <DataMember()> _
    Public Property SharedAttachmentID As Nullable(Of Guid)

    <DataMember()> _
    Public Property Attachment As Byte()

    <DataMember()> _
    Public Property isReadAttachment As Boolean

    Public Sub New()

    End Sub

End Class
