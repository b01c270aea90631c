' Holds one adjustment transaction as a flat set of serializable properties: identity and date,
' debtor and academic period, authorisation, VAT and cost, the subsidy, bursary, remission and
' discount amounts, and ledger and source links. Implementing ILKRowBaseModel lets shared row code
' read the key through ID and the Archive flag without knowing the concrete type.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations

Public Class LKDLAdjustmentModel : Inherits BaseModel : Implements ILKRowBaseModel

#Region "Properties"
    <DataMember> Public Property TransID As Guid
    <DataMember> Public Property TransNo As Integer
    <DataMember> Public Property TransType As Integer
    <DataMember> Public Property TransDate As Date

    <DataMember> Public Property Debtor As Guid
    <DataMember> Public Property Status As String
    <DataMember> Public Property AcademicYear As Guid
    ''' <summary>
    ''' Nullable Guid properties such as this term are optional links that stay Nothing when unset,
    ''' while plain Guid properties default to Guid.Empty instead.
    ''' </summary>
    <DataMember> Public Property AcademicYearTerm As Guid?
    <DataMember> Public Property InvoiceTransID As Guid
    <DataMember> Public Property Tags As String

    <DataMember> Public Property CreatedBy As Guid
    <DataMember> Public Property AuthorisedDate As Date?
    <DataMember> Public Property AuthorisedBy As Guid?
    <DataMember> Public Property CreditReason As Guid?

    <DataMember> Public Property VATCode As Guid
    <DataMember> Public Property VATRate As Decimal
    <DataMember> Public Property Cost As Decimal
    ''' <summary>
    ''' Each reduction pairs a nullable reference with a Decimal amount that stays 0 when unset;
    ''' nothing in this class keeps the two in step, so callers must set or clear both together.
    ''' </summary>
    <DataMember> Public Property Subsidy As Guid?
    <DataMember> Public Property SubsidyAmt As Decimal

    <DataMember> Public Property SubsidyTransLineID As Guid?

    <DataMember> Public Property Bursary1 As Guid?
    <DataMember> Public Property Bursary2 As Guid?
    <DataMember> Public Property Bursary1Amt As Decimal
    <DataMember> Public Property Bursary2Amt As Decimal

    <DataMember> Public Property Remission As Guid?
    <DataMember> Public Property RemissionAmt As Decimal

    <DataMember> Public Property DiscountCodeID As Guid?
    <DataMember> Public Property DiscountCodeAmt As Decimal
    <DataMember> Public Property DiscountDsc As String

    <DataMember> Public Property SiblingDiscount As Decimal
    <DataMember> Public Property MultiDiscount As Decimal
    <DataMember> Public Property Discount As Decimal

    <DataMember> Public Property GoodsValue As Decimal
    <DataMember> Public Property VATValue As Decimal
    <DataMember> Public Property Narrative As String
    <DataMember> Public Property LedgerCode As Guid
    <DataMember> Public Property AdjReason As String

    <DataMember> Public Property ServiceType As Guid

    <DataMember> Public Property SourceType As Byte
    <DataMember> Public Property SourceID As Guid?
    <DataMember> Public Property ActivityRate As Guid?
    <DataMember> Public Property PupilID As Guid?

    <DataMember> Public Property Reference As String
    <DataMember> Public Property ExportedDate As Date?


    ''' <summary>
    ''' Starts as False, so a newly built row counts as live until it is archived.
    ''' </summary>
    <DataMember> Public Property Archive As Boolean = False Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID has no backing value of its own: it reads TransID on each call, so changing TransID
    ''' changes the row key.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.TransID
        End Get
    End Property

#End Region

End Class
