' Holds one card payment transaction row, with its amounts, card and status text fields, and
' optional links by Guid to an invoice transaction, a payment schedule line and a parent card
' transaction. ID is read from CardTransaction to satisfy ILKRowBaseModel, so the two always
' match.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core

''' <remarks>
''' Table: LKCardTransaction
''' </remarks>
Public Class LKCardTransactionModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region " Properties "

    <DataMember()> Public Property CardTransaction() As Guid
    <DataMember()> Public Property TransDate As Date
    <DataMember()> Public Property TransValue As Decimal

    ''' <summary>
    ''' These nullable Guids can hold Nothing, unlike CardTransaction, which is Guid.Empty until
    ''' assigned.
    ''' </summary>
    <DataMember()> Public Property InvoiceTransID As Guid?

    <DataMember()> Public Property PaymentScheduleLine As Guid?

    <DataMember()> Public Property CardTransRef As String
    <DataMember()> Public Property AuthorisationCode As String
    <DataMember()> Public Property SecurityKey As String
    <DataMember()> Public Property CustomerRef As String
    <DataMember()> Public Property Last4Digits As String
    <DataMember()> Public Property CardType As String
    <DataMember()> Public Property Expires As String
    <DataMember()> Public Property Status As String
    <DataMember()> Public Property StatusDetail As String

    ''' <summary>
    ''' Points at another card transaction by its Guid, or holds Nothing when no parent is set.
    ''' </summary>
    <DataMember()> Public Property ParentCardTransaction As Guid?

    ''' <summary>
    ''' Both TransValue and RefundedValue are Decimals that start at 0 on a new instance.
    ''' </summary>
    <DataMember()> Public Property RefundedValue As Decimal

    Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

    ''' <remarks>
    ''' Takes the Value of the CardTransaction
    ''' </remarks>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.CardTransaction
        End Get
    End Property

#End Region

End Class
