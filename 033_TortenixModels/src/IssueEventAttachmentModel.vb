' Holds one attachment row for list use: a fresh Guid of its own, an IssueEventID left as
' Guid.Empty until it is set, a name and a media type.
Imports System.Runtime.Serialization

Public Class IssueEventAttachmentModel : Inherits Xperios.Core.ListBaseModel

#Region "Properties"
	<DataMember()>
	Public Property AttachmentID As Guid = Guid.NewGuid
	<DataMember()>
	Public Property IssueEventID As Guid = Guid.Empty
	<DataMember()>
	Public Property AttachmentName As String = ""
	<DataMember()>
	Public Property MediaType As String = ""
#End Region

End Class
