' Holds a leave reason: its identifier, its description text and an archive flag.
Imports System.Runtime.Serialization

Namespace Live.Teacher.Mobile.Models

Public Class dtoLeaveReasonMobile
    <DataMember()>
    Public Property ID As Guid
    <DataMember()>
    Public Property LeaveReasonDsc As String
    <DataMember()>
    Public Property Archive As Boolean
End Class
End Namespace
