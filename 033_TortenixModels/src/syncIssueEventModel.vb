' Carries the same fields as LKIssueEventModel, each marked DataMember for data-contract
' serialization, but has no Archive flag and no ID property.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncIssueEventModel
  Inherits BaseModel

  <DataMember>
  Public Property IssueEventID As Guid
  <DataMember>
  Public Property IssueID As Guid
  <DataMember>
  Public Property AuthorZendevioID As Guid
  <DataMember>
  Public Property AuthorName As String
  <DataMember>
  Public Property IssueEventDetail As String
  <DataMember>
  Public Property IssueEventDateTime As DateTime
  <DataMember>
  Public Property EventType As String

End Class
