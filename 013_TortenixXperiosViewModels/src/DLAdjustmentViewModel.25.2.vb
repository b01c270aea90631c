' Adds a refund amount and a per-field visibility rule to this view model. The refund comes from
' the transaction value unless the status is "P". Visibility is decided by property name and
' depends on whether the related amount is non-zero, whether a lookup list has entries, and on
' flags in the current configuration. Any name not matched stays visible.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class DLAdjustmentViewModel























  Public ReadOnly Property RefundRequired As Decimal
    Get
      Dim DueValue As Decimal = 0
      If Me.Status <> "P" Then
        DueValue += Me.TransValue

      End If
      ' Only a negative total becomes a refund, returned as a positive figure. A TransValue of -25
      ' gives 25, a TransValue of 25 gives 0, and status "P" always gives 0.
      Return If(DueValue < 0, Math.Abs(DueValue), 0D)
    End Get
  End Property














  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
      Case "Subsidy"
        ' Subsidy shows when it can be edited or already holds a value, even when that value is
        ' zero.
        If AllowSubsidyValueEdit OrElse Subsidy.HasValue Then
          Return TortenixCoreEnums.CheckVisibilityEnum.Visible
        Else
          Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
        End If
      Case "DiscountCodeID"
        Return If(DiscountCodeAmt = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible)
      Case "Remission"
        ' Remission hides if its lookup is missing or empty, if remission is off in the
        ' configuration, or if no value is set.
        Return If(RemissionLK Is Nothing OrElse RemissionLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseRemission, TortenixCoreEnums.CheckVisibilityEnum.Hidden, If(Not Remission.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible))
      Case "SiblingDiscountValue"
        ' Sibling discount hides when it is zero or the configured discount type is "N".
        Return If(SiblingDiscount = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, If(XperiosViewModel.CurrentConfiguration.SiblingDiscountType = "N", TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible))
      Case "MultiDiscount"
        Return If(MultiDiscount = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible)
      Case "Bursary1"
        ' Bursary2 below uses the same test with its own amount.
        Return If(BursaryLK Is Nothing OrElse BursaryLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseBursary, TortenixCoreEnums.CheckVisibilityEnum.Hidden, If(Bursary1Amt = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible))
      Case "Bursary2"
        Return If(BursaryLK Is Nothing OrElse BursaryLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseBursary, TortenixCoreEnums.CheckVisibilityEnum.Hidden, If(Bursary2Amt = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible))
      Case "VATValue", "VATRate", "VATCode"
        Return If(Not XperiosViewModel.CurrentConfiguration.UseVAT, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible)
      Case "GoodsValue"
        Return If(Not XperiosViewModel.CurrentConfiguration.UseVAT, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible)
      Case "SourceID"
        Return If(Bootstrapper.InShowIDsMode, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
      Case "CreditReason"
        ' CreditReason shows only when there are credit reasons to choose from.
        Return If(AvailableCreditReasonLK IsNot Nothing AndAlso AvailableCreditReasonLK.Count > 0, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
      Case Else
        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
    End Select
  End Function

End Class
