' Exposes a payment schedule over a settable LKPaymentScheduleModel. Debtor and AcademicYear are
' required and AcademicYearTerm is optional, with card details held as strings beside a
' CardAttached flag.
Imports Tortenix.Xperios.Models
'''' <summary>
'''' View Model for LKPaymentSchedule Models
'''' </summary>
Public Interface ILKPaymentScheduleViewModel
    Inherits ILKBaseViewModel

    Property LKPaymentScheduleModel As LKPaymentScheduleModel

    ReadOnly Property Debtor As Guid
    ReadOnly Property InvoiceType As Byte
    ReadOnly Property InstallmentOption As String
    ReadOnly Property Status As String
    ReadOnly Property AcademicYear As Guid
    ReadOnly Property AcademicYearTerm As Guid?
    ReadOnly Property CardAttached As Boolean
    ReadOnly Property CustomerRef As String
    ReadOnly Property CardTransRef As String
    ''' <summary>
    ''' Last4Digits is a String, so a value like 0042 keeps its leading zeros.
    ''' </summary>
    ReadOnly Property Last4Digits As String
    ReadOnly Property CardType As String
    ReadOnly Property Expires As String
End Interface
