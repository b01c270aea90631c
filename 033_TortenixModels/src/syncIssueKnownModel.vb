' Mirrors LKIssueKnownModel's fields, each marked DataMember for data-contract serialization;
' Archive is a plain property here because this class does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncIssueKnownModel
  Inherits BaseModel

  <DataMember>
  Public Property IssueKnown As Guid
  <DataMember>
  Public Property IssueDsc As String
  <DataMember>
  Public Property IssueFullDsc As String
  <DataMember>
  Public Property Status As String
  <DataMember>
  Public Property DateCreated As DateTime
  ''' <summary>
  ''' DateExpected, DateResolved and DateRead may be Nothing, so check HasValue before reading them.
  ''' </summary>
  <DataMember>
  Public Property DateExpected As DateTime?
  <DataMember>
  Public Property DateResolved As DateTime?
  <DataMember>
  Public Property DateRead As DateTime?
  <DataMember>
  Public Property Archive As Boolean

End Class
