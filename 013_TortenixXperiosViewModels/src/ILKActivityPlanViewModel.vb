''' <summary>
''' Two lookup-row contracts, both extending ILKBaseViewModel: one for an activity plan and one for
''' a single year of a plan. Each pairs a settable model property with read-only values.
''' ILKActivityPlanYearViewModel points back to its plan through the Guid ActivityPlan. Linked
''' entities appear as Guid keys, and the optional ones are nullable Guids.
''' </summary>
Public Interface ILKActivityPlanViewModel
    Inherits ILKBaseViewModel
    ''' <summary>
    ''' Of the members declared here, only this one can be assigned. ModifyProperties and
    ''' ObjectState, inherited from ILKBaseViewModel, are the other settable members.
    ''' </summary>
    Property LKActivityPlanModel() As Models.LKActivityPlanModel
    ReadOnly Property ActivityPlanDsc As String
    ReadOnly Property ServiceType As Guid
    ''' <summary>
    ''' Debtor, VenueID, GroupID, Audition, EventID, ExamSession and VATCode are nullable and may be
    ''' Nothing, so test HasValue before reading Value, which throws on Nothing. ServiceType,
    ''' Activity and LedgerCode always hold a Guid.
    ''' </summary>
    ReadOnly Property Debtor As Guid?
    ReadOnly Property ContactCategory As Integer
    ReadOnly Property VenueID As Guid?
    ReadOnly Property StartDate As Date
    ''' <summary>
    ''' StartDate always has a value, but EndDate may be Nothing, so an open-ended plan can be
    ''' represented. The contract does not enforce that StartDate comes on or before EndDate.
    ''' </summary>
    ReadOnly Property EndDate As Date?
    ReadOnly Property Activity As Guid
    ReadOnly Property GroupID As Guid?
    ReadOnly Property Audition As Guid?
    ReadOnly Property EventID As Guid?
    ReadOnly Property ExamSession As Guid?
    ''' <summary>
    ''' These are two independent flags, and nothing here ties IgnoreBankHolidays to LinkedToTerms.
    ''' </summary>
    ReadOnly Property LinkedToTerms As Boolean
    ReadOnly Property IgnoreBankHolidays As Boolean
    ReadOnly Property LedgerCode As Guid
    ReadOnly Property VATCode As Guid?
    ''' <summary>
    ''' The strings from here down give each row display text next to the keys above it.
    ''' </summary>
    ReadOnly Property ActivityDsc As String
    ReadOnly Property ActivityGroupDsc As String
    ReadOnly Property ServiceTypeDsc As String
    ReadOnly Property ServiceTypeCategory As Byte
    ''' <summary>
    ''' DebtorIndividual is a flag beside separate first-name, last-name and contact-name strings.
    ''' Which of them gives the debtor's display name is not fixed by this contract.
    ''' </summary>
    ReadOnly Property DebtorIndividual As Boolean
    ReadOnly Property DebtorFirstName As String
    ReadOnly Property DebtorLastName As String
    ReadOnly Property DebtorContactName As String
    ReadOnly Property DebtorAddressLine1 As String
    ReadOnly Property DebtorAddressLin2 As String
    ReadOnly Property DebtorTown As String
    ReadOnly Property DebtorPostCode As String
    ReadOnly Property DebtorLandLine1 As String
    ReadOnly Property DebtorMobile1 As String
    ReadOnly Property DebtorEmail As String
    ReadOnly Property VenueName As String
End Interface

Public Interface ILKActivityPlanYearViewModel
    Inherits ILKBaseViewModel
    ''' <summary>
    ''' Of the members declared here, only this model property is settable.
    ''' </summary>
    Property LKActivityPlanYearModel() As Models.LKActivityPlanYearModel
    ReadOnly Property ActivityPlan As Guid
    ReadOnly Property AcademicYear As Guid
    ''' <summary>
    ''' ActivityRate is nullable, while ActivityPlan and AcademicYear are not, so a plan year may
    ''' have no rate.
    ''' </summary>
    ReadOnly Property ActivityRate As Guid?
    ReadOnly Property Frequency As String
    ''' <summary>
    ''' Discount is a Single, and the cost and invoiced amounts below are Decimal. VB widens Decimal
    ''' to Single, so Discount times Term1Cost yields a Single unless it is converted explicitly.
    ''' </summary>
    ReadOnly Property Discount As Single
    ReadOnly Property DiscountType As String
    ReadOnly Property Status As String
    ReadOnly Property ConfirmedDate As Date?
    ReadOnly Property Quantity As Integer
    ''' <summary>
    ''' There are six fixed term slots rather than a collection. Term N's start date, session count,
    ''' cost and invoiced amount share the digit N, so handling a term means reading all four groups
    ''' for that N. Only the start dates are nullable.
    ''' </summary>
    ReadOnly Property Term1StartDate As Date?
    ReadOnly Property Term2StartDate As Date?
    ReadOnly Property Term3StartDate As Date?
    ReadOnly Property Term4StartDate As Date?
    ReadOnly Property Term5StartDate As Date?
    ReadOnly Property Term6StartDate As Date?
    ReadOnly Property Term1Sessions As Integer
    ReadOnly Property Term2Sessions As Integer
    ReadOnly Property Term3Sessions As Integer
    ReadOnly Property Term4Sessions As Integer
    ReadOnly Property Term5Sessions As Integer
    ReadOnly Property Term6Sessions As Integer
    ReadOnly Property Term1Cost As Decimal
    ReadOnly Property Term2Cost As Decimal
    ReadOnly Property Term3Cost As Decimal
    ReadOnly Property Term4Cost As Decimal
    ReadOnly Property Term5Cost As Decimal
    ReadOnly Property Term6Cost As Decimal
    ReadOnly Property Term1Invoiced As Decimal
    ReadOnly Property Term2Invoiced As Decimal
    ReadOnly Property Term3Invoiced As Decimal
    ReadOnly Property Term4Invoiced As Decimal
    ReadOnly Property Term5Invoiced As Decimal
    ReadOnly Property Term6Invoiced As Decimal
    ReadOnly Property [Virtual] As Boolean
    ReadOnly Property SchoolYear As Integer
    ReadOnly Property NoOfPupils As Integer
End Interface
