' Describes one register key a mobile client can show, with its display colour and its present and
' archive flags.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract> Public Class dtoRegisterKeyMobile

    <DataMember> Public Property ID As Guid
    <DataMember> Public Property RegisterKeyDsc As String
    <DataMember> Public Property Colour As String
    <DataMember> Public Property Present As Boolean
    <DataMember> Public Property Archive As Boolean

End Class
End Namespace
