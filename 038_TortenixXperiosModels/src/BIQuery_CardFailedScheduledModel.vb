' Holds one row of card-payment data as plain properties, each marked for data-contract
' serialization, on top of the base query model. It has no logic of its own, so every value comes
' from whoever fills it.
Imports System.Runtime.Serialization

Public Class BIQuery_CardFailedScheduledModel : Inherits Core.BIQueryBaseModel

    <DataMember>
    Public Property Amount As Decimal = 0
    <DataMember>
    Public Property CardTransRef As String = ""
    <DataMember>
    Public Property CustomerRef As String = ""
    <DataMember>
    Public Property Title As String = ""
    <DataMember>
    Public Property LastName As String = ""
    <DataMember>
    Public Property FirstName As String = ""
    <DataMember>
    Public Property AddressLine1 As String = ""
    <DataMember>
    Public Property AddressLine2 As String = ""
    <DataMember>
    Public Property Town As String = ""
    <DataMember>
    Public Property County As String = ""
    <DataMember>
    Public Property PostCode As String = ""
    <DataMember>
    Public Property LandLine1 As String = ""
    <DataMember>
    Public Property CardType As String = ""
    <DataMember>
    Public Property Last4Digits As String = ""
    <DataMember>
    Public Property Attempts As Byte = 0
    <DataMember>
    Public Property DueDate As Date = Date.Now
    <DataMember>
    Public Property ScheduleDate As Date = Date.Now
    <DataMember>
    Public Property Expires As String = ""
    <DataMember>
    Public Property StatusDetail As String = ""
    <DataMember>
    Public Property TransDate As Date = Date.Now

End Class
