Imports Tortenix.Xperios.Models
'''' <summary>
'''' View Model for LKPaymentScheduleLine Models
'''' </summary>
Public Interface ILKPaymentScheduleLineViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The model is the only writable member; each line's dates, amount and status are
    ''' read-only through this contract.
    ''' </summary>
    Property LKPaymentScheduleLineModel As LKPaymentScheduleLineModel

    ReadOnly Property PaymentSchedule As Guid
    ''' <summary>
    ''' The Date the invoice is due
    ''' </summary>
    ReadOnly Property DueDate As Date
    ''' <summary>
    ''' The Date the invoice should be sent
    ''' </summary>
    ReadOnly Property ScheduleDate As Date
    ''' <summary>
    ''' The Date The Transaction was sent
    ''' </summary>
    ReadOnly Property ProcessDate As Date?
    ''' <summary>
    ''' Decimal keeps currency amounts exact.
    ''' </summary>
    ReadOnly Property Amount As Decimal
    ReadOnly Property Status As String
    ReadOnly Property Notes As String
    ''' <summary>
    ''' Byte, so the attempt count ranges 0 to 255.
    ''' </summary>
    ReadOnly Property Attempts As Byte
    ReadOnly Property NotificationEmailSent As DateTime?
End Interface
