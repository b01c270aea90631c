' Decides, per property name, whether a field of a pupil activity is shown, hidden or read-only.
' It also keeps derived display properties notified and starts a fee recalculation when a
' pricing-related property changes. UserCodeCheckVisibility combines the display mode, the service
' type category, configuration flags and the activity status into a CheckVisibilityEnum.
' PropertyModified and RefreshFinancialDisplay raise change notifications so that bindings
' re-query derived values. CheckCalculationRequired starts PerformCalculationAsync on a background
' task only when calculation on change is enabled and an academic year is set. The header
' properties return localized labels with English fallbacks.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.TortenixCoreEnums

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel

#Region "Visibility Check"

    ''' <summary>
    ''' Returns Show, Hide, ReadOnlyContent or Notspecified for a property name. The
    ''' service-category check runs before the general Select, so its answers take precedence for
    ''' the names it lists.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As CheckVisibilityEnum
        ' True in the add, offer and recalculate display modes, or when the parent collection is
        ' in EditDetail. Most fields below use this flag to choose Show (editable) over
        ' ReadOnlyContent.
        Dim DisplayModeIsNormalAdd As Boolean = DisplayMode = IPupilActivityViewModel.DisplayModeEnum.AddActivity OrElse
                                                DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode OrElse
                                                DisplayMode = IPupilActivityViewModel.DisplayModeEnum.Recalculate OrElse
                                                ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail

        ' For finance-only service types, the bursary, remission, discount, subsidy and
        ' installment fields are hidden regardless of configuration. Quantity is shown, although
        ' the general rule below hides it. Names not listed here fall through to the general
        ' Select.
        If ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.SchoolDirectFinanceOnly Then
            Select Case PropertyName
                Case "Bursary1", "Bursary2", "Remission", "SiblingDiscountValue", "MultiDiscount", "Subsidy", "InstallmentOption"
                    Return CheckVisibilityEnum.Hide
                Case "Quantity"
                    Return CheckVisibilityEnum.Show
            End Select
        End If


        Select Case PropertyName
            Case "Quantity"
                ' For every other service category, Quantity is hidden.
                Return CheckVisibilityEnum.Hide

            Case "Notification"
                ' Notification can be edited only in offer mode; in every other mode it is
                ' read-only.
                Return If(DisplayMode = IPupilActivityViewModel.DisplayModeEnum.OfferMode, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent)
            Case "ActivityRate"
                Return If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent)
            Case "Fee"
                ' Outside offer mode, Fee is hidden while the activity is waiting or in
                ' validation, or when Status is "C". Otherwise the usual editable or read-only
                ' rule applies. For example, OfferMode with Status "C" skips the hide test, and
                ' because OfferMode counts as normal add, Fee returns Show.
                Return If(DisplayMode <> IPupilActivityViewModel.DisplayModeEnum.OfferMode AndAlso (IsInWaitingOrInValidation OrElse Status = "C"), CheckVisibilityEnum.Hide, If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent))
            Case "GoodsValue", "VATCode"
                ' Follows the same rule as Fee, but only when UseVAT is set; without VAT both
                ' fields are always hidden.
                Return If(XperiosViewModel.CurrentConfiguration.UseVAT, If(DisplayMode <> IPupilActivityViewModel.DisplayModeEnum.OfferMode AndAlso (IsInWaitingOrInValidation OrElse Status = "C"), CheckVisibilityEnum.Hide, If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent)), CheckVisibilityEnum.Hide)
            Case "Discount"
                Return If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent)
            Case "Bursary1", "Bursary2"
                ' Bursary and Remission are gated by their configuration flags first. When a flag
                ' is off, the field is hidden in every mode.
                Return If(XperiosViewModel.CurrentConfiguration.UseBursary, If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent), CheckVisibilityEnum.Hide)
            Case "Remission"
                Return If(XperiosViewModel.CurrentConfiguration.UseRemission, If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent), CheckVisibilityEnum.Hide)
            Case "SiblingDiscountValue", "MultiDiscount"
                ' Sibling and multi discounts are never editable here: they are either hidden
                ' under the same waiting, validation or "C" test as Fee, or shown read-only.
                Return If(DisplayMode <> IPupilActivityViewModel.DisplayModeEnum.OfferMode AndAlso (IsInWaitingOrInValidation OrElse Status = "C"), CheckVisibilityEnum.Hide, CheckVisibilityEnum.ReadOnlyContent)
            Case "Subsidy"
                ' In editable modes, Subsidy is shown only when subsidies are enabled, at least
                ' one subsidy is available, and the service is school-direct tuition or group
                ' finance; otherwise it is hidden. In read-only modes, it appears read-only only
                ' when a subsidy value is set.
                Return If(DisplayModeIsNormalAdd, If(XperiosViewModel.CurrentConfiguration.UseSubsidy AndAlso AvailableSubsidyLK IsNot Nothing AndAlso AvailableSubsidyLK.Count > 0 AndAlso (IsSchoolDirectTuitionServiceType OrElse
                                ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupFinance), CheckVisibilityEnum.Show, CheckVisibilityEnum.Hide), If(Subsidy.HasValue, CheckVisibilityEnum.ReadOnlyContent, CheckVisibilityEnum.Hide))
            Case "Notes"
                Return If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent)
            Case "Tags"
                Return If(DisplayModeIsNormalAdd, CheckVisibilityEnum.Show, CheckVisibilityEnum.ReadOnlyContent)
            Case "InstallmentOption"
                ' InstallmentOption is never editable. It is shown read-only only when the
                ' customer's payment provider is not StripeDD, ManualDD or GoCardless, the status
                ' is waiting, in validation, "D", "O" or in activity, and there is no finish date.
                ' Otherwise it is hidden.
                Return If(Not {PaymentProviderEnum.StripeDD, PaymentProviderEnum.ManualDD, PaymentProviderEnum.GoCardless}.Contains(CType(XperiosViewModel.CurrentCustomerModel.PaymentProvider, PaymentProviderEnum)) AndAlso
                          (IsInWaitingOrInValidation OrElse Status = "D" OrElse Status = "O" OrElse IsInActivity) AndAlso
                           Not FinishDate.HasValue, CheckVisibilityEnum.ReadOnlyContent, CheckVisibilityEnum.Hide)
            Case Else
                ' Names not listed here return Notspecified instead of a decision.
                Return CheckVisibilityEnum.Notspecified
        End Select
    End Function

#End Region

    Public Overrides Function TabIndexChangedAsync(NewTabIndex As Integer) As Task
        ' A tab change during a withdrawal request leaves the view mode as it is. Any other tab
        ' change returns the collection to Summary and refreshes the toolbar inline so that it
        ' matches the new mode. The work is synchronous, so the method returns a completed task.
        If ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.WithdrawalRequest Then Return Task.CompletedTask
        ParentCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
        ToolbarCoordinator.RefreshToolbarInline()
        Return Task.CompletedTask
    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "Status"
                ' A Status change also notifies the three status-icon properties, which are
                ' derived from Status.
                RaisePropertyChanged("StatusIconColor")
                RaisePropertyChanged("StatusIcon")
                RaisePropertyChanged("StatusIconToolTip")
        End Select
        ' The base handling runs for every property name, not only for Status.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
    End Sub

    ''' <summary>
    ''' Raises change notifications for the financial visibility flags and the installment texts, so
    ''' that bound views re-evaluate them after the financial context changes.
    ''' </summary>
    Protected Friend Sub RefreshFinancialDisplay() Implements IPupilActivityViewModel.RefreshFinancialDisplay
        RaisePropertyChanged("VATCode_Visible")
        RaisePropertyChanged("Discount_Visible")
        RaisePropertyChanged("Bursary1_Visible")
        RaisePropertyChanged("Bursary2_Visible")
        RaisePropertyChanged("Remission_Visible")
        RaisePropertyChanged("Subsidy_Visible")
        RaisePropertyChanged("ShowInstallments")
        RaisePropertyChanged("FullPaymentTitle")
        RaisePropertyChanged("TermlyInstallmentTitle")
        RaisePropertyChanged("TermlyInstallmentDetail")
        RaisePropertyChanged("MonthlyInstallmentTitle")
        RaisePropertyChanged("MonthlyInstallmentDetail")
    End Sub

    ''' <summary>
    ''' By default, every activity is included in the filtered list; derived classes can override
    ''' this.
    ''' </summary>
    Public Overridable Function IncludeInFilteredList() As Boolean Implements IPupilActivityViewModel.IncludeInFilteredList
        Return True
    End Function

    Public Sub CheckCalculationRequired(PropertyName As String)
        Dim CalculateRequired As Boolean = False

        Select Case PropertyName
            Case "ActivityRate"
                RaisePropertyChanged("ActivityDsc")
                RaisePropertyChanged("ActivityRate_ActivityRateDsc")
                CalculateRequired = True
            Case "Bursary1"
                ' Unchecking a bursary clears its amount before the recalculation, so the removed
                ' bursary no longer counts toward the fees.
                If Not Bursary1_IsChecked Then
                    Bursary1Amt = 0
                End If
                CalculateRequired = True
            Case "Bursary2"
                If Not Bursary2_IsChecked Then
                    Bursary2Amt = 0
                End If
                CalculateRequired = True
            Case "Remission"
                CalculateRequired = True
            Case "Subsidy"
                CalculateRequired = True
            Case "StartDate"
                CalculateRequired = True
            Case "RemissionAmt", "Bursary1Amt", "Bursary2Amt", "Discount"
                CalculateRequired = True
            Case "VATCode"
                CalculateRequired = True
            Case "Debtor"
                CalculateRequired = True
            Case "Quantity"
                CalculateRequired = True
            Case "DepositRequired", "DeliveryRequired", "DeliveryOffered"
                CalculateRequired = True
            Case "VenueContactID"
                CalculateRequired = True
                ' A venue change also refreshes the venue's display name and venue name, in
                ' addition to triggering a recalculation.
                RaisePropertyChanged("VenueContactID_DisplayName")
                RaisePropertyChanged("VenueName")
            Case "ActivityPlan"
                CalculateRequired = True
            Case "ResourceGroup"
                CalculateRequired = True
        End Select

        ' All three conditions must hold. The calculation is started with Task.Run and not
        ' awaited, so the caller returns at once, and any failure is reported inside
        ' PerformCalculationAsync.
        If PerformCalculationOnChange AndAlso CalculateRequired AndAlso AcademicYear IsNot Nothing Then
            Task.Run(AddressOf PerformCalculationAsync)
        End If

    End Sub

    ''' <summary>
    ''' Recalculates the activity's fees for the calculation term; a failed calculation is shown.
    ''' </summary>
    Private Async Function PerformCalculationAsync() As Task
        ' Calculates for CalculationAcademicYearTerm; only an unsuccessful reply produces a
        ' message, titled "Calculate Fees".
        Dim CalculationReply = Await CalculateValuesAsync(CalculationAcademicYearTerm)
        If Not CalculationReply.Success Then DisplayErrorMessage("Calculate Fees", CalculationReply.ErrorContext.Message)
    End Function

    ''' <summary>
    ''' Each header looks up a language key and falls back to the English text when the lookup has
    ''' none.
    ''' </summary>
    Public ReadOnly Property Experience_Header As String Implements IPupilActivityViewModel.Experience_Header
        Get
            Return XperiosLanguage.GetLanguageString("Experience", "Experience")
        End Get
    End Property

    Public ReadOnly Property Information_Header As String Implements IPupilActivityViewModel.Information_Header
        Get
            ' The key here is Information_Label rather than a _Header key; Finance and Evidence
            ' follow the same pattern.
            Return XperiosLanguage.GetLanguageString("Information_Label", "Information")
        End Get
    End Property
    Public ReadOnly Property Finance_Header As String Implements IPupilActivityViewModel.Finance_Header
        Get
            Return XperiosLanguage.GetLanguageString("Finance_Label", "Finance")
        End Get
    End Property

    Public ReadOnly Property DepositDetails_Label As String Implements IPupilActivityViewModel.DepositDetails_Label
        Get
            Return XperiosLanguage.GetLanguageString("DepositDetails_Label", "Deposit Details")
        End Get
    End Property

    Public ReadOnly Property FeeDetails_Label As String Implements IPupilActivityViewModel.FeeDetails_Label
        Get
            Return XperiosLanguage.GetLanguageString("FeeDetails_Label", "Fee Details")
        End Get
    End Property
    Public ReadOnly Property Details_Header As String Implements IPupilActivityViewModel.Details_Header
        Get
            ' The fallback text is the singular "Detail", although the property is named
            ' Details_Header.
            Return XperiosLanguage.GetLanguageString("Details_Header", "Detail")
        End Get
    End Property
    Public ReadOnly Property Journal_Header As String Implements IPupilActivityViewModel.Journal_Header
        Get
            Return XperiosLanguage.GetLanguageString("Journal_Header", "Journal")
        End Get
    End Property

    Public ReadOnly Property Tuition_Header As String Implements IPupilActivityViewModel.Tuition_Header
        Get
            Return XperiosLanguage.GetLanguageString("Tuition_Header", "Tuition")
        End Get
    End Property

    Public ReadOnly Property Evidence_Header As String Implements IPupilActivityViewModel.Evidence_Header
        Get
            ' Uses the Evidence_Label key, not Evidence_Header.
            Return XperiosLanguage.GetLanguageString("Evidence_Label", "Evidence")
        End Get
    End Property

    Public ReadOnly Property Diary_Header As String Implements IPupilActivityViewModel.Diary_Header
        Get
            Return XperiosLanguage.GetLanguageString("Diary_Header", "Diary")
        End Get
    End Property
End Class
