Imports Tortenix.Core

Public Class LKIssueEventModel
  Inherits BaseModel
  Implements ILKRowBaseModel

  Public Property IssueEventID As Guid
  Public Property IssueID As Guid
  Public Property AuthorZendevioID As Guid
  Public Property AuthorName As String
  Public Property IssueEventDetail As String
  Public Property IssueEventDateTime As DateTime
  Public Property EventType As String
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  ''' <summary>
  ''' ID has no backing field; it always returns IssueEventID, so the two never differ.
  ''' </summary>
  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return IssueEventID
    End Get
  End Property

End Class
