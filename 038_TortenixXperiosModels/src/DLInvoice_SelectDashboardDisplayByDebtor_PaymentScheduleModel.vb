' Carries one payment-schedule line for the by-debtor invoice row; the class is declared Partial,
' so other declarations in the project can add members to it.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization


Partial Public Class DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel
    Inherits BaseModel

#Region "Attributes"
    <DataMember()>
    Public Property TransID As Guid = System.Guid.NewGuid()
    <DataMember()>
    Public Property PaymentSchedule As Guid = System.Guid.Empty
    <DataMember()>
    Public Property DueDate As Date = System.DateTime.Now
    ''' <summary>
    ''' Only ProcessDate is nullable; DueDate and ScheduleDate default to the construction time
    ''' instead.
    ''' </summary>
    <DataMember()>
    Public Property ProcessDate As Date? = Nothing
    <DataMember()>
    Public Property ScheduleDate As Date = System.DateTime.Now
    <DataMember()>
    Public Property Status As String = ""
    <DataMember()>
    Public Property Amount As Decimal = 0
    <DataMember()>
    Public Property PaymentScheduleLine As Guid = System.Guid.Empty
    <DataMember()>
    Public Property InstallmentOption As String = ""
#End Region

End Class
