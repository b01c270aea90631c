' Carries one transaction line for the by-debtor invoice row, with its amount, discount, VAT,
' delivery and pupil fields; the class is declared Partial, so other declarations can add to it.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization


Partial Public Class DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModel
    Inherits BaseModel

#Region "Attributes"

    <DataMember()>
    Public Property TransID As Guid = System.Guid.NewGuid()
    <DataMember()>
    Public Property TransType As Integer = 0
    <DataMember()>
    Public Property TransLineID As Guid = System.Guid.Empty
    ''' <summary>
    ''' Narrative and most description fields below start as Nothing, while DiscountDsc starts as an
    ''' empty string, so code that calls string members on them must first allow for Nothing.
    ''' </summary>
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
    ''' <summary>
    ''' A single-precision rate beside Decimal amounts; in VB, a Decimal multiplied by a Single
    ''' yields a Single.
    ''' </summary>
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
