' Carries the settings and child data for one group member's fee calculation as a plain mutable
' object. Each public property reads and writes its own private backing field with no checks,
' conversion or side effects, and each is marked with DataMember. The scalar members hold year,
' month, payment, discount, subsidy, VAT and charge settings. Five list properties hold child
' models for terms, sibling activities, activity numbers, payment schedules and service type
' categories. Nothing here computes a fee or requires setters to run in a set order, so any rule
' about consistent values lies with the code that fills or reads the object.
Imports System.Runtime.Serialization

Imports System.Text.Json.Serialization

Imports Tortenix.Xperios.Core

''' <summary>
''' Whatever members ListBaseModel supplies sit alongside these properties; none of them are
''' overridden or referenced in this class.
''' </summary>
Public Class GroupMember_FeeCalculationModel
  Inherits ListBaseModel

  ' Private members
  Private _Debtor As Guid? = Nothing
  ''' <summary>
  ''' Debtor above starts as Nothing, so a fresh model has no debtor. The Integer settings below
  ''' default to 0, and that default cannot be told apart from an explicit 0 set by a caller.
  ''' </summary>
  Private _AcademicYearNo As Integer = 0
  Private _CalculationOrder As Integer = 0
  Private _StartAcademicYearMonth As Integer = 0
  Private _FinalInstallmentDue As Integer = 0
  Private _ApplySiblingDiscountToFirstSibling As Boolean = False
  ''' <summary>
  ''' SiblingDiscount is a Single, so a value such as 0.1 is kept only approximately, to about seven
  ''' significant digits. It must be converted before it is combined with a Decimal charge.
  ''' </summary>
  Private _SiblingDiscountType As String = ""
  Private _SiblingDiscount As Single = 0
  Private _UseVAT As Boolean = False
  ''' <summary>
  ''' These five Byte fields hold only 0 to 255. A month number or day of month fits, but a larger
  ''' Integer such as 300 cannot be converted into them and is never stored.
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
  ''' <summary>
  ''' Charge and BreakStartCharge are nullable, so Nothing (no amount given) stays distinct from a
  ''' charge of 0. OutstandingDebt below is not nullable and starts at 0.
  ''' </summary>
  Private _Charge As Decimal? = Nothing

  Private _BreakStartCharge As Decimal? = Nothing
  ''' <summary>
  ''' FreePeriods is kept as one string; nothing in this class splits, parses or checks its
  ''' contents.
  ''' </summary>
  Private _FreePeriods As String = ""

  ''' <summary>
  ''' The four tuition and group discounts default to 0 and share the Single precision limits noted
  ''' for SiblingDiscount.
  ''' </summary>
  Private _DiscountIfPupilInCentreTuition As Single = 0
  Private _DiscountIfPupilInDirectSchoolTuition As Single = 0
  Private _DiscountIfPupilInIndirectSchoolTuition As Single = 0
  Private _DiscountIfPupilInGroup As Single = 0
  ''' <summary>
  ''' _SubsidyType, _RemissionType and _DiscountCodeType have no initializer, so they start as
  ''' Nothing rather than the empty string used by the other string fields. Code that compares them
  ''' with "" must allow for Nothing. Their paired values are nullable Singles that also start as
  ''' Nothing.
  ''' </summary>
  Private _SubsidyType As String
  Private _SubsidyValue As Single?

  Private _RemissionType As String
  Private _RemissionValue As Single?

  Private _DiscountCodeType As String
  Private _DiscountCodeValue As Single?

  ''' <summary>
  ''' VATRate is nullable and independent of UseVAT. Nothing here keeps the two consistent, so
  ''' UseVAT can be True while VATRate is Nothing.
  ''' </summary>
  Private _VATRate As Single?
  Private _Adult As Boolean = False
  Private _InvoiceType As Integer = 0
  Private _InstallmentOption As String = ""
  Private _OutstandingDebt As Decimal = 0


  ''' <summary>
  ''' CultureCode starts empty and is stored exactly as given.
  ''' </summary>
  Private _CultureCode As String = ""

  ''' <summary>
  ''' Each child list is created empty together with the model, so a fresh instance never returns
  ''' Nothing from the list getters. A setter can still replace a list with Nothing or with another
  ''' list.
  ''' </summary>
  Private _GroupMember_FeeCalculation_TermNoModelList As New List(Of GroupMember_FeeCalculation_TermNoModel)
  Private _GroupMember_FeeCalculation_SiblingActivityModelList As New List(Of GroupMember_FeeCalculation_SiblingActivityModel)
  Private _GroupMember_FeeCalculation_ActivityNoModelList As New List(Of GroupMember_FeeCalculation_ActivityNoModel)
  Private _GroupMember_FeeCalculation_PaymentScheduleModelList As New List(Of GroupMember_FeeCalculation_PaymentScheduleModel)
  Private _GroupMember_FeeCalculation_ServiceTypeCategoryModelList As New List(Of GroupMember_FeeCalculation_ServiceTypeCategoryModel)
  ' Public properties

  <DataMember()>
  Public Property Debtor As Guid?
    Get
      Return _Debtor
    End Get
    Set(value As Guid?)
      _Debtor = value
    End Set
  End Property
  <DataMember()>
  Public Property AcademicYearNo As Integer
    Get
      Return _AcademicYearNo
    End Get
    Set(value As Integer)
      _AcademicYearNo = value
    End Set
  End Property
  <DataMember()>
  Public Property CalculationOrder As Integer
    Get
      Return _CalculationOrder
    End Get
    Set(value As Integer)
      _CalculationOrder = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as given; no check limits it to 1 through 12 or to any other range.
  ''' </summary>
  <DataMember()>
  Public Property StartAcademicYearMonth As Integer
    Get
      Return _StartAcademicYearMonth
    End Get
    Set(value As Integer)
      _StartAcademicYearMonth = value
    End Set
  End Property
  <DataMember()>
  Public Property FinalInstallmentDue As Integer
    Get
      Return _FinalInstallmentDue
    End Get
    Set(value As Integer)
      _FinalInstallmentDue = value
    End Set
  End Property

  <DataMember()>
  Public Property ApplySiblingDiscountToFirstSibling As Boolean
    Get
      Return _ApplySiblingDiscountToFirstSibling
    End Get
    Set(value As Boolean)
      _ApplySiblingDiscountToFirstSibling = value
    End Set
  End Property
  <DataMember()>
  Public Property SiblingDiscountType As String
    Get
      Return _SiblingDiscountType
    End Get
    Set(value As String)
      _SiblingDiscountType = value
    End Set
  End Property
  <DataMember()>
  Public Property SiblingDiscount As Single
    Get
      Return _SiblingDiscount
    End Get
    Set(value As Single)
      _SiblingDiscount = value
    End Set
  End Property
  <DataMember()>
  Public Property UseVAT As Boolean
    Get
      Return _UseVAT
    End Get
    Set(value As Boolean)
      _UseVAT = value
    End Set
  End Property
  ''' <summary>
  ''' As a Byte this holds 0 to 255, and no check narrows it further to a month number.
  ''' </summary>
  <DataMember()>
  Public Property DDFirstMonth As Byte
    Get
      Return _DDFirstMonth
    End Get
    Set(value As Byte)
      _DDFirstMonth = value
    End Set
  End Property
  ''' <summary>
  ''' No check ties this to the length of a month, so a value such as 31 is stored even though some
  ''' months are shorter.
  ''' </summary>
  <DataMember()>
  Public Property DDDayOfMonth As Byte
    Get
      Return _DDDayOfMonth
    End Get
    Set(value As Byte)
      _DDDayOfMonth = value
    End Set
  End Property
  <DataMember()>
  Public Property TermlyAdvancePaymentDays As Byte
    Get
      Return _TermlyAdvancePaymentDays
    End Get
    Set(value As Byte)
      _TermlyAdvancePaymentDays = value
    End Set
  End Property
  <DataMember()>
  Public Property MonthlyAdvancePaymentDays As Byte
    Get
      Return _MonthlyAdvancePaymentDays
    End Get
    Set(value As Byte)
      _MonthlyAdvancePaymentDays = value
    End Set
  End Property
  ''' <summary>
  ''' Defaults to 0 like the other Byte settings; nothing here compares it with OfferInstallments or
  ''' InstallmentOption.
  ''' </summary>
  <DataMember()>
  Public Property MaxNumberOfMonthlyInstallments As Byte
    Get
      Return _MaxNumberOfMonthlyInstallments
    End Get
    Set(value As Byte)
      _MaxNumberOfMonthlyInstallments = value
    End Set
  End Property
  <DataMember()>
  Public Property ActivityRateChargeBasis As String
    Get
      Return _ActivityRateChargeBasis
    End Get
    Set(value As String)
      _ActivityRateChargeBasis = value
    End Set
  End Property
  <DataMember()>
  Public Property OfferTermBreakStart As Boolean
    Get
      Return _OfferTermBreakStart
    End Get
    Set(value As Boolean)
      _OfferTermBreakStart = value
    End Set
  End Property
  <DataMember()>
  Public Property Duration As Integer
    Get
      Return _Duration
    End Get
    Set(value As Integer)
      _Duration = value
    End Set
  End Property
  <DataMember()>
  Public Property OfferInstallments As Integer
    Get
      Return _OfferInstallments
    End Get
    Set(value As Integer)
      _OfferInstallments = value
    End Set
  End Property
  ''' <summary>
  ''' The setter accepts Nothing as well as any Decimal, so a cleared charge reads back as Nothing,
  ''' not 0.
  ''' </summary>
  <DataMember()>
  Public Property Charge As Decimal?
    Get
      Return _Charge
    End Get
    Set(value As Decimal?)
      _Charge = value
    End Set
  End Property
  <DataMember()>
  Public Property BreakStartCharge As Decimal?
    Get
      Return _BreakStartCharge
    End Get
    Set(value As Decimal?)
      _BreakStartCharge = value
    End Set
  End Property

  <DataMember()>
  Public Property FreePeriods As String
    Get
      Return _FreePeriods
    End Get
    Set(value As String)
      _FreePeriods = value
    End Set
  End Property

  <DataMember()>
  Public Property DiscountIfPupilInCentreTuition As Single
    Get
      Return _DiscountIfPupilInCentreTuition
    End Get
    Set(value As Single)
      _DiscountIfPupilInCentreTuition = value
    End Set
  End Property
  <DataMember()>
  Public Property DiscountIfPupilInDirectSchoolTuition As Single
    Get
      Return _DiscountIfPupilInDirectSchoolTuition
    End Get
    Set(value As Single)
      _DiscountIfPupilInDirectSchoolTuition = value
    End Set
  End Property
  <DataMember()>
  Public Property DiscountIfPupilInIndirectSchoolTuition As Single
    Get
      Return _DiscountIfPupilInIndirectSchoolTuition
    End Get
    Set(value As Single)
      _DiscountIfPupilInIndirectSchoolTuition = value
    End Set
  End Property
  <DataMember()>
  Public Property DiscountIfPupilInGroup As Single
    Get
      Return _DiscountIfPupilInGroup
    End Get
    Set(value As Single)
      _DiscountIfPupilInGroup = value
    End Set
  End Property

  ''' <summary>
  ''' May return Nothing on a new instance, because the backing field has no initializer.
  ''' </summary>
  <DataMember()>
  Public Property SubsidyType As String
    Get
      Return _SubsidyType
    End Get
    Set(value As String)
      _SubsidyType = value
    End Set
  End Property
  <DataMember()>
  Public Property SubsidyValue As Single?
    Get
      Return _SubsidyValue
    End Get
    Set(value As Single?)
      _SubsidyValue = value
    End Set
  End Property
  <DataMember()>
  Public Property RemissionType As String
    Get
      Return _RemissionType
    End Get
    Set(value As String)
      _RemissionType = value
    End Set
  End Property
  <DataMember()>
  Public Property RemissionValue As Single?
    Get
      Return _RemissionValue
    End Get
    Set(value As Single?)
      _RemissionValue = value
    End Set
  End Property
  <DataMember()>
  Public Property DiscountCodeType As String
    Get
      Return _DiscountCodeType
    End Get
    Set(value As String)
      _DiscountCodeType = value
    End Set
  End Property
  <DataMember()>
  Public Property DiscountCodeValue As Single?
    Get
      Return _DiscountCodeValue
    End Get
    Set(value As Single?)
      _DiscountCodeValue = value
    End Set
  End Property

  ''' <summary>
  ''' Returns Nothing until a rate is set, whatever UseVAT holds.
  ''' </summary>
  <DataMember()>
  Public Property VATRate As Single?
    Get
      Return _VATRate
    End Get
    Set(value As Single?)
      _VATRate = value
    End Set
  End Property
  <DataMember()>
  Public Property Adult As Boolean
    Get
      Return _Adult
    End Get
    Set(value As Boolean)
      _Adult = value
    End Set
  End Property
  <DataMember()>
  Public Property InvoiceType As Integer
    Get
      Return _InvoiceType
    End Get
    Set(value As Integer)
      _InvoiceType = value
    End Set
  End Property
  <DataMember()>
  Public Property InstallmentOption As String
    Get
      Return _InstallmentOption
    End Get
    Set(value As String)
      _InstallmentOption = value
    End Set
  End Property
  ''' <summary>
  ''' Accepts any Decimal, including negative values; no sign check is made.
  ''' </summary>
  <DataMember()>
  Public Property OutstandingDebt As Decimal
    Get
      Return _OutstandingDebt
    End Get
    Set(value As Decimal)
      _OutstandingDebt = value
    End Set
  End Property

  <DataMember()>
  Public Property CultureCode As String
    Get
      Return _CultureCode
    End Get
    Set(value As String)
      _CultureCode = value
    End Set
  End Property
  ''' <summary>
  ''' The getter hands out the model's own List instance, so callers that Add or Remove items change
  ''' this model directly. The setter stores the given reference without copying it.
  ''' </summary>
  <DataMember()>
  Public Property GroupMember_FeeCalculation_TermNoModelList As List(Of GroupMember_FeeCalculation_TermNoModel)
    Get
      Return _GroupMember_FeeCalculation_TermNoModelList
    End Get
    Set(value As List(Of GroupMember_FeeCalculation_TermNoModel))
      _GroupMember_FeeCalculation_TermNoModelList = value
    End Set
  End Property

  ''' <summary>
  ''' Each sibling entry carries its own Debtor and AcademicYearNo; setting those on this model does
  ''' not change the entries in this list.
  ''' </summary>
  <DataMember()>
  Public Property GroupMember_FeeCalculation_SiblingActivityModelList As List(Of GroupMember_FeeCalculation_SiblingActivityModel)
    Get
      Return _GroupMember_FeeCalculation_SiblingActivityModelList
    End Get
    Set(value As List(Of GroupMember_FeeCalculation_SiblingActivityModel))
      _GroupMember_FeeCalculation_SiblingActivityModelList = value
    End Set
  End Property
  <DataMember()>
  Public Property GroupMember_FeeCalculation_ActivityNoModelList As List(Of GroupMember_FeeCalculation_ActivityNoModel)
    Get
      Return _GroupMember_FeeCalculation_ActivityNoModelList
    End Get
    Set(value As List(Of GroupMember_FeeCalculation_ActivityNoModel))
      _GroupMember_FeeCalculation_ActivityNoModelList = value
    End Set
  End Property
  <DataMember()>
  Public Property GroupMember_FeeCalculation_PaymentScheduleModelList As List(Of GroupMember_FeeCalculation_PaymentScheduleModel)
    Get
      Return _GroupMember_FeeCalculation_PaymentScheduleModelList
    End Get
    Set(value As List(Of GroupMember_FeeCalculation_PaymentScheduleModel))
      _GroupMember_FeeCalculation_PaymentScheduleModelList = value
    End Set
  End Property

  ''' <summary>
  ''' Same sharing as the other list properties: the stored List object is returned and replaced by
  ''' reference.
  ''' </summary>
  <DataMember()>
  Public Property GroupMember_FeeCalculation_ServiceTypeCategoryModelList As List(Of GroupMember_FeeCalculation_ServiceTypeCategoryModel)
    Get
      Return _GroupMember_FeeCalculation_ServiceTypeCategoryModelList
    End Get
    Set(value As List(Of GroupMember_FeeCalculation_ServiceTypeCategoryModel))
      _GroupMember_FeeCalculation_ServiceTypeCategoryModelList = value
    End Set
  End Property

End Class
