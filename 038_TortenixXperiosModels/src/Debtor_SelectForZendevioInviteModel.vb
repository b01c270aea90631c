' Holds a contact's name, email and mobile, with sender and reply-to addresses and a business
' name, as serializable list data.
Imports System.Runtime.Serialization

Public Class Debtor_SelectForZendevioInviteModel : Inherits Tortenix.Xperios.Core.ListBaseModel

 <DataMember>
 Public Property ContactID As Guid = Guid.NewGuid()
 <DataMember>
 Public Property Title As String = ""
 <DataMember>
 Public Property FirstName As String = ""
 <DataMember>
 Public Property LastName As String = ""
 <DataMember>
 Public Property Email As String = ""
 <DataMember>
 Public Property Mobile1 As String = ""
 <DataMember>
 Public Property FromEmail As String = ""
 <DataMember>
 Public Property ReplyEmail As String = ""
 <DataMember>
 Public Property BusinessName As String = ""

End Class
