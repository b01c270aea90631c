' Carries one scheduled payment for a debtor, with its date, amount and installment option, as
' serializable members.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_FeeCalculation_PaymentScheduleModel
    Inherits BaseModel

#Region " Model Properties "

    <DataMember()>
    Public Overloads Property Debtor As Guid? = Nothing

    <DataMember()>
    Public Overloads Property PaymentSchedule As Guid = Guid.Empty

    ''' <summary>
    ''' The default is the local time when the instance is created, so two new instances can hold
    ''' different dates.
    ''' </summary>
    <DataMember()>
    Public Overloads Property ScheduleDate As DateTime = DateTime.Now

    <DataMember()>
    Public Overloads Property Amount As Decimal = Decimal.Zero

    <DataMember()>
    Public Overloads Property InstallmentOption As String = ""

#End Region

End Class
