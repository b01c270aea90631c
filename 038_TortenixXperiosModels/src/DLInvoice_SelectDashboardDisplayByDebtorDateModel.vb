' Defines three data-carrying classes for an invoice dashboard row selected by debtor and date: a
' header row that inherits ListBaseModel and two child row types that inherit BaseModel. The
' header owns one list of transaction-line rows and one list of payment-schedule rows. Both lists
' are created empty with each instance, so callers fill them after construction. No methods are
' declared: every value moves through public auto-properties tagged DataMember. Construction
' defaults (a new Guid, the current time, zero, and empty or Nothing strings) stay in place until
' a caller overwrites them.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization


Public Class DLInvoice_SelectDashboardDisplayByDebtorDateModel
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
    <DataMember()>
    Public Property DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel) = New List(Of DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel)
    <DataMember()>
    Public Property DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModelList As List(Of DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel) = New List(Of DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel)
#End Region


End Class
Public Class DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModel
    Inherits BaseModel

#Region "Attributes"

    <DataMember()>
    Public Property TransID As Guid = System.Guid.NewGuid()
    <DataMember()>
    Public Property TransType As Integer = 0
    <DataMember()>
    Public Property TransLineID As Guid = System.Guid.Empty
    <DataMember()>
    Public Property Narrative As String = Nothing
    <DataMember()>
    Public Property RemissionAmt As Decimal = 0
    <DataMember()>
    Public Property SubsidyAmt As Decimal = 0
    <DataMember()>
    Public Property Discount As Decimal = 0
    <DataMember()>
    Public Property DiscountCodeAmt As Decimal = 0
    <DataMember()>
    Public Property SiblingDiscount As Decimal = 0
    <DataMember()>
    Public Property MultiDiscount As Decimal = 0
    <DataMember()>
    Public Property VATRate As Single = 0
    <DataMember()>
    Public Property VATValue As Decimal = 0
    <DataMember()>
    Public Property Cost As Decimal = 0
    <DataMember()>
    Public Property GoodsValue As Decimal = 0
    <DataMember()>
    Public Property DiscountDsc As String = ""
    <DataMember()>
    Public Property RemissionDsc As String = Nothing
    <DataMember()>
    Public Property SubsidyDsc As String = Nothing
    <DataMember()>
    Public Property VATCodeDsc As String = Nothing
    <DataMember()>
    Public Property DiscountCodeDsc As String = Nothing
    <DataMember()>
    Public Property PupilFirstName As String = Nothing
    <DataMember()>
    Public Property PupilLastName As String = Nothing
    <DataMember()>
    Public Property TransDate As Date = System.DateTime.Now
    <DataMember()>
    Public Property DeliveryCharge As Decimal = 0
#End Region

End Class
Public Class DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModel
    Inherits BaseModel

#Region "Attributes"
    <DataMember()>
    Public Property TransID As Guid = System.Guid.NewGuid()
    <DataMember()>
    Public Property PaymentSchedule As Guid = System.Guid.Empty
    <DataMember()>
    Public Property DueDate As Date = System.DateTime.Now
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
