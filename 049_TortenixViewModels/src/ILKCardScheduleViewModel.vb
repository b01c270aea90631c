' Declares a view model for a card payment schedule against one invoice and debtor. It holds the
' total due, the due-by date, a status, and card details such as last four digits, type and expiry
' as strings.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKCardScheduleViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKCardScheduleModel As LKCardScheduleModel

  ReadOnly Property InvoiceTransID As Guid
  ReadOnly Property TotalDue As Decimal
  ReadOnly Property DueBy As Date
  ReadOnly Property Notes As String
  ReadOnly Property Debtor As Guid
  ReadOnly Property Status As String
  ReadOnly Property CustomerRef As String
  ReadOnly Property CardTransRef As String
  ReadOnly Property Last4Digits As String
  ReadOnly Property CardType As String
  ReadOnly Property Expires As String

#End Region

End Interface
