' Carries one contact linked to a pupil as plain serializable auto-properties: the relation type,
' name, postal address and a landline, with UpdateRequired travelling alongside as a flag.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoPupilRelation
  <DataMember()> Public Property ContactId As Guid
  <DataMember()> Public Property UpdateRequired As Boolean
  <DataMember()> Public Property RelationType As String
  <DataMember()> Public Property Name As String
  <DataMember()> Public Property AddressLine1 As String
  <DataMember()> Public Property AddressLine2 As String
  <DataMember()> Public Property Town As String
  <DataMember()> Public Property County As String
  <DataMember()> Public Property Postcode As String
  <DataMember()> Public Property LandLine1 As String
End Class
