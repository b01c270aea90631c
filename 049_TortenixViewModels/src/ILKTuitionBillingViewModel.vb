' Presents one billing line of a tuition application read-only: applicant, rate, dates, academic
' year and debtor keys, money amounts for cost, discount, two bursaries and remission, VAT
' figures, descriptive text, and a transaction number and ID. The model is the only settable
' member.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKTuitionBillingViewModel "

Public Interface ILKTuitionBillingViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKTuitionBillingModel As LKTuitionBillingModel

    Overloads ReadOnly Property TuitionApplicant As System.Guid
    Overloads ReadOnly Property ActivityPlan As System.Guid?
    Overloads ReadOnly Property ActivityRate As System.Guid
    Overloads ReadOnly Property StartDate As Date
    Overloads ReadOnly Property EndDate As Date?
    Overloads ReadOnly Property AcademicYear As System.Guid
    Overloads ReadOnly Property Debtor As System.Guid
    ''' <summary>
    ''' Money amounts are Decimal but VATRate is a Single; in VB, Decimal times Single gives a
    ''' Single, so a VAT value worked from them keeps Decimal precision only if the rate is
    ''' converted to Decimal first.
    ''' </summary>
    Overloads ReadOnly Property Cost As Decimal
    Overloads ReadOnly Property DiscountDsc As String
    Overloads ReadOnly Property Discount As Decimal
    Overloads ReadOnly Property Bursary1 As System.Guid?
    Overloads ReadOnly Property Bursary1Amt As Decimal
    Overloads ReadOnly Property Bursary2 As System.Guid?
    Overloads ReadOnly Property Bursary2Amt As Decimal
    Overloads ReadOnly Property Remission As System.Guid?
    Overloads ReadOnly Property RemissionAmt As Decimal

    Overloads ReadOnly Property GoodsValue As Decimal
    Overloads ReadOnly Property VATRate As Single
    Overloads ReadOnly Property VATValue As Decimal
    Overloads ReadOnly Property Package As System.Guid?

    Overloads ReadOnly Property PackageDsc As String
    Overloads ReadOnly Property ActivityPlanDsc As String
    Overloads ReadOnly Property AcademicYearDsc As String
    Overloads ReadOnly Property AcademicYearNo As Integer
    Overloads ReadOnly Property TransNo As Integer
    Overloads ReadOnly Property TransID As System.Guid

#End Region


End Interface

#End Region
