Imports System.Diagnostics.Contracts
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Threading.Thread

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

#Region " Properties "

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicPeriodLK As List(Of LKAcademicPeriodViewModel)
    Public Property LKAcademicYearViewModel As LKAcademicYearViewModel

    Sub GetStartYear(ByVal StartDate As Date)

        ' Both bounds are inclusive. If ranges overlap, the first year in list order wins. If no
        ' range contains the date, the result is Nothing, and GetFee then leaves Cost unchanged.
        LKAcademicYearViewModel = AcademicYearLK.Where(Function(x) StartDate >= x.YearDate1 AndAlso StartDate <= x.YearDate2).FirstOrDefault()

    End Sub

#End Region

#Region " UserCodeCheckVisibility "

    ''' <summary>
    ''' Notspecified leaves the decision to the default handling instead of forcing a state.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        Select Case PropertyName
            Case "ServiceType", "LedgerCode"
                Return If(Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse Me.UseAs = UseAsEnum.DLDebitAdjustmentEntry,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide,
                          TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "Subsidy"
                ' Subsidy stays visible whenever a value is stored, even where it cannot be
                ' edited.
                If Me.AllowSubsidyValueEdit OrElse Me.Subsidy.HasValue Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            Case "DiscountCodeID"
                ' A discount code shows only on credit adjustments that carry a non-zero amount,
                ' and in other uses not listed, where the default decides.
                If Me.UseAs = UseAsEnum.DLInvoiceLine Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Me.DiscountCodeAmt = 0D Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf Me.UseAs = UseAsEnum.DLDebitAdjustmentEntry Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If

            Case "Remission"
                ' With no remission options or with remission switched off, the field is hidden in
                ' every use. Credit adjustments show it only when a value is already set.
                If Me.RemissionLK Is Nothing OrElse Me.RemissionLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseRemission Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                ElseIf Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    Return If(Me.Remission.HasValue,
                              TortenixCoreEnums.CheckVisibilityEnum.Show,
                              TortenixCoreEnums.CheckVisibilityEnum.Hide)
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If

            Case "SiblingDiscountValue"
                ' Hidden on invoice lines, when no sibling discount applies, or when the
                ' configured discount type is "N".
                Return If(Me.UseAs = UseAsEnum.DLInvoiceLine,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide,
                          If(Me.SiblingDiscount = 0D,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide,
                             If(XperiosViewModel.CurrentConfiguration.SiblingDiscountType = "N",
                                TortenixCoreEnums.CheckVisibilityEnum.Hide,
                                TortenixCoreEnums.CheckVisibilityEnum.Show)))

            Case "MultiDiscount"
                Return If(Me.UseAs = UseAsEnum.DLInvoiceLine,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide,
                          If(Me.MultiDiscount = 0D,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide,
                             TortenixCoreEnums.CheckVisibilityEnum.Show))

            Case "Bursary1"
                ' Both bursary fields need bursary options and the bursary setting. On credit
                ' adjustments, each field also needs a non-zero amount of its own.
                Return If(Me.BursaryLK Is Nothing OrElse Me.BursaryLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseBursary,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide,
                          If(Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Me.Bursary1Amt = 0D,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide,
                             TortenixCoreEnums.CheckVisibilityEnum.Show))

            Case "Bursary2"
                Return If(Me.BursaryLK Is Nothing OrElse Me.BursaryLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseBursary,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide,
                          If(Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Me.Bursary2Amt = 0D,
                             TortenixCoreEnums.CheckVisibilityEnum.Hide,
                             TortenixCoreEnums.CheckVisibilityEnum.Show))

            Case "VATValue", "VATRate", "VATCode"
                Return If(XperiosViewModel.CurrentConfiguration.UseVAT,
                          TortenixCoreEnums.CheckVisibilityEnum.Show,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide)

            ' GoodsValue follows the same VAT setting as the VAT fields, so net and VAT values
            ' appear or disappear together.
            Case "GoodsValue"
                Return If(XperiosViewModel.CurrentConfiguration.UseVAT,
                          TortenixCoreEnums.CheckVisibilityEnum.Show,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "SourceID"
                Return If(Bootstrapper.InShowIDsMode,
                          TortenixCoreEnums.CheckVisibilityEnum.Show,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "CreditReason"
                Return If(Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Me.AvailableCreditReasonLK IsNot Nothing AndAlso Me.AvailableCreditReasonLK.Count > 0,
                          TortenixCoreEnums.CheckVisibilityEnum.Show,
                          TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select

    End Function

#End Region

#Region " ShowToolBarTool "

    Public Overrides Function ShowToolBarTool(ByVal ToolBarItemKey As String) As Boolean?

        ' Every tool key returns True whatever UseAs is.
        Select Case Me.UseAs
            Case UseAsEnum.DLAdjustmentAuthorise
                Return True
            Case Else
                Return True
        End Select

    End Function

#End Region

#Region " FilterLookup "

    ''' <summary>
    ''' Every ServiceType branch casts each item to ILKServiceTypeViewModel, so a list of any other
    ''' type throws InvalidCastException. Archived service types are never offered.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T)(ByVal LKName As String, ByVal LKList As List(Of T)) As List(Of T)

        Select Case LKName
            Case "ServiceType"
                ' Yearly (InvoiceType 1) and termly (InvoiceType 2) invoices accept the same
                ' category set and differ only in InvoiceFrequency. Invoice types not listed fall
                ' back to the base filter.
                If Me.DLInvoiceViewModel IsNot Nothing Then
                    Select Case Me.DLInvoiceViewModel.InvoiceType
                        Case 1
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).InvoiceFrequency = "Y" AndAlso (
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 8 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 6 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 1 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 3 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 10 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 12 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 13 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 14 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 4 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 15
                                                                )
                                                    ).ToList
                        Case 2
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).InvoiceFrequency = "T" AndAlso (
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 8 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 6 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 1 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 3 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 10 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 12 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 13 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 14 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 4 OrElse
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 15
                                                                )
                                                    ).ToList
                        Case 11
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 5
                                                    ).ToList
                        Case 12
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 2
                                                    ).ToList
                        Case 15
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 7
                                                    ).ToList
                        Case 13
                            Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                        CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 9
                                                    ).ToList
                        Case Else
                            Return MyBase.FilterLookup(LKName, LKList)
                    End Select

                Else
                    ' Without an owning invoice, every non-archived type except category 11 is
                    ' offered.
                    Return LKList.Where(Function(x) CType(x, ILKServiceTypeViewModel).Archive = False AndAlso
                                                                      Not CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = 11
                                                   ).ToList
                End If


            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select

    End Function

#End Region

#Region " PrepareForEditAsync "

    Public Async Function GetChargesAsync(ByVal ActivityRate As Guid) As Task
        ' The list is assigned from a thread-pool thread, so it is only complete once the returned
        ' task has been awaited.
        Await Task.Run(Sub() LKActivityRateChargeModelList = XperiosViewModel.GetLKActivityRateChargeWithActivityRate(ActivityRate))
    End Function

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

    ''' <summary>
    ''' The flag is cleared first so that any call back into CalculateFee while the steps below run
    ''' returns at once instead of recursing. It is set True again afterwards even when UseAs
    ''' matches none of the listed kinds.
    ''' </summary>
    Public Sub CalculateFee()
        If Me.PerformCalculation = True Then
            Me.PerformCalculation = False

            If Me.UseAs = UseAsEnum.DLDebitAdjustmentEntry OrElse
               Me.UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse
               Me.UseAs = UseAsEnum.TuitionApplicantInvoiceLine OrElse
               Me.UseAs = UseAsEnum.GroupMembershipInvoiceLine OrElse
               Me.UseAs = UseAsEnum.DLInvoiceLine Then
                ' DiscountCode is always applied first and VAT always last. The three orders
                ' differ only in where Subsidy and Remission fall relative to the sibling and
                ' multi-activity discounts. Any other CalculationOrder value runs no step, but the
                ' change notifications below are still raised.
                Select Case XperiosViewModel.CurrentConfiguration.CalculationOrder
                    Case 1
                        CalculateDiscountCode()
                        CalculateSubsidy()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateRemission()
                        CalculateVAT()
                    Case 2
                        CalculateDiscountCode()
                        CalculateSubsidy()
                        CalculateRemission()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateVAT()
                    Case 3
                        CalculateDiscountCode()
                        CalculateRemission()
                        CalculateSiblingDiscount()
                        CalculateMultiActivityDiscount()
                        CalculateSubsidy()
                        CalculateVAT()
                End Select

                ' Invoice lines must sit in a ParentCollection with a ParentViewModel. Here both
                ' are dereferenced without a check so that the invoice totals refresh after every
                ' recalculation.
                If Me.UseAs = UseAsEnum.DLInvoiceLine Then
                    Me.ParentCollection.ParentViewModel.RaisePropertyChanged("LineGoodsTotal_Formatted")
                    Me.ParentCollection.ParentViewModel.RaisePropertyChanged("LineVATTotal_Formatted")
                    Me.ParentCollection.ParentViewModel.RaisePropertyChanged("LineTransValueTotal_Formatted")

                End If

                Me.RaisePropertyChanged("NettValue_Formatted")

            End If

            Me.PerformCalculation = True
        End If

    End Sub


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
