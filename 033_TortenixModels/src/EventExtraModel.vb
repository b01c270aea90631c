' Serializable description of an extra offered with an event, carrying fee, ledger, VAT and
' grouping fields; the constructor gives a fresh key and neutral defaults.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Public Class EventExtraModel : Inherits ListBaseModel
#Region "Properties"
    <DataMember> Public Property EventExtra As Guid
    <DataMember> Public Property EventExtraDsc As String
    <DataMember> Public Property EventExtraInfo As String
    <DataMember> Public Property EventID As Guid
    <DataMember> Public Property EventExtraTags As String
    <DataMember> Public Property EventExtraFee As Decimal
    <DataMember> Public Property LedgerCode As Guid
    ''' <summary>
    ''' Nullable, so an extra can have no VAT code at all, which is distinct from the Guid.Empty
    ''' used for the other unset references.
    ''' </summary>
    <DataMember> Public Property VATCode As Guid?
    <DataMember> Public Property SelectionGroup As Integer
    <DataMember> Public Property Capacity As Integer
    <DataMember> Public Property Position As Integer 'Should really match the list order in view
#End Region

    Public Sub New()
        EventExtra = Guid.NewGuid
        EventExtraDsc = ""
        EventExtraInfo = ""
        EventID = Guid.Empty
        EventExtraTags = ""
        EventExtraFee = 0.0
        LedgerCode = Guid.Empty
        ' New Guid? yields Nothing, leaving the VAT code unset rather than empty.
        VATCode = New Guid?
        SelectionGroup = 0
        Capacity = 0
        Position = 0
    End Sub
End Class
