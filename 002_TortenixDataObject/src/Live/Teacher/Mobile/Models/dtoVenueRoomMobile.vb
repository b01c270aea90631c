' Serializable venue room for mobile clients, tied to its venue through VenueID.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract> Public Class dtoVenueRoomMobile

    <DataMember> Public Property ID As Guid
    <DataMember> Public Property VenueID As Guid
    <DataMember> Public Property VenueRoomDsc As String

End Class
End Namespace
