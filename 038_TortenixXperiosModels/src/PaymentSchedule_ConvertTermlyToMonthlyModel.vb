' Carries two nullable payment schedule line keys as a serializable result of a termly-to-monthly
' conversion, each staying Nothing until assigned.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core


Public Class PaymentSchedule_ConvertTermlyToMonthlyModel
    Inherits ListBaseModel


#Region " Base Properties "
#Region " Data Members "
    <DataMember()> Public Property NewPaymentScheduleLine1 As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property NewPaymentScheduleLine2 As System.Nullable(Of Guid) = Nothing
#End Region ' Data Members
#End Region ' Base Properties


End Class ' PaymentSchedule_ConvertTermlyToMonthlyModel
