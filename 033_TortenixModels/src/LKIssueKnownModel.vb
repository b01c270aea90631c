' Holds one known-issue row whose Guid key is the IssueKnown property, returned as ID for
' ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKIssueKnownModel
  Inherits BaseModel
  Implements ILKRowBaseModel

  Public Property IssueKnown As Guid
  Public Property IssueDsc As String
  Public Property IssueFullDsc As String
  Public Property Status As String
  Public Property DateCreated As DateTime
  ''' <summary>
  ''' These three dates may be Nothing, unlike DateCreated, which cannot be.
  ''' </summary>
  Public Property DateExpected As DateTime?
  Public Property DateResolved As DateTime?
  Public Property DateRead As DateTime?
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return IssueKnown
    End Get
  End Property
End Class
