''' <summary>
''' Lookup row for one adjustment to a debtor's invoice. It carries transaction numbering, academic
''' period, authorisation details, goods and VAT figures, funding and discount keys with amounts,
''' calculated totals, ledger and service keys, a source description and an export date.
''' </summary>
Public Interface ILKDLAdjustmentViewModel
    Inherits ILKBaseViewModel

    Property LKDLAdjustmentModel() As Models.LKDLAdjustmentModel
    ReadOnly Property TransNo() As Integer
    ReadOnly Property TransType() As Integer
    ReadOnly Property TransDate() As Date
    ReadOnly Property Debtor() As Guid
    ReadOnly Property Status() As String
    ReadOnly Property AcademicYear() As Guid
    ''' <summary>
    ''' AcademicYear is required, but AcademicYearTerm is nullable, so an adjustment may apply to a
    ''' whole year.
    ''' </summary>
    ReadOnly Property AcademicYearTerm() As Guid?
    ReadOnly Property InvoiceTransID() As Guid

    'Log Info
    ReadOnly Property Tags() As String
    ReadOnly Property CreatedBy() As Guid
    ''' <summary>
    ''' CreatedBy always holds a key, while AuthorisedDate and AuthorisedBy may be Nothing.
    ''' </summary>
    ReadOnly Property AuthorisedDate() As Date?
    ReadOnly Property AuthorisedBy() As Guid?

    ReadOnly Property CreditReason() As Guid?

    'Goods
    ReadOnly Property VATCode() As Guid
    ReadOnly Property VATRate() As Decimal
    ReadOnly Property Cost() As Decimal

    'Funding and Discounts
    ReadOnly Property Subsidy() As Guid?
    ''' <summary>
    ''' Each funding or discount key is nullable, but its amount is a plain Decimal that defaults to
    ''' 0. An absent key and a zero amount can therefore appear together.
    ''' </summary>
    ReadOnly Property SubsidyAmt() As Decimal
    ReadOnly Property SubsidyTransLineID() As Guid?
    ReadOnly Property Bursary1() As Guid?
    ReadOnly Property Bursary2() As Guid?
    ReadOnly Property Bursary1Amt() As Decimal
    ReadOnly Property Bursary2Amt() As Decimal
    ReadOnly Property Remission() As Guid?
    ReadOnly Property RemissionAmt() As Decimal
    ReadOnly Property DiscountCodeID() As Guid?
    ReadOnly Property DiscountCodeAmt() As Decimal
    ReadOnly Property DiscountDsc() As String
    ReadOnly Property SiblingDiscount() As Decimal
    ReadOnly Property MultiDiscount() As Decimal
    ReadOnly Property Discount() As Decimal

    'Calculated totals
    ReadOnly Property GoodsValue() As Decimal
    ''' <summary>
    ''' No formula linking GoodsValue and VATValue to Cost or VATRate appears in this contract.
    ''' </summary>
    ReadOnly Property VATValue() As Decimal
    ReadOnly Property Narrative() As String

    ReadOnly Property LedgerCode() As Guid
    ReadOnly Property AdjReason() As String

    ReadOnly Property ServiceType() As Guid

    'Adjustment Source
    ReadOnly Property SourceType() As Byte
    ''' <summary>
    ''' SourceType is a Byte code beside a nullable SourceID, so a source type can be set without a
    ''' source key.
    ''' </summary>
    ReadOnly Property SourceID() As Guid?
    ReadOnly Property ActivityRate() As Guid?
    ReadOnly Property PupilID() As Guid?
    ReadOnly Property Reference() As String

    ''' <summary>
    ''' ExportedDate is nullable and may be Nothing.
    ''' </summary>
    ReadOnly Property ExportedDate() As Date?
End Interface
