' Serializable venue record sent to mobile clients, carrying a Guid identifier plus its name,
' postal address, phone number and email as plain strings.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract> Public Class dtoVenueMobile

    <DataMember> Public Property ID As Guid
    <DataMember> Public Property Name As String
    <DataMember> Public Property AddressLine1 As String
    <DataMember> Public Property AddressLine2 As String
    <DataMember> Public Property Town As String
    <DataMember> Public Property PostCode As String
    <DataMember> Public Property TelNo As String
    <DataMember> Public Property Email As String

End Class
End Namespace
