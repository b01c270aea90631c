' Describes an attachment on an issue event. AttachmentID is the row key that ID returns, and
' IssueEventID holds the key of the owning event. AttachmentName and MediaType are free strings.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKIssueEventAttachmentModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property AttachmentID As Guid

    <DataMember()>
    Public Property IssueEventID As Guid

    <DataMember()>
    Public Property AttachmentName As String

    <DataMember()>
    Public Property MediaType As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return AttachmentID
        End Get
    End Property

End Class
