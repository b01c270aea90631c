' Lookup row for users whose stored fields are data contract members, with DisplayName captions
' for the name, login and email fields. FullName is computed when read and is not a data member.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoUserLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    <DataMember()>
    Public Overrides Property ID() As Guid?

    <DisplayName("Domain Login")>
    <DataMember()>
    Public Property DomainLoginID() As String

    <DisplayName("Email Address")>
    <DataMember()>
    Public Property UserEmailAddress() As String

    <DataMember()>
    Public Property Title() As String

    <DisplayName("First Name")>
    <DataMember()>
    Public Property FirstName() As String

    <DisplayName("Last Name")>
    <DataMember()>
    Public Property LastName() As String

    <DataMember()>
    Public Property Archive() As Boolean

    <DataMember()>
    Public Property AllowBackOfficeAccess() As Boolean

    <DataMember()>
    Public Property TelephoneNumber() As String

    ''' <summary>
    ''' FullName is not marked DataMember, so DataContract serialization leaves it out.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            ' In VB, & treats Nothing as empty, so FirstName "Ann" with no LastName gives "Ann "
            ' with a trailing space.
            Return FirstName & " " & LastName
        End Get
    End Property

End Class
