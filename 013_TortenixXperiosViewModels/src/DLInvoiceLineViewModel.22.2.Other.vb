Imports Tortenix.Xperios.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel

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

End Class
