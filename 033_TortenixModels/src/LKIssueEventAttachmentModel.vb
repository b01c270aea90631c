' Holds one attachment row, linked to an issue event through IssueEventID; AttachmentID is
' returned as ID so code working through ILKRowBaseModel can key it.
Imports Tortenix.Core

Public Class LKIssueEventAttachmentModel
  Inherits BaseModel
  Implements ILKRowBaseModel

  Public Property AttachmentID As Guid
  Public Property IssueEventID As Guid
  Public Property AttachmentName As String
  Public Property MediaType As String
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return AttachmentID
    End Get
  End Property

End Class
