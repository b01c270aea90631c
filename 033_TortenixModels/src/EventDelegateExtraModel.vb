' Holds an extra attached to an event delegate. The constructor makes a new key, sets both
' references to Guid.Empty, zeroes every amount and leaves VATCode without a value.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class EventDelegateExtraModel
    Inherits ListBaseModel
    <DataMember()> Public Property EventDelegateExtra As Guid
    <DataMember()> Public Property EventExtra As Guid
    <DataMember()> Public Property [EventDelegate] As Guid
    <DataMember()> Public Property Cost As Decimal
    <DataMember()> Public Property VATCode As Guid?
    ''' <summary>
    ''' The rate is a Single and the amounts are Decimal, and nothing here derives one amount from
    ''' another.
    ''' </summary>
    <DataMember()> Public Property VATRate As Single
    <DataMember()> Public Property VATValue As Decimal
    <DataMember()> Public Property GoodsValue As Decimal
    <DataMember()> Public Property Notes As String

    Public Sub New()
        EventDelegateExtra = Guid.NewGuid
        EventExtra = Guid.Empty
        [EventDelegate] = Guid.Empty
        Cost = 0
        VATCode = Nothing
        VATRate = 0
        VATValue = 0
        GoodsValue = 0
        Notes = ""
    End Sub
End Class
