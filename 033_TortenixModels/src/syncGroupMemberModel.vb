' Carries the group-member fields that are marked with DataMember for DataContract serialization,
' without the description, name, service type, blocking and archive fields that LKGroupMemberModel
' adds. It does not implement ILKRowBaseModel, so it has no ID or Archive.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncGroupMemberModel
  Inherits BaseModel

#Region "Properties"

  ''' <summary>
  ''' No DataMember sets a Name or Order, so each serialized member takes its property name, and
  ''' renaming a property changes the serialized form.
  ''' </summary>
  <DataMember>
  Public Property GroupMemberID As Guid

  <DataMember>
  Public Property GroupID As Guid

  <DataMember>
  Public Property PupilID As Guid

  <DataMember>
  Public Property Status As String

  <DataMember>
  Public Property StartDate As Nullable(Of Date)

  <DataMember>
  Public Property FinishDate As Nullable(Of Date)

  <DataMember>
  Public Property [Subject] As Nullable(Of Guid)

  <DataMember>
  Public Property Part As String

  <DataMember>
  Public Property MemberNo As String

  <DataMember>
  Public Property Notes As String

  <DataMember>
  Public Property Booker As Nullable(Of Guid)

  <DataMember>
  Public Property LeaveReason As Nullable(Of Guid)

  <DataMember>
  Public Property ApplicationDateTime As Date

  <DataMember>
  Public Property ApplicationRef As String

  ''' <summary>
  ''' AdditionalInformationXML and AdditionalInformationForm are declared in the reverse order from
  ''' LKGroupMemberModel. Members match by name, not by position.
  ''' </summary>
  <DataMember>
  Public Property AdditionalInformationXML As String

  <DataMember>
  Public Property AdditionalInformationForm As Nullable(Of Guid)

  <DataMember>
  Public Property AuditionApplicant As Nullable(Of Guid)

  <DataMember>
  Public Property Tags As String

  <DataMember>
  Public Property Debtor As Nullable(Of Guid)

  <DataMember>
  Public Property InvoiceTransID As Nullable(Of Guid)

#End Region

End Class
