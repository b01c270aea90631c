' Holds one event extra as a record whose properties all carry DataMember: its description, info,
' tags and fee, the owning event, a ledger code and an optional VAT code, and integer selection
' group, capacity and position.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncEventExtraModel : Inherits BaseModel

#Region " Properties "

    <DataMember> Public Property EventExtra As Guid
    <DataMember> Public Property EventExtraDsc As String
    <DataMember> Public Property EventExtraInfo As String
    <DataMember> Public Property EventID As Guid
    <DataMember> Public Property EventExtraTags As String
    <DataMember> Public Property EventExtraFee As Decimal
    <DataMember> Public Property LedgerCode As Guid
    <DataMember> Public Property VATCode As Guid?
    <DataMember> Public Property SelectionGroup As Integer
    <DataMember> Public Property Capacity As Integer
    <DataMember> Public Property Position As Integer
#End Region

End Class
