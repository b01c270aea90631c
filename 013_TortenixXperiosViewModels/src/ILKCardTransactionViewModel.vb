''' <summary>
''' Lookup row for one card transaction with its date, value, references, card details, status and
''' refund amount.
''' </summary>
Public Interface ILKCardTransactionViewModel
    Inherits ILKBaseViewModel

    Property LKCardTransactionModel() As Models.LKCardTransactionModel
    ReadOnly Property TransDate() As Date
    ReadOnly Property TransValue() As Decimal
    ''' <summary>
    ''' InvoiceTransID and PaymentScheduleLine are nullable, so a transaction may be tied to either,
    ''' both or neither.
    ''' </summary>
    ReadOnly Property InvoiceTransID() As Guid?
    ReadOnly Property PaymentScheduleLine() As Guid?

    ReadOnly Property CardTransRef() As String
    ReadOnly Property AuthorisationCode() As String
    ReadOnly Property SecurityKey() As String

    ReadOnly Property CustomerRef() As String
    ReadOnly Property Last4Digits As String
    ReadOnly Property CardType() As String
    ReadOnly Property Expires() As String

    ReadOnly Property Status() As String
    ReadOnly Property StatusDetail() As String

    ''' <summary>
    ''' ParentCardTransaction is a nullable key and may be Nothing. RefundedValue is a Decimal kept
    ''' separately from TransValue, so a partial amount can be recorded.
    ''' </summary>
    ReadOnly Property ParentCardTransaction() As Guid?
    ReadOnly Property RefundedValue() As Decimal
End Interface
