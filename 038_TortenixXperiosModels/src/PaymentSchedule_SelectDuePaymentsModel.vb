' Carries one due payment schedule line together with its amount, card and customer references,
' debtor name and email, reply and enquiry contacts, culture code and attempt count. Every member
' is either nullable or a string defaulting to Nothing. Unlike the sibling models, an unfilled
' value therefore stays distinguishable from zero, Guid.Empty or an empty string.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core


Public Class PaymentSchedule_SelectDuePaymentsModel
    Inherits ListBaseModel


#Region " Base Properties "
#Region " Data Members "
    <DataMember()> Public Property PaymentSchedule As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property PaymentScheduleLine As System.Nullable(Of Guid) = Nothing
    ''' <summary>
    ''' Amount is Nullable(Of Decimal), so callers must check HasValue before arithmetic; a missing
    ''' amount is Nothing, not 0.
    ''' </summary>
    <DataMember()> Public Property Amount As System.Nullable(Of Decimal) = Nothing
    <DataMember()> Public Property CardTransRef As String = Nothing
    <DataMember()> Public Property CustomerRef As String = Nothing
    <DataMember()> Public Property Debtor As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property Narrative As String = Nothing
    <DataMember()> Public Property ServiceType As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property SourceType As System.Nullable(Of Integer) = Nothing
    <DataMember()> Public Property DueDate As System.Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Attempts starts as Nothing, not 0, so an unset count differs from zero attempts.
    ''' </summary>
    <DataMember()> Public Property Attempts As System.Nullable(Of Integer) = Nothing
    <DataMember()> Public Property Last4Digits As String = Nothing
    <DataMember()> Public Property InvoiceTransID As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property DateStamp As System.Nullable(Of DateTime) = Nothing
    <DataMember()> Public Property DebtorTitle As String = Nothing
    <DataMember()> Public Property DebtorFirstName As String = Nothing
    <DataMember()> Public Property DebtorLastName As String = Nothing
    <DataMember()> Public Property DebtorEmail As String = Nothing
    <DataMember()> Public Property ReplyEmail As String = Nothing
    <DataMember()> Public Property EnquiryTelNo As String = Nothing
    <DataMember()> Public Property ZendevioID As System.Nullable(Of Guid) = Nothing
    <DataMember()> Public Property CultureCode As String = Nothing
#End Region ' Data Members
#End Region ' Base Properties


End Class ' PaymentSchedule_SelectDuePaymentsModel
