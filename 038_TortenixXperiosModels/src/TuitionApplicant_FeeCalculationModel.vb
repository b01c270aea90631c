' Carries the inputs of a tuition fee calculation as one serializable object: scalar settings for
' a debtor and academic year, such as discount, subsidy, remission, VAT, direct debit and
' installment options, plus six lists of child rows. Every property is marked DataMember so the
' object can pass through data contract serialization. The constructor gives each scalar a fixed
' default and creates each list empty, so code that builds the model with New can add rows at
' once. No value is checked or derived here; the model only carries what its callers set.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_FeeCalculationModel
    Inherits ListBaseModel

#Region "Properties"
    ''' <summary>
    ''' Debtor is nullable, so Nothing can stand for no debtor; the constructor starts it that way.
    ''' </summary>
    <DataMember()>
    Public Property Debtor As Guid?
    <DataMember()>
    Public Property AcademicYearNo As Integer
    <DataMember()>
    Public Property CalculationOrder As Integer
    <DataMember()>
    Public Property StartAcademicYearMonth As Integer
    <DataMember()>
    Public Property FinalInstallmentDue As Integer
    <DataMember()>
    Public Property ApplySiblingDiscountToFirstSibling As Boolean
    <DataMember()>
    Public Property SiblingDiscountType As String
    ''' <summary>
    ''' Rates and discounts use Single, while the money amounts further down use Decimal.
    ''' </summary>
    <DataMember()>
    Public Property SiblingDiscount As Single
    <DataMember()>
    Public Property UseVAT As Boolean
    ''' <summary>
    ''' The Byte properties from here to MaxNumberOfMonthlyInstallments, and DefaultSessions, accept
    ''' only 0 to 255. A checked narrowing from Integer, such as CByte(300), throws
    ''' OverflowException.
    ''' </summary>
    <DataMember()>
    Public Property DDFirstMonth As Byte
    <DataMember()>
    Public Property DDDayOfMonth As Byte
    <DataMember()>
    Public Property TermlyAdvancePaymentDays As Byte
    <DataMember()>
    Public Property MonthlyAdvancePaymentDays As Byte
    <DataMember()>
    Public Property MaxNumberOfMonthlyInstallments As Byte
    <DataMember()>
    Public Property ActivityRateChargeBasis As String
    <DataMember()>
    Public Property OfferTermBreakStart As Boolean
    <DataMember()>
    Public Property Duration As Integer
    <DataMember()>
    Public Property OfferInstallments As Integer
    <DataMember()>
    Public Property FreePeriods As String
    <DataMember()>
    Public Property DiscountIfPupilInCentreTuition As Single
    <DataMember()>
    Public Property DiscountIfPupilInDirectSchoolTuition As Single
    <DataMember()>
    Public Property DiscountIfPupilInIndirectSchoolTuition As Single
    <DataMember()>
    Public Property DiscountIfPupilInGroup As Single
    ''' <summary>
    ''' Decimal keeps currency amounts exact in base 10. With Single, 0.1 cannot be held exactly,
    ''' which is why the rate fields above are not used for money.
    ''' </summary>
    <DataMember()>
    Public Property Charge As Decimal
    <DataMember()>
    Public Property BreakStartCharge As Decimal
    <DataMember()>
    Public Property LinkedToTerms As Boolean
    ''' <summary>
    ''' Subsidy, remission and discount code each pair a String type with a nullable Single value.
    ''' Both halves start as Nothing, so an absent value stays distinct from an explicit 0.
    ''' </summary>
    <DataMember()>
    Public Property SubsidyType As String
    <DataMember()>
    Public Property SubsidyValue As Single?
    <DataMember()>
    Public Property RemissionType As String
    <DataMember()>
    Public Property RemissionValue As Single?
    <DataMember()>
    Public Property DiscountCodeType As String
    <DataMember()>
    Public Property DiscountCodeValue As Single?
    ''' <summary>
    ''' VATRate is nullable and separate from the UseVAT flag; the shown code does not tie the two
    ''' together.
    ''' </summary>
    <DataMember()>
    Public Property VATRate As Single?
    <DataMember()>
    Public Property Adult As Integer
    <DataMember()>
    Public Property InvoiceType As Integer
    <DataMember()>
    Public Property InstallmentOption As String
    <DataMember()>
    Public Property OutstandingDebt As Decimal
    <DataMember()>
    Public Property CultureCode As String
    <DataMember()>
    Public Property DirectPurchase As Boolean
    <DataMember()>
    Public Property DefaultSessions As Byte

    ''' <summary>
    ''' Each child list is created empty in the constructor rather than left as Nothing.
    ''' </summary>
    <DataMember()>
    Public Property TuitionApplicant_FeeCalculation_TermNoModelList As List(Of TuitionApplicant_FeeCalculation_TermNoModel)
    <DataMember()>
    Public Property TuitionApplicant_FeeCalculation_StartDateTimeModelList As List(Of TuitionApplicant_FeeCalculation_StartDateTimeModel)
    <DataMember()>
    Public Property TuitionApplicant_FeeCalculation_SiblingActivityModelList As List(Of TuitionApplicant_FeeCalculation_SiblingActivityModel)
    <DataMember()>
    Public Property TuitionApplicant_FeeCalculation_ActivityNoModelList As List(Of TuitionApplicant_FeeCalculation_ActivityNoModel)
    <DataMember()>
    Public Property TuitionApplicant_FeeCalculation_PaymentScheduleModelList As List(Of TuitionApplicant_FeeCalculation_PaymentScheduleModel)
    <DataMember()>
    Public Property TuitionApplicant_FeeCalculation_ServiceTypeCategoryModelList As List(Of TuitionApplicant_FeeCalculation_ServiceTypeCategoryModel)

#End Region

    ''' <summary>
    ''' Data contract deserialization builds objects without running constructors. An instance read
    ''' from a payload that lacks a member therefore holds Nothing for it, not the empty string or
    ''' empty list set here.
    ''' </summary>
    Public Sub New()

        Me.Debtor = Nothing
        Me.AcademicYearNo = 0
        Me.CalculationOrder = 0
        Me.StartAcademicYearMonth = 0
        Me.FinalInstallmentDue = 0
        Me.ApplySiblingDiscountToFirstSibling = False
        Me.SiblingDiscountType = ""
        Me.SiblingDiscount = 0
        Me.UseVAT = False
        Me.DDFirstMonth = 0
        Me.DDDayOfMonth = 0
        Me.TermlyAdvancePaymentDays = 0
        Me.MonthlyAdvancePaymentDays = 0
        Me.MaxNumberOfMonthlyInstallments = 0
        Me.ActivityRateChargeBasis = ""
        Me.OfferTermBreakStart = False
        Me.Duration = 0
        Me.OfferInstallments = 0
        Me.FreePeriods = ""
        Me.DiscountIfPupilInCentreTuition = 0
        Me.DiscountIfPupilInDirectSchoolTuition = 0
        Me.DiscountIfPupilInIndirectSchoolTuition = 0
        Me.DiscountIfPupilInGroup = 0
        Me.Charge = 0
        Me.BreakStartCharge = 0
        Me.LinkedToTerms = False
        ' Unlike the strings above, which start as empty text, these three types start as Nothing.
        ' Code reading them must handle both Nothing and "".
        Me.SubsidyType = Nothing
        Me.SubsidyValue = Nothing
        Me.RemissionType = Nothing
        Me.RemissionValue = Nothing
        Me.DiscountCodeType = Nothing
        Me.DiscountCodeValue = Nothing
        Me.VATRate = Nothing
        Me.Adult = 0
        Me.InvoiceType = 0
        Me.InstallmentOption = ""
        Me.OutstandingDebt = 0
        Me.CultureCode = ""
        Me.DirectPurchase = False
        Me.DefaultSessions = 0

        ' Creating the lists here lets callers call Add straight after New without a null check.
        Me.TuitionApplicant_FeeCalculation_TermNoModelList = New List(Of TuitionApplicant_FeeCalculation_TermNoModel)
        Me.TuitionApplicant_FeeCalculation_StartDateTimeModelList = New List(Of TuitionApplicant_FeeCalculation_StartDateTimeModel)
        Me.TuitionApplicant_FeeCalculation_SiblingActivityModelList = New List(Of TuitionApplicant_FeeCalculation_SiblingActivityModel)
        Me.TuitionApplicant_FeeCalculation_ActivityNoModelList = New List(Of TuitionApplicant_FeeCalculation_ActivityNoModel)
        Me.TuitionApplicant_FeeCalculation_PaymentScheduleModelList = New List(Of TuitionApplicant_FeeCalculation_PaymentScheduleModel)
        Me.TuitionApplicant_FeeCalculation_ServiceTypeCategoryModelList = New List(Of TuitionApplicant_FeeCalculation_ServiceTypeCategoryModel)

    End Sub
End Class
