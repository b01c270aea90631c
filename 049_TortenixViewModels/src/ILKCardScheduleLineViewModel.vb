' Declares a view model for one line of a card payment schedule. Each line holds an amount due on
' a date, its status, notes and attempt count. It also has nullable links to up to four card
' transactions plus a manual one, and to the emails tied to each.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKCardScheduleLineViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKCardScheduleLineModel As LKCardScheduleLineModel

  ReadOnly Property CardSchedule As Guid
  ReadOnly Property DueDate As Date
  ReadOnly Property ScheduleDate As Date
  ReadOnly Property ProcessDate As Date?
  ReadOnly Property Amount As Decimal
  ReadOnly Property Status As String
  ReadOnly Property Notes As String
  ''' <summary>
  ''' Attempts is a Byte, so it counts from 0 to 255.
  ''' </summary>
  ReadOnly Property Attempts As Byte

  ''' <summary>
  ''' Each numbered transaction slot and each matching failed-email slot is a separate nullable
  ''' Guid. An unused slot has no value, so check HasValue slot by slot.
  ''' </summary>
  ReadOnly Property CardTransaction1 As Guid?
  ReadOnly Property CardTransaction2 As Guid?
  ReadOnly Property CardTransaction3 As Guid?
  ReadOnly Property CardTransaction4 As Guid?
  ReadOnly Property CardTransactionManual As Guid?

  ReadOnly Property CardTransactionNoticeEmail As Guid?
  ReadOnly Property CardTransaction1FailedEmail As Guid?
  ReadOnly Property CardTransaction2FailedEmail As Guid?
  ReadOnly Property CardTransaction3FailedEmail As Guid?
  ReadOnly Property CardTransaction4FailedEmail As Guid?
  ReadOnly Property CardTransactionSuccessEmail As Guid?

#End Region
End Interface
