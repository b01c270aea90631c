''' <summary>
''' A serializable set of amounts, identifiers and text for one pupil application's charges:
''' tuition, subsidy, remission, sibling and multi-activity amounts, fees, VAT, the parties involved
''' and descriptive strings. These are plain auto-properties with no base class, so values are set
''' directly without SetDataValue, and nothing here computes one amount from another.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class dtoPupilApplicationCalculate

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionCost() As Decimal

    ''' <summary>
    ''' StartDate holds DateTime.MinValue until it is set.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property StartDate() As DateTime

    <Runtime.Serialization.DataMemberAttribute()>
    Public Property MultiActivityAmt() As Decimal
    ''' <summary>
    ''' TuitionSubsidy, PayerTuitionRemission and TuitionRemission are nullable Guids that can hold
    ''' Nothing, which is distinct from Guid.Empty, while their paired Amt values are plain Decimals
    ''' starting at 0.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionSubsidy() As Nullable(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionSubsidyAmt() As Decimal
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property SiblingDiscountAmt() As Decimal
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property PayerTuitionRemissionAmt() As Decimal
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property PayerTuitionRemission() As Nullable(Of Guid)
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionRemissionAmt() As Decimal
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionRemission() As Nullable(Of Guid)
    ''' <summary>
    ''' Non-nullable Guid properties such as this one, Debtor, CustomerContactID and PupilID start
    ''' as Guid.Empty.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionActivityRate() As Guid
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Debtor() As Guid
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property EnrolmentFee() As Decimal
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property CustomerType() As String
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property CustomerContactID() As Guid
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property PupilID() As Guid
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionBillingNarrative() As String
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property TuitionCalculationDsc() As String
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property PayerTuitionRemissionDsc() As String
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property CalculationWarning() As String
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property CoachFee() As Decimal
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property VATValue() As Decimal
End Class
