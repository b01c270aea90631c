' Carries one account row for lookup lists as a serializable data contract. Every property is a
' DataMember, and ID overrides the base lookup row's key.
Imports System.Runtime.Serialization

#Region "Account"

<Serializable>
<DataContract>
Public Class dtoAccountLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase
  ''' <summary>
  ''' Overridden so the key carries its own DataMember here; Guid? lets a row have no key (Nothing).
  ''' </summary>
  <DataMember>
    Public Overrides Property ID() As Guid?
   <DataMember>
    Public Property AccountName() As String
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
   Public Property LandLine1 As String
   <DataMember>
   Public Property BusinessTypeName As String

End Class

#End Region
