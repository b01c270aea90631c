' Carries one issue's fields, each marked DataMember for data-contract serialization; IssueID is
' the value that issue event models hold in their own IssueID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncIssueModel
  Inherits BaseModel

  <DataMember>
  Public Property IssueID As Guid
  <DataMember>
  Public Property IssueSummary As String
  <DataMember>
  Public Property IssueNo As Integer
  ''' <summary>
  ''' CustomerID, RaisedByZendevioID, IssueClassification, IssueTeam and AllocatedToZendevioID may
  ''' be Nothing, while IssueSeverity and IssueArea cannot.
  ''' </summary>
  <DataMember>
  Public Property CustomerID As Guid?
  <DataMember>
  Public Property RaisedByZendevioID As Guid?
  <DataMember>
  Public Property RaisedByName As String
  <DataMember>
  Public Property IssueDateTime As DateTime
  <DataMember>
  Public Property LastUpdateDateTime As DateTime
  <DataMember>
  Public Property IssueStatus As String
  <DataMember>
  Public Property IssueSeverity As Guid
  <DataMember>
  Public Property IssueClassification As Guid?
  <DataMember>
  Public Property IssueTeam As Guid?
  <DataMember>
  Public Property IssueArea As Guid
  <DataMember>
  Public Property ResolvedDate As DateTime?
  <DataMember>
  Public Property AllocatedToZendevioID As Guid?
  ''' <summary>
  ''' As a Byte, Rating holds only 0 to 255.
  ''' </summary>
  <DataMember>
  Public Property Rating As Byte
  <DataMember>
  Public Property Archive As Boolean

End Class
