' Declares a view model for a card transaction against an invoice and debtor. Provider references
' and card details are strings, and the type and number are integers.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKCardTransactionViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKCardTransactionModel As LKCardTransactionModel

  ReadOnly Property Debtor As Guid
  ReadOnly Property TransDate As Date
  ReadOnly Property TransValue As Decimal
  ReadOnly Property InvoiceTransID As Guid

  ReadOnly Property CardTransRef As String
  ReadOnly Property AuthorisationCode As String
  ReadOnly Property SecurityKey As String
  ReadOnly Property CustomerRef As String
  ReadOnly Property Last4Digits As String
  ReadOnly Property CardType As String
  ReadOnly Property Expires As String
  ReadOnly Property Status As String
  ReadOnly Property StatusDetail As String
  ReadOnly Property TransType As Integer
  ReadOnly Property TransNo As Integer
  ''' <summary>
  ''' ParentCardTransaction is nullable, so a transaction may stand alone or point to another card
  ''' transaction. RefundedValue is a plain Decimal and carries a value even when nothing was
  ''' refunded.
  ''' </summary>
  ReadOnly Property ParentCardTransaction As Guid?
  ReadOnly Property RefundedValue As Decimal

#End Region

End Interface
