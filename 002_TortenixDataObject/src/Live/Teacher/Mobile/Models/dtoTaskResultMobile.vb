' Serializable task result for mobile clients, giving its description, its display colour, and
' flags for make-up required, online availability and archiving.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models
<DataContract> Public Class dtoTaskResultMobile

    <DataMember> Public Property ID As Guid
    <DataMember> Public Property TaskResultDsc As String
    <DataMember> Public Property Colour As String
    <DataMember> Public Property MakeUpRequired As Boolean
    <DataMember> Public Property AvailableOnline As Boolean
    <DataMember> Public Property Archive As Boolean

End Class
End Namespace
