' Carries the values that identify a customer (GUID, number and its text form, key and prefix)
' plus the minor version of its database.
Imports System.Runtime.Serialization

Public Class CustomerSummaryModel
    <DataMember()>
    Public Property CustomerID As Guid
    <DataMember()>
    Public Property CustomerNo As Integer
    <DataMember()>
    Public Property CustomerKey As String
    <DataMember()>
    Public Property CustomerNoTxt As String
    <DataMember()>
    Public Property CustomerPrefix As String
    <DataMember()>
    Public Property DatabaseMinorVersion As Integer
End Class
