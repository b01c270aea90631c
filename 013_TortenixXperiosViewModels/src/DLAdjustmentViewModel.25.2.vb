Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class DLAdjustmentViewModel : Inherits ContactLedgerViewModel

  Public ReadOnly Property DebtorBalance_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DebtorBalance_ToolTip", "Balance of account before applying this credit")
    End Get
  End Property

  Public ReadOnly Property AvaliableRefundType_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("RefundType", "Refund Type : ")
    End Get
  End Property

  Public ReadOnly Property AvaliableRefundType_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("AvailableRefundType_ToolTip", "If the original invoice was paid by Card this will show the available refund type as being Card or Manual else just Manual")
    End Get
  End Property

  Public ReadOnly Property TotalCreditValue_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TotalCreditValue_Label", "Total Adjustments : ")
    End Get
  End Property

  Public ReadOnly Property NettCost_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("NettCost_Label", "Nett Cost : ")
    End Get
  End Property

  Public ReadOnly Property NettCost_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("NettCost_ToolTip", "Value due after adjustments")
    End Get
  End Property

  Public ReadOnly Property LastScheduledPaymentStatus_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_Label", "Last Sch'd Pm't Status : ")
    End Get
  End Property

  Public ReadOnly Property LastScheduledPaymentStatus_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_ToolTip", "Status of the last scheduled payment attempted")
    End Get
  End Property

  Public Property PostAction As Action(Of DLInvoiceLineViewModel)

  Public Property PostTitle As String
    Set(value As String)
      ' Raises a change only when the value actually differs. String.Empty is passed to
      ' ChangePropertyValue as its default.
      If ChangePropertyValue(Me.m_PostTitle, value, String.Empty) Then
        RaisePropertyChanged()

      End If
    End Set
    Get
      Return m_PostTitle
    End Get
  End Property
  Private m_PostTitle As String

  Public ReadOnly Property VATRateDsc As String
    Get
      ' Gives an empty string when no VAT code lookup is loaded.
      If VATCode_VATCodeLK IsNot Nothing Then
        Return VATCode_VATCodeLK.VATCodeDsc
      End If
      Return ""

    End Get
  End Property

  Public Property LKPupilContactViewModel As LKContactViewModel
    Set(value As LKContactViewModel)
      ' PupilName and PupilName_Visible are built from this contact, so they are raised along
      ' with it.
      If Me.ChangePropertyValue(Me.m_LKPupilContactViewModel, value, "") Then
        RaisePropertyChanged()
        RaisePropertyChanged(NameOf(PupilName))
        RaisePropertyChanged(NameOf(PupilName_Visible))

      End If
    End Set
    Get
      Return Me.m_LKPupilContactViewModel
    End Get
  End Property
  Private m_LKPupilContactViewModel As LKContactViewModel


  Public ReadOnly Property PupilName As String
    Get
      ' Gives "FirstName LastName" when a contact is set. An empty result hides the field
      ' through PupilName_Visible.
      If LKPupilContactViewModel IsNot Nothing Then
        Return $"{LKPupilContactViewModel.FirstName} {LKPupilContactViewModel.LastName}"
      End If

      If Me.PupilID.HasValue Then

        Task.Run(Async Function()
                 End Function)
      End If
      Return ""
    End Get
  End Property

  Public ReadOnly Property PupilName_Visible As Boolean
    Get
      Return Me.PupilName <> ""
    End Get
  End Property

  Public ReadOnly Property PupilName_Label As String
    Get
      Return "Pupil Name"
    End Get
  End Property


  Public Property PostTransactionViewModel As PostTransactionViewModel

  Public ReadOnly Property SubsidyDsc As String
    Get
      Return Me.Subsidy_SubsidyDsc
    End Get
  End Property

  Public ReadOnly Property AllowSubsidyValueEdit As Boolean
    Get
      ' Only a subsidy of type "V" lets the user edit its value.
      Return Me.Subsidy.HasValue AndAlso Me.Subsidy_SubsidyType = "V"
    End Get
  End Property

  Public ReadOnly Property RefundRequired_Formatted As String
    Get
      ' Zero shows "n/a" rather than a currency amount. Other values use the current culture's
      ' currency format.
      If Me.RefundRequired = 0D Then Return "n/a"
      Return $"{Me.RefundRequired:c}"

    End Get
  End Property

  Public ReadOnly Property RefundRequired_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "The refund which will be created when the credit is authorised")
    End Get
  End Property

  ''' <summary>
  ''' A credit shows as a negative TransValue, which becomes a positive refund. For example,
  ''' -25.00 gives 25.00, while +10.00 or a status of "P" gives 0.
  ''' </summary>
  Public ReadOnly Property RefundRequired As Decimal
    Get
      Dim DueValue As Decimal = 0
      If Me.Status <> "P" Then
        DueValue += Me.TransValue

      End If
      Return If(DueValue < 0, Math.Abs(DueValue), 0D)
    End Get
  End Property

  Public Property AllowRemissionSelection As Boolean
    Set(value As Boolean)
      If Me.ChangePropertyValue(Me.m_RemissionAllow, value) Then
        RaisePropertyChanged("RemissionAllow")

      End If
    End Set
    Get
      Return m_RemissionAllow
    End Get
  End Property
  Private m_RemissionAllow As Boolean

  Public ReadOnly Property AllowRemissionValueEdit As Boolean
    Get
      ' Only a remission of type "V" lets the user edit its value.
      Return Me.Remission.HasValue AndAlso Me.Remission_RemissionType = "V"
    End Get
  End Property


  Public ReadOnly Property Bursary1Select_Visible As Boolean
    Get
      Return Me.Bursary1_Visible
    End Get
  End Property

  Public ReadOnly Property Bursary1Fixed_Visible As Boolean
    Get
      Return Me.Bursary1_IsChecked
    End Get
  End Property

  Public ReadOnly Property Bursary2Select_Visible As Boolean
    Get
      ' The second bursary is never offered for selection. It appears only as a fixed value once
      ' checked.
      Return False
    End Get
  End Property

  Public ReadOnly Property Bursary2Fixed_Visible As Boolean
    Get
      Return Me.Bursary2_IsChecked
    End Get
  End Property

  Public ReadOnly Property ResolvedDiscountDsc As String
    Get
      ' In Visual Basic, Nothing compares equal to "", so a missing description also falls back
      ' to "Discount".
      If Me.DiscountDsc <> "" Then
        Return Me.DiscountDsc

      End If
      Return "Discount"
    End Get
  End Property

  Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
    ' Authorise mode offers Exit, Authorise and Reject. Every other mode offers Exit only. Each
    ' tool's visibility is checked through its lambda when it is evaluated, not when it is
    ' added.
    MyBase.DefineMenuToolBar()
    Select Case UseAs
      Case UseAsEnum.DLAdjustmentAuthorise
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitAdjustmentWindow", "Exit Adjustment Authorise without confirming"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Exit")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Authorise", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AuthoriseAdjustment", "Authorise Adjustment Request"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Authorise")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Reject", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RejectAdjustment", "Reject Adjustment Request"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Reject")})
      Case Else
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitWindowAdjustment", "Exit Adjustment Authorise without confirming"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Exit")})
    End Select
    Return Me.ToolBarItems
  End Function

  ''' <summary>
  ''' The base handling runs first, before any dependent amounts are recalculated here.
  ''' </summary>
  Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
    MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    ' Recalculation only happens in Edit mode, so loading or viewing a record never changes its
    ' amounts.
    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
      Select Case PropertyName
        ' Copies the rate from the chosen VAT code before recalculating, so VAT is worked out at
        ' the new rate.
        Case "VATCode"
          VATRate = VATCode_VATCodeLK.VATRate
          CalculateFee()
        Case "Cost", "Discount", "Bursary1Amt", "Bursary2Amt", "VATRate", "Remission", "RemissionAmt", "SubsidyAmt", "DiscountCodeAmt"
          CalculateFee()
        ' Unchecking a bursary clears its amount so a stale value is not carried into the fee.
        Case "Bursary1"
          If Not Bursary1_IsChecked Then
            Bursary1Amt = 0D
          End If
        Case "Bursary2"
          If Not Bursary2_IsChecked Then
            Bursary2Amt = 0D
          End If
      End Select
    End If
  End Sub

  Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
      Case "Subsidy"
        ' AllowSubsidyValueEdit already requires Subsidy.HasValue, so this reduces to whether a
        ' subsidy is set.
        If AllowSubsidyValueEdit OrElse Subsidy.HasValue Then
          Return TortenixCoreEnums.CheckVisibilityEnum.Visible
        Else
          Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
        End If
      Case "DiscountCodeID"
        Return If(DiscountCodeAmt = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible)
      Case "Remission"
        ' Remission needs a non-empty lookup, UseRemission switched on, and a remission actually
        ' chosen on this line.
        Return If(RemissionLK Is Nothing OrElse RemissionLK.Count = 0 OrElse Not XperiosViewModel.CurrentConfiguration.UseRemission, TortenixCoreEnums.CheckVisibilityEnum.Hidden, If(Not Remission.HasValue, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible))
      Case "SiblingDiscountValue"
        ' A sibling discount is hidden when there is none or when SiblingDiscountType is "N".
        Return If(SiblingDiscount = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, If(XperiosViewModel.CurrentConfiguration.SiblingDiscountType = "N", TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible))
      Case "MultiDiscount"
        Return If(MultiDiscount = 0D, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Visible)
      Case "Bursary1"
        ' A configured bursary is still hidden when its amount is zero.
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
        Return If(AvailableCreditReasonLK IsNot Nothing AndAlso AvailableCreditReasonLK.Count > 0, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
      ' Any property not listed here stays visible.
      Case Else
        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
    End Select
  End Function

  ''' <summary>
  ''' Recalculates the fee after an edit. PerformCalculation guards against re-entry: each step
  ''' sets amounts on this view model, and those changes come back through PropertyModified, which
  ''' would call CalculateFee again.
  ''' </summary>
  Public Sub CalculateFee()
    If PerformCalculation Then
      PerformCalculation = False
      ' The configured order decides which reductions apply before which. VAT always runs last.
      ' A CalculationOrder outside 1 to 3 runs no step but still raises NettValue_Formatted.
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
      RaisePropertyChanged("NettValue_Formatted")
      PerformCalculation = True
    End If
  End Sub

End Class
