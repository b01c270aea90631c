' Declares a view model for an invoice header: number, date, debtor, total and paid values,
' status, order number, heading and a Byte type.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKDLInvoiceViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKDLInvoiceModel As LKDLInvoiceModel

  ReadOnly Property TransNo As Integer
  ReadOnly Property TransDate As Date
  ReadOnly Property Debtor As Guid
  ReadOnly Property TransValue As Decimal
  ''' <summary>
  ''' TransValue and PaidValue are both Decimal, so a difference such as 120.00 minus 45.50 gives
  ''' exactly 74.50. AcademicYear below is nullable, so an invoice need not belong to a year.
  ''' </summary>
  ReadOnly Property PaidValue As Decimal
  ReadOnly Property Status As String
  ReadOnly Property OrderNo As String
  ReadOnly Property InvoiceHeading As String
  ReadOnly Property AcademicYear As Guid?
  ReadOnly Property InvoiceType As Byte
#End Region

End Interface
