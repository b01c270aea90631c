' Holds a card schedule header for serialization: the invoice it pays, the total due and due-by
' date, the debtor, the status and the stored card details, with each property tagged DataMember.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncCardScheduleModel
    Inherits BaseModel

    <DataMember>
    Public Property CardSchedule As Guid
    <DataMember>
    Public Property InvoiceTransID As Guid
    <DataMember>
    Public Property TotalDue As Decimal
    <DataMember>
    Public Property DueBy As DateTime
    <DataMember>
    Public Property Notes As String
    <DataMember>
    Public Property Debtor As Guid
    <DataMember>
    Public Property Status As String
    <DataMember>
    Public Property CustomerRef As String
    <DataMember>
    Public Property CardTransRef As String
    ''' <summary>
    ''' Kept as a string, so leading zeros in the digits survive.
    ''' </summary>
    <DataMember>
    Public Property Last4Digits As String
    <DataMember>
    Public Property CardType As String
    <DataMember>
    Public Property Expires As String
End Class
