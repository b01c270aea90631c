' Gathers the inputs of one hire fee calculation into a single serializable object: the debtor and
' academic year, installment and direct-debit timing, and the sibling, tuition, subsidy, remission
' and discount-code settings. It also holds the charges, VAT and outstanding debt. Next to these
' scalar values it carries five lists of Hire_FeeCalculation_* row models, named for term, sibling
' activity, activity number, payment schedule and service type category. Every property only reads
' or writes its own backing field, so there is no shared logic, no validation and no required
' order of calls.
#Region " Namespaces "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

Public Class Hire_FeeCalculationModel
    Inherits ListBaseModel

#Region " Properties "
#Region " Data "
    ''' <summary>
    ''' The backing fields are declared together here and exposed by the properties in the Data
    ''' region below; a field that is never set keeps the default shown.
    ''' </summary>
    Private _Debtor As Guid? = Nothing
    Private _AcademicYearNo As Integer = 0
    ''' <summary>
    ''' AcademicYear is a Guid defaulting to Guid.Empty and AcademicYearNo is an Integer defaulting
    ''' to 0; they are set independently and nothing here keeps them in step.
    ''' </summary>
    Private _AcademicYear As Guid = Guid.Empty
    Private _CalculationOrder As Integer = 0
    Private _StartAcademicYearMonth As Integer = 0
    Private _FinalInstallmentDue As Integer = 0
    Private _ApplySiblingDiscountToFirstSibling As Boolean = False
    Private _SiblingDiscountType As String = ""
    Private _SiblingDiscount As Single = 0
    Private _UseVAT As Boolean = False
    ''' <summary>
    ''' The direct-debit and advance-payment settings below are Byte, so each holds only 0 to 255;
    ''' converting a larger number to Byte throws OverflowException.
    ''' </summary>
    Private _DDFirstMonth As Byte = 0
    Private _DDDayOfMonth As Byte = 0
    Private _TermlyAdvancePaymentDays As Byte = 0
    Private _MonthlyAdvancePaymentDays As Byte = 0
    Private _MaxNumberOfMonthlyInstallments As Byte = 0
    Private _ActivityRateChargeBasis As String = ""
    Private _OfferTermBreakStart As Boolean = False
    Private _Duration As Integer = 0
    Private _OfferInstallments As Integer = 0
    Private _FreePeriods As String = ""
    ''' <summary>
    ''' The four tuition discounts are non-nullable Single values defaulting to 0, so an unset
    ''' discount cannot be told apart from a discount that was set to zero.
    ''' </summary>
    Private _DiscountIfPupilInCentreTuition As Single = 0
    Private _DiscountIfPupilInDirectSchoolTuition As Single = 0
    Private _DiscountIfPupilInIndirectSchoolTuition As Single = 0
    Private _DiscountIfPupilInGroup As Single = 0
    ''' <summary>
    ''' The charges are nullable Decimal, so Nothing marks a charge that was not supplied, separate
    ''' from an explicit zero; in VB, arithmetic on a Nothing nullable gives Nothing.
    ''' </summary>
    Private _Charge As Decimal? = Nothing
    Private _BreakStartCharge As Decimal? = Nothing
    Private _DeliveryCharge As Decimal? = Nothing
    Private _DepositCharge As Decimal? = Nothing
    ''' <summary>
    ''' The subsidy, remission and discount-code types start as Nothing, unlike the other strings
    ''' here, which start as an empty string; readers must check for Nothing before calling string
    ''' methods on them.
    ''' </summary>
    Private _SubsidyType As String = Nothing
    ''' <summary>
    ''' Each type string pairs with a nullable Single value; either half can be set alone, and
    ''' nothing here checks that both are present.
    ''' </summary>
    Private _SubsidyValue As Single? = Nothing
    Private _RemissionType As String = Nothing
    Private _RemissionValue As Single? = Nothing
    Private _DiscountCodeType As String = Nothing
    Private _DiscountCodeValue As Single? = Nothing
    ''' <summary>
    ''' VATRate is nullable and kept apart from the UseVAT flag; setting one does not change the
    ''' other.
    ''' </summary>
    Private _VATRate As Single? = Nothing
    Private _Adult As Boolean = False
    Private _InvoiceType As Integer = 0
    Private _InstallmentOption As String = ""
    Private _ProgressedFrom As Guid? = Nothing
    ''' <summary>
    ''' Non-nullable Decimal, so an unset debt reads as zero.
    ''' </summary>
    Private _OutstandingDebt As Decimal = Decimal.Zero
    Private _CultureCode As String = ""

#End Region
#Region " Views "
    ''' <summary>
    ''' Each list starts as a new empty list, so on a fresh model the getter returns an empty
    ''' collection rather than Nothing.
    ''' </summary>
    Private _Hire_FeeCalculation_TermNoModelList As List(Of Hire_FeeCalculation_TermNoModel) = New List(Of Hire_FeeCalculation_TermNoModel)
    Private _Hire_FeeCalculation_SiblingActivityModelList As List(Of Hire_FeeCalculation_SiblingActivityModel) = New List(Of Hire_FeeCalculation_SiblingActivityModel)
    Private _Hire_FeeCalculation_ActivityNoModelList As List(Of Hire_FeeCalculation_ActivityNoModel) = New List(Of Hire_FeeCalculation_ActivityNoModel)
    Private _Hire_FeeCalculation_PaymentScheduleModelList As List(Of Hire_FeeCalculation_PaymentScheduleModel) = New List(Of Hire_FeeCalculation_PaymentScheduleModel)
    Private _Hire_FeeCalculation_ServiceTypeCategoryModelList As List(Of Hire_FeeCalculation_ServiceTypeCategoryModel) = New List(Of Hire_FeeCalculation_ServiceTypeCategoryModel)

#End Region
#Region " Data "
    ''' <summary>
    ''' Returns Nothing when no debtor has been set; check HasValue before reading Value to avoid
    ''' InvalidOperationException.
    ''' </summary>
    <DataMember()>
    Public Property Debtor() As Guid?
        Get
            Return Me._Debtor
        End Get
        Set(value As Guid?)
            Me._Debtor = value
        End Set
    End Property

    <DataMember()>
    Public Property AcademicYearNo() As Integer
        Get
            Return Me._AcademicYearNo
        End Get
        Set(value As Integer)
            Me._AcademicYearNo = value
        End Set
    End Property

    <DataMember()>
    Public Property AcademicYear() As Guid
        Get
            Return Me._AcademicYear
        End Get
        Set(value As Guid)
            Me._AcademicYear = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer with no range check; the setter accepts any value, negatives included.
    ''' </summary>
    <DataMember()>
    Public Property CalculationOrder() As Integer
        Get
            Return Me._CalculationOrder
        End Get
        Set(value As Integer)
            Me._CalculationOrder = value
        End Set
    End Property

    ''' <summary>
    ''' No check keeps this within 1 to 12 or any other range; the setter stores whatever it is
    ''' given.
    ''' </summary>
    <DataMember()>
    Public Property StartAcademicYearMonth() As Integer
        Get
            Return Me._StartAcademicYearMonth
        End Get
        Set(value As Integer)
            Me._StartAcademicYearMonth = value
        End Set
    End Property

    <DataMember()>
    Public Property FinalInstallmentDue() As Integer
        Get
            Return Me._FinalInstallmentDue
        End Get
        Set(value As Integer)
            Me._FinalInstallmentDue = value
        End Set
    End Property

    <DataMember()>
    Public Property ApplySiblingDiscountToFirstSibling() As Boolean
        Get
            Return Me._ApplySiblingDiscountToFirstSibling
        End Get
        Set(value As Boolean)
            Me._ApplySiblingDiscountToFirstSibling = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores Nothing if it is passed Nothing, so the empty-string default holds only
    ''' until the first assignment.
    ''' </summary>
    <DataMember()>
    Public Property SiblingDiscountType() As String
        Get
            Return Me._SiblingDiscountType
        End Get
        Set(value As String)
            Me._SiblingDiscountType = value
        End Set
    End Property

    ''' <summary>
    ''' Single carries about seven significant digits, so 12.5 is stored exactly but 0.1 is stored
    ''' only approximately.
    ''' </summary>
    <DataMember()>
    Public Property SiblingDiscount() As Single
        Get
            Return Me._SiblingDiscount
        End Get
        Set(value As Single)
            Me._SiblingDiscount = value
        End Set
    End Property

    <DataMember()>
    Public Property UseVAT() As Boolean
        Get
            Return Me._UseVAT
        End Get
        Set(value As Boolean)
            Me._UseVAT = value
        End Set
    End Property

    ''' <summary>
    ''' Byte holds 0 to 255 and the setter adds no narrower range, so the stored value is whatever
    ''' the caller passes within that span.
    ''' </summary>
    <DataMember()>
    Public Property DDFirstMonth() As Byte
        Get
            Return Me._DDFirstMonth
        End Get
        Set(value As Byte)
            Me._DDFirstMonth = value
        End Set
    End Property

    <DataMember()>
    Public Property DDDayOfMonth() As Byte
        Get
            Return Me._DDDayOfMonth
        End Get
        Set(value As Byte)
            Me._DDDayOfMonth = value
        End Set
    End Property

    <DataMember()>
    Public Property TermlyAdvancePaymentDays() As Byte
        Get
            Return Me._TermlyAdvancePaymentDays
        End Get
        Set(value As Byte)
            Me._TermlyAdvancePaymentDays = value
        End Set
    End Property

    <DataMember()>
    Public Property MonthlyAdvancePaymentDays() As Byte
        Get
            Return Me._MonthlyAdvancePaymentDays
        End Get
        Set(value As Byte)
            Me._MonthlyAdvancePaymentDays = value
        End Set
    End Property

    <DataMember()>
    Public Property MaxNumberOfMonthlyInstallments() As Byte
        Get
            Return Me._MaxNumberOfMonthlyInstallments
        End Get
        Set(value As Byte)
            Me._MaxNumberOfMonthlyInstallments = value
        End Set
    End Property

    <DataMember()>
    Public Property ActivityRateChargeBasis() As String
        Get
            Return Me._ActivityRateChargeBasis
        End Get
        Set(value As String)
            Me._ActivityRateChargeBasis = value
        End Set
    End Property

    <DataMember()>
    Public Property OfferTermBreakStart() As Boolean
        Get
            Return Me._OfferTermBreakStart
        End Get
        Set(value As Boolean)
            Me._OfferTermBreakStart = value
        End Set
    End Property

    ''' <summary>
    ''' Duration and OfferInstallments are Integer, not Byte like MaxNumberOfMonthlyInstallments, so
    ''' they take larger values with no upper check.
    ''' </summary>
    <DataMember()>
    Public Property Duration() As Integer
        Get
            Return Me._Duration
        End Get
        Set(value As Integer)
            Me._Duration = value
        End Set
    End Property

    <DataMember()>
    Public Property OfferInstallments() As Integer
        Get
            Return Me._OfferInstallments
        End Get
        Set(value As Integer)
            Me._OfferInstallments = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a single string; this property neither parses nor checks it, so any structure inside
    ''' it is left to whatever reads it.
    ''' </summary>
    <DataMember()>
    Public Property FreePeriods() As String
        Get
            Return Me._FreePeriods
        End Get
        Set(value As String)
            Me._FreePeriods = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountIfPupilInCentreTuition() As Single
        Get
            Return Me._DiscountIfPupilInCentreTuition
        End Get
        Set(value As Single)
            Me._DiscountIfPupilInCentreTuition = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountIfPupilInDirectSchoolTuition() As Single
        Get
            Return Me._DiscountIfPupilInDirectSchoolTuition
        End Get
        Set(value As Single)
            Me._DiscountIfPupilInDirectSchoolTuition = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountIfPupilInIndirectSchoolTuition() As Single
        Get
            Return Me._DiscountIfPupilInIndirectSchoolTuition
        End Get
        Set(value As Single)
            Me._DiscountIfPupilInIndirectSchoolTuition = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountIfPupilInGroup() As Single
        Get
            Return Me._DiscountIfPupilInGroup
        End Get
        Set(value As Single)
            Me._DiscountIfPupilInGroup = value
        End Set
    End Property

    ''' <summary>
    ''' Reading Value while this is Nothing throws InvalidOperationException; GetValueOrDefault
    ''' returns zero instead.
    ''' </summary>
    <DataMember()>
    Public Property Charge() As Decimal?
        Get
            Return Me._Charge
        End Get
        Set(value As Decimal?)
            Me._Charge = value
        End Set
    End Property

    <DataMember()>
    Public Property BreakStartCharge() As Decimal?
        Get
            Return Me._BreakStartCharge
        End Get
        Set(value As Decimal?)
            Me._BreakStartCharge = value
        End Set
    End Property

    <DataMember()>
    Public Property DeliveryCharge() As Decimal?
        Get
            Return Me._DeliveryCharge
        End Get
        Set(value As Decimal?)
            Me._DeliveryCharge = value
        End Set
    End Property

    ''' <summary>
    ''' DepositCharge is independent of Charge; nothing here adds the two together or requires one
    ''' before the other.
    ''' </summary>
    <DataMember()>
    Public Property DepositCharge() As Decimal?
        Get
            Return Me._DepositCharge
        End Get
        Set(value As Decimal?)
            Me._DepositCharge = value
        End Set
    End Property

    <DataMember()>
    Public Property SubsidyType() As String
        Get
            Return Me._SubsidyType
        End Get
        Set(value As String)
            Me._SubsidyType = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means no subsidy value was given; GetValueOrDefault would read it as 0 instead.
    ''' </summary>
    <DataMember()>
    Public Property SubsidyValue() As Single?
        Get
            Return Me._SubsidyValue
        End Get
        Set(value As Single?)
            Me._SubsidyValue = value
        End Set
    End Property

    <DataMember()>
    Public Property RemissionType() As String
        Get
            Return Me._RemissionType
        End Get
        Set(value As String)
            Me._RemissionType = value
        End Set
    End Property

    ''' <summary>
    ''' As with SubsidyValue, Nothing means no value was given; the setter does not check that
    ''' RemissionType is also set.
    ''' </summary>
    <DataMember()>
    Public Property RemissionValue() As Single?
        Get
            Return Me._RemissionValue
        End Get
        Set(value As Single?)
            Me._RemissionValue = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountCodeType() As String
        Get
            Return Me._DiscountCodeType
        End Get
        Set(value As String)
            Me._DiscountCodeType = value
        End Set
    End Property

    <DataMember()>
    Public Property DiscountCodeValue() As Single?
        Get
            Return Me._DiscountCodeValue
        End Get
        Set(value As Single?)
            Me._DiscountCodeValue = value
        End Set
    End Property

    <DataMember()>
    Public Property VATRate() As Single?
        Get
            Return Me._VATRate
        End Get
        Set(value As Single?)
            Me._VATRate = value
        End Set
    End Property

    <DataMember()>
    Public Property Adult() As Boolean
        Get
            Return Me._Adult
        End Get
        Set(value As Boolean)
            Me._Adult = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a bare Integer; no enumeration or range limits it here.
    ''' </summary>
    <DataMember()>
    Public Property InvoiceType() As Integer
        Get
            Return Me._InvoiceType
        End Get
        Set(value As Integer)
            Me._InvoiceType = value
        End Set
    End Property

    <DataMember()>
    Public Property InstallmentOption() As String
        Get
            Return Me._InstallmentOption
        End Get
        Set(value As String)
            Me._InstallmentOption = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable Guid that stays Nothing when no ProgressedFrom reference is given.
    ''' </summary>
    <DataMember()>
    Public Property ProgressedFrom() As Guid?
        Get
            Return Me._ProgressedFrom
        End Get
        Set(value As Guid?)
            Me._ProgressedFrom = value
        End Set
    End Property

    ''' <summary>
    ''' Can be set to a negative amount, since no sign check is made.
    ''' </summary>
    <DataMember()>
    Public Property OutstandingDebt() As Decimal
        Get
            Return Me._OutstandingDebt
        End Get
        Set(value As Decimal)
            Me._OutstandingDebt = value
        End Set
    End Property

    ''' <summary>
    ''' Empty string by default; nothing here checks it against known culture names, so an invalid
    ''' code is kept until something tries to use it.
    ''' </summary>
    <DataMember()>
    Public Property CultureCode() As String
        Get
            Return Me._CultureCode
        End Get
        Set(value As String)
            Me._CultureCode = value
        End Set
    End Property

#End Region
#Region " Views "
    ''' <summary>
    ''' The getter hands out the model's own list, so items a caller adds or removes change this
    ''' model directly.
    ''' </summary>
    <DataMember()>
    Public Property Hire_FeeCalculation_TermNoModelList() As List(Of Hire_FeeCalculation_TermNoModel)
        Get
            Return Me._Hire_FeeCalculation_TermNoModelList
        End Get
        Set(ByVal value As List(Of Hire_FeeCalculation_TermNoModel))
            ' Stores the reference it is given without copying it; assigning Nothing replaces the
            ' empty default, and the getter then returns Nothing.
            Me._Hire_FeeCalculation_TermNoModelList = value
        End Set
    End Property

    <DataMember()>
    Public Property Hire_FeeCalculation_SiblingActivityModelList() As List(Of Hire_FeeCalculation_SiblingActivityModel)
        Get
            Return Me._Hire_FeeCalculation_SiblingActivityModelList
        End Get
        Set(ByVal value As List(Of Hire_FeeCalculation_SiblingActivityModel))
            Me._Hire_FeeCalculation_SiblingActivityModelList = value
        End Set
    End Property

    <DataMember()>
    Public Property Hire_FeeCalculation_ActivityNoModelList() As List(Of Hire_FeeCalculation_ActivityNoModel)
        Get
            Return Me._Hire_FeeCalculation_ActivityNoModelList
        End Get
        Set(ByVal value As List(Of Hire_FeeCalculation_ActivityNoModel))
            Me._Hire_FeeCalculation_ActivityNoModelList = value
        End Set
    End Property

    <DataMember()>
    Public Property Hire_FeeCalculation_PaymentScheduleModelList() As List(Of Hire_FeeCalculation_PaymentScheduleModel)
        Get
            Return Me._Hire_FeeCalculation_PaymentScheduleModelList
        End Get
        Set(ByVal value As List(Of Hire_FeeCalculation_PaymentScheduleModel))
            Me._Hire_FeeCalculation_PaymentScheduleModelList = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other list properties, this one shares its list with the caller and can become
    ''' Nothing after an assignment.
    ''' </summary>
    <DataMember()>
    Public Property Hire_FeeCalculation_ServiceTypeCategoryModelList() As List(Of Hire_FeeCalculation_ServiceTypeCategoryModel)
        Get
            Return Me._Hire_FeeCalculation_ServiceTypeCategoryModelList
        End Get
        Set(ByVal value As List(Of Hire_FeeCalculation_ServiceTypeCategoryModel))
            Me._Hire_FeeCalculation_ServiceTypeCategoryModelList = value
        End Set
    End Property

#End Region
#End Region
End Class
