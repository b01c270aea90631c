' Holds one invoice dashboard row for a debtor, with the same header fields as the by-date variant
' and two child lists typed to the by-debtor transaction-line and payment-schedule classes. It has
' properties only, and its construction defaults stand until callers overwrite them.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization


Public Class DLInvoice_SelectDashboardDisplayByDebtorModel
    Inherits ListBaseModel

#Region "Attributes"
    <DataMember()>
    Public Property TransID As Guid = System.Guid.NewGuid()
    <DataMember()>
    Public Property TransNo As Integer = 0
    <DataMember()>
    Public Property TransDate As Date = System.DateTime.Now
    <DataMember()>
    Public Property TransValue As Decimal = 0
    <DataMember()>
    Public Property PaidValue As Decimal = 0
    <DataMember()>
    Public Property InvoiceType As Byte = 0
    <DataMember()>
    Public Property AcademicYear As Guid = System.Guid.Empty
    <DataMember()>
    Public Property Debtor As Guid = System.Guid.Empty
    <DataMember()>
    Public Property AcademicYearDsc As String = ""
    <DataMember()>
    Public Property Status As String = ""
    <DataMember()>
    Public Property AcademicYearTermDsc As String = Nothing
    <DataMember()>
    Public Property PaymentSchedule As Guid? = Nothing
    <DataMember()>
    Public Property ScheduleStatus As String = ""
    <DataMember()>
    Public Property OfferInstallments As Boolean = False
    ''' <summary>
    ''' Both child lists are created empty for each instance, so callers can append rows without
    ''' first creating the list.
    ''' </summary>
    <DataMember()>
    Public Property DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel) = New List(Of DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel)
    <DataMember()>
    Public Property DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel) = New List(Of DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModel)

#End Region


End Class
