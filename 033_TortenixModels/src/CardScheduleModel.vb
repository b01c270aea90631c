Imports System.Runtime.Serialization

''' <summary>
''' One CardSchedule record as the server sends it; the fields match syncCardScheduleModel and
''' LKCardScheduleModel.
''' </summary>
Public Class CardScheduleModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property CardSchedule As Guid

    <DataMember()>
    Public Property InvoiceTransID As Guid

    <DataMember()>
    Public Property TotalDue As Decimal

    <DataMember()>
    Public Property DueBy As DateTime

    <DataMember()>
    Public Property Notes As String

    <DataMember()>
    Public Property Debtor As Guid

    <DataMember()>
    Public Property Status As String

    <DataMember()>
    Public Property CustomerRef As String

    <DataMember()>
    Public Property CardTransRef As String

    <DataMember()>
    Public Property Last4Digits As String

    <DataMember()>
    Public Property CardType As String

    <DataMember()>
    Public Property Expires As String

    <DataMember()>
    Public Property Archive As Boolean

End Class
