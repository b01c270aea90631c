' Holds one billing line for a tuition application as DataMember-marked properties on
' ListBaseModel, with no logic of its own. TuitionApplicant refers to the applicant record and
' starts as Guid.Empty, so a new billing record is unattached until set, while its own key comes
' from Guid.NewGuid.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports Tortenix.Core


Public Class TuitionBillingModel : Inherits ListBaseModel

    <DataMember()>
    Public Property TuitionBilling As Guid = Guid.NewGuid
    <DataMember()>
    Public Property TuitionApplicant As Guid = Guid.Empty
    <DataMember()>
    Public Property ActivityPlan As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property ActivityRate As Guid = Guid.Empty
    <DataMember()>
    Public Property StartDate As Date = Date.Now
    <DataMember()>
    Public Property EndDate As Nullable(Of Date) = Nothing
    <DataMember()>
    Public Property AcademicYear As Guid = Guid.Empty
    <DataMember()>
    Public Property Debtor As Guid = Guid.Empty
    ''' <summary>
    ''' Cost, Discount, the bursary and remission amounts and the VAT figures are stored
    ''' independently; nothing here derives GoodsValue or VATValue from them, so callers must keep
    ''' them consistent.
    ''' </summary>
    <DataMember()>
    Public Property Cost As Decimal = 0.0
    <DataMember()>
    Public Property DiscountDsc As String = ""
    <DataMember()>
    Public Property Discount As Decimal = 0.0
    <DataMember()>
    Public Property Bursary1 As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Bursary1Amt As Decimal = 0.0
    <DataMember()>
    Public Property Bursary2 As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property Bursary2Amt As Decimal = 0.0
    <DataMember()>
    Public Property Remission As Nullable(Of Guid) = Nothing
    <DataMember()>
    Public Property RemissionAmt As Decimal = 0.0
    <DataMember()>
    Public Property GoodsValue As Decimal = 0.0
    ''' <summary>
    ''' VATRate is Single while the money fields are Decimal, so a rate such as 0.2 is held as a
    ''' binary float and needs converting before multiplying a Decimal.
    ''' </summary>
    <DataMember()>
    Public Property VATRate As Single = 0.0
    <DataMember()>
    Public Property VATValue As Decimal = 0.0
    <DataMember()>
    Public Property Package As Nullable(Of Guid) = Nothing

End Class
