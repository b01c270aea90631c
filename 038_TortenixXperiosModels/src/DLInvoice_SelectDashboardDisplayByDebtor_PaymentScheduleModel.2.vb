' A partial model type derived from BaseModel with an empty parameterless constructor; the regions
' headed for payment-schedule entity properties such as TransID, DueDate, Status and Amount are
' empty in this declaration.
Imports Tortenix.Xperios.Core

Partial Public Class DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel
    Inherits BaseModel

    ''' <summary>
    ''' Does no work itself, so a new instance has only the state that BaseModel's construction
    ''' gives it.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Entity Property: TransID                                                "
#End Region

#Region " Entity Property: PaymentSchedule                                                "
#End Region

#Region " Entity Property: DueDate                                                "
#End Region

#Region " Entity Property: ProcessDate                                                "
#End Region

#Region " Entity Property: ScheduleDate                                                "
#End Region

#Region " Entity Property: Status                                                "
#End Region

#Region " Entity Property: Amount                                                "
#End Region

#Region " Entity Property: PaymentScheduleLine                                                "
#End Region

#Region " Entity Property: InstallmentOption                                                "
#End Region

End Class
