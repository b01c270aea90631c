' Carries one contact row for lookup lists as a serializable data contract, combining name parts,
' category, address, email, phone and the parent account's text.
Imports System.Runtime.Serialization

<Serializable>
<DataContract>
Public Class dtoContactLookup
   Inherits Manager.DataObject.DataObjectLookupRowBase
  <DataMember>
   Public Overrides Property ID() As Guid?
  <DataMember>
  Public Property Title As String
  <DataMember>
  Public Property ContactName As String
  <DataMember>
  Public Property FirstName As String
  <DataMember>
  Public Property LastName As String
  ''' <summary>
  ''' The code does not keep ContactCategory and ContactCategoryString in step, so whatever fills
  ''' the row must set both.
  ''' </summary>
  <DataMember>
  Public Property ContactCategory As Integer
  <DataMember>
  Public Property ContactCategoryString As String
  <DataMember>
  Public Property AddressLine1 As String
  <DataMember>
  Public Property AddressLine2 As String
  <DataMember>
  Public Property Town As String
  <DataMember>
  Public Property County As String
  <DataMember>
  Public Property Postcode As String
  <DataMember>
  Public Property Email As String
  <DataMember>
  Public Property LandLine1 As String
  <DataMember>
  Public Property ParentAccount As String
  ''' <summary>
  ''' FullName is stored rather than built from FirstName and LastName, so it is only as current as
  ''' the value it was given.
  ''' </summary>
  <DataMember>
  Public Property FullName As String

End Class
