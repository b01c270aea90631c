' Carries the same time span fields as LKActivityPlanTimeSpanModel, each marked DataMember for
' sync. It has no Archive flag and no ILKRowBaseModel ID.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class syncActivityPlanTimeSpanModel
    Inherits BaseModel


    <DataMember()>
    Public Property [ActivityPlanTimeSpan] As Guid

    <DataMember()>
    Public Property [ActivityPlan] As Guid

    <DataMember()>
    Public Property [AcademicYear] As Guid

    ''' <summary>
    ''' ActivityRate and ConfirmedDate are nullable, so a time span can be sent with no rate or
    ''' confirmation date.
    ''' </summary>
    <DataMember()>
    Public Property [ActivityRate] As Guid?

    <DataMember()>
    Public Property [Discount] As Decimal

    <DataMember()>
    Public Property [InvoicedAmount] As Decimal

    <DataMember()>
    Public Property [OrderNo] As String

    <DataMember()>
    Public Property [Summary] As String

    <DataMember()>
    Public Property [Status] As String

    <DataMember()>
    Public Property [ConfirmedDate] As DateTime?
End Class
