Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel : Inherits ContactLedgerViewModel
#Region "Custom Properties for Labels"
    ''' <summary>
    ''' Returns True only when a caption was written to FormattedValue; False leaves FormattedValue
    ''' as passed in.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "TransDate"
                FormattedValue = XperiosLanguage.GetLanguageString("Date_Label", "Date : ")
                Return True
            Case "AdjReason"
                FormattedValue = XperiosLanguage.GetLanguageString("AdjReason", "Requested Reason : ")
                Return True
            ' This key contains a space, so it is looked up separately from "AdjReason" and
            ' supplies the prompt text, not the caption.
            Case "Enter AdjReason"
                FormattedValue = XperiosLanguage.GetLanguageString("Enter AdjReason", "Reason provided for the credit request")
                Return True
            Case "Narrative"
                FormattedValue = XperiosLanguage.GetLanguageString("Narrative", "Invoice Narrative : ")
                Return True
            Case "Cost"
                ' The Cost captions are fixed strings that bypass GetLanguageString. Any other
                ' UseAs returns False with no caption.
                If UseAs = UseAsEnum.GroupMembershipInvoiceLine Then
                    FormattedValue = "Membership Fee"
                    Return True
                End If

                If UseAs = UseAsEnum.TuitionApplicantInvoiceLine Then
                    FormattedValue = "Tuition Fee"
                    Return True
                End If

                If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    FormattedValue = "Credit Amount"
                    Return True
                End If

                If UseAs = UseAsEnum.DLDebitAdjustmentEntry Then
                    FormattedValue = "Debit Adustment Amt"
                    Return True
                End If

                Return False
            Case "LedgerCode_LedgerCodeRef"
                FormattedValue = "Ledger Code Ref"
                Return True
        End Select

        Return False
    End Function
#End Region

#Region "Show/hide logic "
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ServiceType", "LedgerCode"
                ' ServiceType and LedgerCode return DoNotSet only for credit and debit adjustment
                ' entries.
                If UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse UseAs = UseAsEnum.DLDebitAdjustmentEntry Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
                End If

            Case "Subsidy"
                ' DoNotSet only when subsidy editing is off and no Subsidy value exists; every
                ' other combination returns HideFromUserInterface.
                If AllowSubsidyValueEdit = False AndAlso Subsidy Is Nothing Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
                End If
            Case "DiscountCodeID"
                If UseAs = UseAsEnum.DLInvoiceLine Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    ' A credit adjustment returns DoNotSet for DiscountCodeID only while
                    ' DiscountCodeAmt is zero.
                    If DiscountCodeAmt = 0 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                    End If
                End If
                If UseAs = UseAsEnum.DLDebitAdjustmentEntry Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
            Case "Remission"
                ' A missing or empty RemissionLK, or UseRemission turned off, returns DoNotSet
                ' before UseAs is considered.
                If RemissionLK Is Nothing OrElse RemissionLK.Count = 0 OrElse XperiosViewModel.CurrentConfiguration.UseRemission = False Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                End If
                If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    If Remission Is Nothing Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
                    End If
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
            Case "SiblingDiscountValue"
                If UseAs = UseAsEnum.DLInvoiceLine Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                ' Any UseAs other than DLInvoiceLine returns DoNotSet when SiblingDiscount is
                ' zero, whatever the configured discount type.
                If SiblingDiscount = 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                End If
                If XperiosViewModel.CurrentConfiguration.SiblingDiscountType = "N" Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
            Case "MultiDiscount"
                If UseAs = UseAsEnum.DLInvoiceLine Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                If MultiDiscount = 0 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface

            Case "Bursary1"
                ' Bursary1 and Bursary2 follow the same rule, each checking its own amount for
                ' credit adjustments.
                If BursaryLK Is Nothing OrElse BursaryLK.Count = 0 OrElse XperiosViewModel.CurrentConfiguration.UseBursary = False Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    If Bursary1Amt = 0 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                    End If
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
            Case "Bursary2"
                If BursaryLK Is Nothing OrElse BursaryLK.Count = 0 OrElse XperiosViewModel.CurrentConfiguration.UseBursary = False Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    If Bursary2Amt = 0 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                    End If
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
            Case "VATValue", "VATRate", "VATCode"
                ' DoNotSet only when VAT is switched off in the configuration.
                If XperiosViewModel.CurrentConfiguration.UseVAT = False Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
            Case "GoodsValue"
                If XperiosViewModel.CurrentConfiguration.UseVAT = False Then Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
            Case "SourceID"
                ' ShowIDs mode returns HideFromUserInterface for SourceID; outside it, DoNotSet.
                If Bootstrapper.InShowIDsMode Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
                End If
            Case "CreditReason"
                If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    ' CreditReason returns HideFromUserInterface only for a credit adjustment
                    ' whose reason lookup has at least one entry.
                    If AvailableCreditReasonLK IsNot Nothing AndAlso AvailableCreditReasonLK.Count > 0 Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
                    End If
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.DoNotSet
        End Select
        ' Any property not listed above falls through to HideFromUserInterface.
        Return TortenixCoreEnums.CheckVisibilityEnum.HideFromUserInterface
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Every UseAs, DLAdjustmentAuthorise included, returns True, so no toolbar item is hidden
        ' here.
        Select Case UseAs
            Case UseAsEnum.DLAdjustmentAuthorise
                Return True
        End Select
        Return True
    End Function

    Public Overrides Function FilterLookup(Of T)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "ServiceType"
                ' When there is no parent invoice, every non-archived service type except
                ' Membership is offered. T is unconstrained, so each item is cast through Object
                ' to reach ILKServiceTypeViewModel; an item not implementing it throws
                ' InvalidCastException.
                If DLInvoiceViewModel Is Nothing Then Return LKList.Where(Function(x) DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).Archive = False AndAlso DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory <> ServiceTypeCategoryEnum.Membership).ToList
                Select Case DLInvoiceViewModel.InvoiceType
                    Case 1 'Tuition
                        ' Tuition and Fees offer the same ten categories and differ only in
                        ' InvoiceFrequency: "Y" here, "T" for Fees.
                        Return LKList.Where(Function(x) DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).Archive = False AndAlso DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).InvoiceFrequency = "Y" AndAlso (DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Tuition OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.LateCollectionFee OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Registration OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ResourcesFee OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ManualEntry OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Other OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.InterestCharge OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ManualAdjustment OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ServiceCharge OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.VAT)).ToList
                    Case 2 ' Fees »If Fee = Termly then show Tuition, LateCollectionFee, Registration, ResourcesFee, ManualEntry, Other, InterestCharge, ManualAdjustment, ServiceCharge, VAT
                        Return LKList.Where(Function(x) DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).Archive = False AndAlso DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).InvoiceFrequency = "T" AndAlso (DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Tuition OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.LateCollectionFee OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Registration OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ResourcesFee OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ManualEntry OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Other OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.InterestCharge OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ManualAdjustment OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ServiceCharge OrElse DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.VAT)).ToList
                    Case 11 'Academic
                        Return LKList.Where(Function(x) DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).Archive = False AndAlso DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ActivityRate).ToList
                    Case 12 'Extended Services
                        Return LKList.Where(Function(x) DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).Archive = False AndAlso DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.ExtendedService).ToList
                    Case 13 'Sparta Membership
                        Return LKList.Where(Function(x) DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).Archive = False AndAlso DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.SpartaMembership).ToList
                    Case 15 'Tutoring
                        Return LKList.Where(Function(x) DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).Archive = False AndAlso DirectCast(DirectCast(x, Object), ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Tutoring).ToList
                End Select
                ' An InvoiceType with no case here returns Nothing rather than the unfiltered
                ' list, so callers receive no list at all.
                Return Nothing
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    ' Get baseyear as instance of LKAcademicYearViewModel
    Public Sub GetStartYear(StartDate As DateTime)
        ' Both bounds are inclusive, so a date equal to one year's EndDate and the next year's
        ' StartDate picks whichever comes first in AcademicYearLK. No match sets
        ' LKAcademicYearViewModel to Nothing, and GetFee then leaves Cost unchanged.
        LKAcademicYearViewModel = AcademicYearLK.Where(Function(x) StartDate >= x.StartDate AndAlso StartDate <= x.EndDate).FirstOrDefault
    End Sub
    Public Async Function GetChargesAsync(ActivityRate As Object) As Task
        ' GetFee runs before the task is returned, so the task is already complete when the caller
        ' awaits it.
        GetFee()
    End Function
    Public Sub GetFee()
        ' Both the year and the charge list must be set; otherwise Cost is left unchanged.
        If LKAcademicYearViewModel IsNot Nothing AndAlso LKActivityRateChargeModelList IsNot Nothing Then
            ' Only the first charge row for the year is used. If none matches, Cost keeps its
            ' previous value rather than being cleared.
            LKActivityRateChargeModel = LKActivityRateChargeModelList.Where(Function(x) x.AcademicYear = LKAcademicYearViewModel.ID).FirstOrDefault
            If LKActivityRateChargeModel IsNot Nothing Then
                Cost = LKActivityRateChargeModel.Charge
            End If
        End If
    End Sub

#End Region

#Region "VIEW MODEL INVOKED PRE EDIT AND SAVE INFO"
    Public Async Function PrepareForEditAsync(PostTitle As String) As Task
        'PostTitle is "Edit" unless DoCreateClearance after creating record, in someEvents viewmodel with "reflection" then override PrepareForEditAsync
        Select Case UseAs
            Case UseAsEnum.DLAdjustmentAuthorise
            Case UseAsEnum.DLCreditAdjustmentEntry
            Case UseAsEnum.DLDebitAdjustmentEntry
            Case Else
        End Select

    End Function
#End Region

End Class
