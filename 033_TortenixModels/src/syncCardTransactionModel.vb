' Carries the same card transaction fields as LKCardTransactionModel, each marked DataMember for
' data-contract serialization. It has no Archive flag and no ID alias. Neither class converts to
' the other, so values must be copied field by field, and a field added to one class must be added
' to the other.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncCardTransactionModel
    Inherits BaseModel

    <DataMember>
    Public Property CardTransaction As Guid
    <DataMember>
    Public Property Debtor As Guid
    <DataMember>
    Public Property TransDate As Date
    <DataMember>
    Public Property TransValue As Decimal
    <DataMember>
    Public Property InvoiceTransID As Guid
    <DataMember>
    Public Property CardTransRef As String
    <DataMember>
    Public Property AuthorisationCode As String
    <DataMember>
    Public Property SecurityKey As String
    <DataMember>
    Public Property CustomerRef As String
    <DataMember>
    Public Property Last4Digits As String
    <DataMember>
    Public Property CardType As String
    <DataMember>
    Public Property Expires As String
    <DataMember>
    Public Property Status As String
    <DataMember>
    Public Property StatusDetail As String
    <DataMember>
    Public Property TransType As Integer
    <DataMember>
    Public Property TransNo As Integer
    ''' <summary>
    ''' Nullable, so a transaction with no parent link can still be serialized.
    ''' </summary>
    <DataMember>
    Public Property ParentCardTransaction As Nullable(Of Guid)
    <DataMember>
    Public Property RefundedValue As Decimal

End Class
