' Declares a view model for one invoice line, identified by TransID and TransLineNo. It carries
' cost, bursary, remission and discount amounts, goods and VAT values, narrative, ledger code,
' creator, authorisation details, service type and source.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKDLInvoiceLineViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKDLInvoiceLineModel As LKDLInvoiceLineModel

  ReadOnly Property TransID As Guid
  ReadOnly Property TransLineNo As Integer
  ReadOnly Property TransDate As Date
  ReadOnly Property Status As String
  ReadOnly Property VATCode As Guid
  ''' <summary>
  ''' VATRate is Single while the amounts are Decimal. In Visual Basic, Decimal multiplied by Single
  ''' yields a Single, so convert the rate to Decimal before deriving VATValue-style figures.
  ''' </summary>
  ReadOnly Property VATRate As Single
  ReadOnly Property Cost As Decimal
  ReadOnly Property Bursary1 As Guid?
  ReadOnly Property Bursary2 As Guid?
  ReadOnly Property Bursary1Amt As Decimal
  ReadOnly Property Bursary2Amt As Decimal
  ReadOnly Property Remission As Guid?
  ReadOnly Property RemissionAmt As Decimal
  ReadOnly Property DiscountCodeID As Guid?
  ReadOnly Property DiscountCodeAmt As Decimal
  ReadOnly Property DiscountDsc As String
  ReadOnly Property Discount As Decimal
  ReadOnly Property GoodsValue As Decimal
  ReadOnly Property VATValue As Decimal
  ReadOnly Property Narrative As String
  ReadOnly Property LedgerCode As Guid
  ReadOnly Property CreatedBy As Guid
  ''' <summary>
  ''' AuthorisedDate and AuthorisedBy are both nullable, so a line can lack authorisation details,
  ''' while CreatedBy is always present.
  ''' </summary>
  ReadOnly Property AuthorisedDate As Date?
  ReadOnly Property AuthorisedBy As Guid?
  ReadOnly Property AdjReason As String
  ReadOnly Property ServiceType As Guid
  ''' <summary>
  ''' SourceType is a Byte paired with a nullable SourceID, so a line may name a source type with no
  ''' source record.
  ''' </summary>
  ReadOnly Property SourceType As Byte
  ReadOnly Property SourceID As Guid?

#End Region
End Interface
