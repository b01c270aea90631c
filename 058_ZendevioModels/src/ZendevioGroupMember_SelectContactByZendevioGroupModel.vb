''' <summary>
''' Holds one group member with contact details: the member, group and user ids, role, start time,
''' names and thumbnail bytes. Only ZendevioGroupMember gets a fresh random Guid per instance.
''' ZendevioGroup and ZendevioID start as Guid.Empty. ZendevioName, MembershipStarted, GivenName,
''' Surname and Thumbnail start as Nothing.
''' </summary>
Public Class ZendevioGroupMember_SelectContactByZendevioGroupModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioGroupMember() As Guid = Guid.NewGuid


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioGroup() As Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioID() As Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember()>
    Public Property MembershipStarted() As DateTime?


    <System.Runtime.Serialization.DataMember()>
    Public Property MemberRole() As Integer = 0


    <System.Runtime.Serialization.DataMember()>
    Public Property ZendevioName() As String = Nothing

    <System.Runtime.Serialization.DataMember()>
    Public Property GivenName() As String

    <System.Runtime.Serialization.DataMember()>
    Public Property Surname() As String

    <System.Runtime.Serialization.DataMember()>
    Public Property Thumbnail() As Byte()
End Class
