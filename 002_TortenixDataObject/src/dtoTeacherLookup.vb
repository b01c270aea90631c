' Defines a serializable teacher lookup row for data-contract transfer: each stored field is a
' DataMember, and most carry a DisplayName for labelling. FullName and TeacherName have no
' DataMember attribute, so they are not data-contract members and are rebuilt from the name fields
' on every read.
Option Explicit On
Option Strict On
Option Infer Off


<Serializable()>
<Runtime.Serialization.DataContract()>
Public Class dtoTeacherLookup
  Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase


  ''' <summary>
  ''' Overrides the base row's ID and marks it as a DataMember so the key travels with this
  ''' contract.
  ''' </summary>
  <Runtime.Serialization.DataMember()> _
  Public Overrides Property ID As Guid?

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Title")> _
  Public Property Title As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("First Name")> _
  Public Property FirstName As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Last Name")> _
  Public Property LastName As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Address Line 1")> _
  Public Property AddressLine1 As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Address Line 2")> _
  Public Property AddressLine2 As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Town")> _
  Public Property Town As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("County")> _
  Public Property County As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Post Code")> _
  Public Property PostCode As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Mobile Phone Number")> _
  Public Property Mobile1 As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Eamil Address")> _
  Public Property Email As String

  <Runtime.Serialization.DataMember()> _
  Public Property ContractBasis As Integer

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Area Description")> _
  Public Property AreaDsc As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Department Description")> _
  Public Property DepartmentDsc As String

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Faculty Description")> _
  Public Property FacultyDsc As String

  ''' <summary>
  ''' Nullable, so a teacher with no finish date holds Nothing rather than a default date.
  ''' </summary>
  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("DateFinished")> _
  Public Property DateFinished As DateTime?

  <Runtime.Serialization.DataMember()> _
  <ComponentModel.DisplayName("Gender")> _
  Public Property Gender As String

  <Runtime.Serialization.DataMember()> _
  Public Property Archive As Boolean

  Public ReadOnly Property FullName As String
    Get
      ' String.Format renders a Nothing argument as empty, so Title Nothing, FirstName "Ann",
      ' LastName "Lee" gives " Ann Lee" with a leading space; with Title "Dr" it gives "Dr Ann
      ' Lee".
      Return String.Format("{0} {1} {2}",
                         Me.Title,
                         Me.FirstName,
                         Me.LastName)
    End Get
  End Property

  ''' <summary>
  ''' This Name is used to Print out Surnme first so it can be sorted for Picklists when displayed in the BWP 
  ''' </summary>
  Public ReadOnly Property TeacherName As String
    Get
      ' Last name, a space, then first name, with no comma: LastName "Lee", FirstName "Ann" gives
      ' "Lee Ann".
      Return String.Format("{0} {1}",
                         Me.LastName,
                         Me.FirstName)
    End Get
  End Property

End Class
