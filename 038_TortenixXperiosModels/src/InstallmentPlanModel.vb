''' <summary>
''' Groups three payment options: a full payment, a monthly plan and a termly plan, each with an
''' amount, a title and detail text. Each plan also has a schedule total and an Installment list.
''' Both lists start empty rather than Nothing, so callers can add to them directly. Nothing here
''' checks the totals against the lists.
''' </summary>
Public Class InstallmentPlanModel
    Public Property FullPayment As Decimal
    Public Property FullPaymentTitle As String
    Public Property FullPaymentDetail As String

    Public Property CardTransRef As String
    Public Property Last4Digits As String
    Public Property CardType As String
    Public Property Expires As String

    Public Property MonthlyPayNow As Decimal
    Public Property MonthlyInstallmentTitle As String
    Public Property MonthlyInstallmentDetail As String
    Public Property TotalMonthlySchedule As Decimal

    Public Property TermlyPayNow As Decimal
    Public Property TermlyInstallmentTitle As String
    Public Property TermlyInstallmentDetail As String
    Public Property TotalTermlySchedule As Decimal

    Public Property ReallocatedDebt As Decimal

    Public Property ExistingPaymentScheduleID As Guid?

    Public Property ExistingPaymentScheduleInstallmentOption As String

    Public Property MonthlyInstallments As New List(Of Installment)
    Public Property TermlyInstallments As New List(Of Installment)

    Public Property CalculationDsc As String

End Class
