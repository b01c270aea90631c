''' <summary>
''' Holds one dated amount in a schedule, with its sequence number, schedule and schedule line
''' references, and the original and added amounts. The empty constructor sets nothing, and the full
''' one sets every property. The short one sets only ScheduleDate and ScheduleAmount, leaving
''' InstallmentNo, OriginalAmount and AddedAmount at zero.
''' </summary>
Public Class Installment
    Public Property InstallmentNo As Integer
    Public Property PaymentSchedule As Guid
    Public Property PaymentScheduleLine As Guid
    Public Property ScheduleDate As Date
    Public Property ScheduleAmount As Decimal
    Public Property OriginalAmount As Decimal
    Public Property AddedAmount As Decimal
    Public Sub New()

    End Sub
    Public Sub New(installmentNo As Integer, paymentSchedule As Guid, paymentScheduleLine As Guid, scheduleDate As Date, scheduleAmount As Decimal, originalAmount As Decimal, addedAmount As Decimal)
        Me.InstallmentNo = installmentNo
        Me.PaymentSchedule = paymentSchedule
        Me.PaymentScheduleLine = paymentScheduleLine
        Me.ScheduleDate = scheduleDate
        Me.ScheduleAmount = scheduleAmount
        Me.OriginalAmount = originalAmount
        Me.AddedAmount = addedAmount
    End Sub
    Public Sub New(scheduleDate As Date, scheduleAmount As Decimal)
        Me.ScheduleDate = scheduleDate
        Me.ScheduleAmount = scheduleAmount
    End Sub
End Class
