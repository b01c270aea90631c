' Describes one extra option tied to an event by EventID, with a fee, a ledger code, an optional
' VAT code, a selection group, a capacity and a position, as a BaseModel row implementing
' ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKEventExtraModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property EventExtra As Guid

    <DataMember>
    Public Property EventExtraDsc As String

    <DataMember>
    Public Property EventExtraInfo As String

    <DataMember>
    Public Property EventID As Guid

    <DataMember>
    Public Property EventExtraTags As String

    <DataMember>
    Public Property EventExtraFee As Decimal

    <DataMember>
    Public Property LedgerCode As Guid

    <DataMember>
    Public Property VATCode As Guid?

    <DataMember>
    Public Property SelectionGroup As Integer

    <DataMember>
    Public Property Capacity As Integer

    <DataMember>
    Public Property Position As Integer

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no setter and returns EventExtra, so changing EventExtra is the only way to change
    ''' this row's identity.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return EventExtra
        End Get
    End Property

End Class
