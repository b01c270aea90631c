Imports System.Diagnostics.Contracts
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Thread

Partial Public Class DLInvoiceLineViewModel

#Region " Properties "

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicPeriodLK As List(Of LKAcademicPeriodViewModel)

    Sub GetStartYear(ByVal StartDate As Date)

        ' Both bounds are inclusive. If ranges overlap, the first year in list order wins. If no
        ' range contains the date, the result is Nothing, and GetFee then leaves Cost unchanged.
        LKAcademicYearViewModel = AcademicYearLK.Where(Function(x) StartDate >= x.YearDate1 AndAlso StartDate <= x.YearDate2).FirstOrDefault()

    End Sub

#End Region

#Region " UserCodeCheckVisibility "


#End Region

#Region " ShowToolBarTool "


#End Region

#Region " FilterLookup "


#End Region

#Region " PrepareForEditAsync "


    Sub GetFee()
        If LKAcademicYearViewModel IsNot Nothing Then
            If LKActivityRateChargeModelList IsNot Nothing Then
                ' Only the calendar year of YearStartDate is compared with AcademicYear. A year
                ' that starts late in one calendar year therefore picks the charge filed under
                ' that calendar year, not the next.
                Me.LKActivityRateChargeModel = LKActivityRateChargeModelList.Where(Function(x) x.AcademicYear = Me.LKAcademicYearViewModel.YearStartDate.Year).FirstOrDefault()

                ' With no academic year, no charge list or no matching charge, Cost keeps its
                ' current value.
                If Me.LKActivityRateChargeModel IsNot Nothing Then
                    Me.Cost = Me.LKActivityRateChargeModel.Charge
                End If
            End If
        End If


    End Sub

    Public Async Function PrepareForEditAsync(ByVal PostTitle As String) As Task

        Await Task.Run(
            Sub()
                ' Calculation is held off while the fields are loaded and is only switched back on
                ' at the end, so CalculateFee does nothing during the load.
                PerformCalculation = False

                ContactName = Me.ContactLedgerModel.ContactName
                ContactNo = Me.ContactLedgerModel.ContactNo
                LedgerContactLK = XperiosViewModel.GetLKActivityRateChargeWithActivityRate(Me.ContactLedgerModel.ActivityRateID)
                ' The row must match both the ledger code and the centre code. With no match,
                ' LedgerContact is Nothing.
                LedgerContact = LedgerContactLK.Where(Function(x) x.CostCode = Me.ContactLedgerModel.LedgerCode And
                                                                  x.ActivityCode = Me.ContactLedgerModel.CentreCode).FirstOrDefault
                If Me.ParentCollection IsNot Nothing Then

                    If Me.ParentCollection.ParentViewModel IsNot Nothing Then

                        ' Opening a line on a recurrent invoice marks the parent invoice dirty.
                        ' The cast assumes the parent view model is a DLInvoiceViewModel and
                        ' throws otherwise.
                        If CType(Me.ParentCollection.ParentViewModel, DLInvoiceViewModel).RecurrentInvoices = True Then
                            CType(Me.ParentCollection.ParentViewModel, DLInvoiceViewModel).IsDirty = True
                        End If
                    End If

                End If



                LedgerTransactionLK = XperiosViewModel.GetLKType_TransactionProvider





                PerformCalculation = True
            End Sub)

        ' The base preparation runs only after the background load has finished.
        Await MyBase.PrepareForEditAsync(PostTitle)
    End Function

#End Region

#Region " Actions "



    Public Async Function GetSiblingDiscountAsync(ByVal Debtor As Guid, ByVal PupilID As Guid, ByVal CalculationDate As Date) As Task
        ' Runs on a thread-pool thread. LKDebtorDiscountsModelList is only replaced once the
        ' returned task completes.
        Await Task.Run(Sub() LKDebtorDiscountsModelList = GetDebtorDiscounts(Debtor:=Debtor, PupilID:=PupilID, CalculationDate:=CalculationDate))
    End Function


    ''' <summary>
    ''' Each stored amount is flipped in place, so calling this twice restores the original values,
    ''' and zero amounts stay zero. Calculation is switched off meanwhile so CalculateFee does
    ''' nothing until every amount has been flipped. It is then switched on unconditionally,
    ''' whatever it was before.
    ''' </summary>
    Public Sub NegateValues()
        Me.PerformCalculation = False

        Me.Cost = Decimal.Negate(Me.Cost)

        Me.Bursary1Amt = Decimal.Negate(Me.Bursary1Amt)
        Me.Bursary2Amt = Decimal.Negate(Me.Bursary2Amt)

        Me.RemissionAmt = Decimal.Negate(Me.RemissionAmt)

        Me.SubsidyAmt = Decimal.Negate(Me.SubsidyAmt)

        Me.DiscountCodeAmt = Decimal.Negate(Me.DiscountCodeAmt)
        Me.Discount = Decimal.Negate(Me.Discount)
        Me.GoodsValue = Decimal.Negate(Me.GoodsValue)

        Me.VATValue = Decimal.Negate(Me.VATValue)

        Me.PerformCalculation = True
    End Sub



#End Region

End Class
