' Holds one card transaction row: its date, value, card details, authorisation, status and
' refunded amount, tied to a debtor and an invoice transaction. ID and Archive meet
' ILKRowBaseModel, and ID mirrors CardTransaction.
Imports Tortenix.Core

Public Class LKCardTransactionModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property CardTransaction As Guid
    Public Property Debtor As Guid
    Public Property TransDate As Date
    Public Property TransValue As Decimal
    Public Property InvoiceTransID As Guid
    Public Property CardTransRef As String
    Public Property AuthorisationCode As String
    Public Property SecurityKey As String
    Public Property CustomerRef As String
    Public Property Last4Digits As String
    Public Property CardType As String
    Public Property Expires As String
    Public Property Status As String
    Public Property StatusDetail As String
    Public Property TransType As Integer
    Public Property TransNo As Integer
    ''' <summary>
    ''' Nullable, so a row may have no parent link, and readers must check HasValue before using
    ''' Value.
    ''' </summary>
    Public Property ParentCardTransaction As Nullable(Of Guid)
    Public Property RefundedValue As Decimal
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID is read-only and returns CardTransaction, so the two can never differ.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return CardTransaction
        End Get
    End Property
End Class
