' Holds one attachment row for serialization as four DataMember properties: two Guid keys,
' AttachmentID and IssueEventID, plus name and media type strings.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for the IssueEventAttachment Table
''' </summary>
Public Class syncIssueEventAttachmentModel
    Inherits BaseModel

    <DataMember()>
    Public Property AttachmentID As Guid

    <DataMember()>
    Public Property IssueEventID As Guid

    <DataMember()>
    Public Property AttachmentName As String

    <DataMember()>
    Public Property MediaType As String

End Class
