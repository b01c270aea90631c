' Holds one audition application as a flat set of serializable properties: linked record ids, fee,
' discount and bursary amounts, VAT figures, XML text and leave or change request details. It has
' no logic of its own; other code fills and reads the values.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncAuditionApplicantModel
    Inherits BaseModel

#Region "Properties"
    <DataMember> Public Property AuditionApplicant As Guid
    <DataMember> Public Property Audition As Guid
    <DataMember> Public Property PupilID As Guid
    <DataMember> Public Property Debtor As Guid
    <DataMember> Public Property Booker As Guid
    ''' <summary>
    ''' Nullable Guid ids can be left empty, while non-nullable ids default to Guid.Empty when
    ''' unset.
    ''' </summary>
    <DataMember> Public Property InvoiceTransID As Guid?
    <DataMember> Public Property Status As String
    <DataMember> Public Property Experience As String
    <DataMember> Public Property Reason As String
    <DataMember> Public Property ApplicationDateTime As Date
    <DataMember> Public Property ApplicationRef As String
    <DataMember> Public Property Fee As Decimal
    ''' <summary>
    ''' Each discount or bursary pairs an optional id with a Decimal amount that defaults to zero.
    ''' </summary>
    <DataMember> Public Property DiscountCodeID As Guid?
    <DataMember> Public Property DiscountCodeAmt As Decimal
    <DataMember> Public Property Bursary1 As Guid?
    <DataMember> Public Property Bursary2 As Guid?
    <DataMember> Public Property Bursary1Amt As Decimal
    <DataMember> Public Property Bursary2Amt As Decimal
    <DataMember> Public Property VATCode As Guid
    ''' <summary>
    ''' VATRate is a Single while the money values are Decimal, so combining them needs a
    ''' conversion.
    ''' </summary>
    <DataMember> Public Property VATRate As Single
    <DataMember> Public Property GoodsValue As Decimal
    <DataMember> Public Property VATValue As Decimal
    <DataMember> Public Property InterestSource As Guid?
    <DataMember> Public Property AdditionalInformationForm As Guid?
    ''' <summary>
    ''' XML is kept as plain text; nothing here parses or checks it.
    ''' </summary>
    <DataMember> Public Property AdditionalInformationXML As String
    <DataMember> Public Property AuditionResultXML As String
    ''' <summary>
    ''' Nullable dates can mean "not set", unlike ApplicationDateTime, which defaults to
    ''' Date.MinValue.
    ''' </summary>
    <DataMember> Public Property LeaveRequestDate As Date?
    <DataMember> Public Property LeaveRequestInfo As String
    <DataMember> Public Property LeaveReason As Guid?
    <DataMember> Public Property LeaveReasonInfo As String
    <DataMember> Public Property FinishDate As Date?
    <DataMember> Public Property ChangeRequestDate As Date?
    <DataMember> Public Property ChangeRequestInfo As String
    <DataMember> Public Property Tags As String
#End Region


End Class
