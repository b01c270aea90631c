' Supplies a debtor record's screen with derived values and UI rules. Schedule and diary state and
' resource assignments are read from a root view model that implements IActivityServiceViewModel.
' The next direct-debit date and the count of monthly payments left are worked out from
' configuration, and labels and tooltips come from GetLanguageString with English fallbacks. The
' UserCode overrides answer per-property questions by name, using Individual, view mode, payment
' provider and the configured InstallmentOption. PropertyModified runs after the base handling and
' raises change notices for derived *_Visible properties, ViewModeChanged resets the selected tab,
' and GetItemAsync stores an ID before loading.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.Core.CoreFunctions
Imports Tortenix.Xperios.Core.ObjectControlEnums

Partial Public Class DebtorViewModel
    Implements IPupilActivityParentViewModel
    Implements IContactTypeViewModel
    Implements IActivityClientViewModel

#Region "Parent Service View Model Interface"

    ''' <summary>
    ''' Forwards to the root view model's collection when the root implements
    ''' IActivityServiceViewModel, otherwise shows an error and returns Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            ' When RootViewModel is Nothing, the null-conditional call yields Nothing and
            ' IsAssignableFrom returns False, so a missing root takes the error path instead of
            ' throwing.
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ResourceAssignmentViewModelCollection
            End If
            DisplayErrorMessage("Ref to ResourceAssignmentViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
            ' Callers must allow for Nothing here whenever the root view model is absent or of
            ' another type.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reports the root's IsChildOnScheduleView, so this debtor view follows the schedule state of
    ''' whichever view hosts it.
    ''' </summary>
    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            End If
            DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
            ' Nothing converts to False for a Boolean, so a missing or unsuitable root reads as
            ' not on the schedule view, after the error message has been shown.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same forwarding pattern as IsParentOnScheduleView, reading the root's IsChildOnDiaryView
    ''' instead.
    ''' </summary>
    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            End If
            DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The debtor view itself is never a schedule or diary view, so both of these flags are fixed
    ''' at False.
    ''' </summary>
    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return False
        End Get
    End Property

    Public Property DebtorActivityLoaded As Boolean
        Get
            Return m_DebtorActivityLoaded
        End Get
        Set(value As Boolean)
            ' The change notice is raised only when ChangePropertyValue reports that the stored
            ' value actually changed, so setting the same value twice notifies once.
            If ChangePropertyValue(m_DebtorActivityLoaded, value) Then
                RaisePropertyChanged(NameOf(DebtorActivityLoaded))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed at Debtor, which is how IContactTypeViewModel consumers tell this contact apart from
    ''' other contact kinds.
    ''' </summary>
    Public ReadOnly Property ContactCategory As Models.XperiosEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return Models.XperiosEnums.ContactCategoryEnum.Debtor
        End Get
    End Property

    ''' <summary>
    ''' Individuals get title, first and last name joined by CombineNames, with no middle name.
    ''' Organisations use the single ContactName field.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            If ContactViewModel.Individual Then
                Return CombineNames(ContactViewModel.Title, ContactViewModel.FirstName, ContactViewModel.LastName)
            Else
                Return ContactViewModel.ContactName
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Returns Nothing (Date.MinValue) when no direct-debit start date is set. A stored next
    ''' payment date wins, then one month after the submission date, and otherwise a date built from
    ''' the configured DDDayOfMonth.
    ''' </summary>
    Public ReadOnly Property CalcNextPayment As Date
        Get
            If Not DDStartDate.HasValue Then
                Return Nothing
            End If
            If DDNextPaymentDate.HasValue = False Then
                If DDSubmittedDate.HasValue = False Then
                    ' With no submission yet, the day of the current date picks the month. From
                    ' the 8th onward the date moves to next month, e.g. on the 15th with
                    ' DDDayOfMonth 1 the result is the 1st of next month. On the 5th with
                    ' DDDayOfMonth 10 it is the 10th of this month.
                    Dim l_NextDueDate As Date = Now
                    If l_NextDueDate.Day >= 8 Then
                        ' New Date throws ArgumentOutOfRangeException if DDDayOfMonth is not a
                        ' valid day in the current month, so the configured day must fit every
                        ' month.
                        l_NextDueDate = New Date(Now.Year, Now.Month, CurrentConfiguration.DDDayOfMonth)
                        Return l_NextDueDate.AddMonths(1)
                    Else
                        Return New Date(Now.Year, Now.Month, CurrentConfiguration.DDDayOfMonth)
                    End If
                Else
                    ' Once a submission date exists, the next payment is assumed one calendar
                    ' month later. AddMonths clamps to the month's last day, e.g. the 31st becomes
                    ' the 30th.
                    Return DDSubmittedDate.Value.AddMonths(1)
                End If
            Else
#Disable Warning BC42016 ' Conversion from 'Date?' to 'Date' - Null reference exception not possible
                Return DDNextPaymentDate
#Enable Warning BC42016 ' Conversion from 'Date?' to 'Date' - Null reference exception not possible
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives an empty string rather than a formatted Date.MinValue when there is no start date.
    ''' Otherwise it shows two-digit day, abbreviated month name and two-digit year.
    ''' </summary>
    Public ReadOnly Property CalcNextPayment_Formatted As String
        Get
            If Not DDStartDate.HasValue Then
                Return ""
            End If
            Return String.Format("{0:dd-MMM-yy}", CalcNextPayment)
        End Get
    End Property

    ''' <summary>
    ''' Counts calendar months, ignoring the day of month, from the next payment to a cut-off. The
    ''' cut-off is the first day of the next StartAcademicYearMonth, moved back by
    ''' FinalInstallmentDue days. It is zero when there is no start date.
    ''' </summary>
    Public ReadOnly Property DDRemainingPayments As Integer
        Get
            If Not DDStartDate.HasValue Then
                Return 0
            End If

            Dim l_Start As Date
            ' If the next payment already falls in or after the academic start month, the cut-off
            ' belongs to the following year. With start month 9 and FinalInstallmentDue 0, a
            ' payment in month 10 of year Y targets the 1st of month 9 in Y+1.
            If CalcNextPayment.Month >= CurrentConfiguration.StartAcademicYearMonth Then
                l_Start = New Date(CalcNextPayment.Year + 1, CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-CurrentConfiguration.FinalInstallmentDue)
            Else
                l_Start = New Date(CalcNextPayment.Year, CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-CurrentConfiguration.FinalInstallmentDue)
            End If
            ' Tracing the month-10 example gives 10 - 9 + 12 * (Y - (Y+1)) = -11, so 11. With
            ' FinalInstallmentDue 15 the cut-off falls in month 8, giving 10. A payment in month 3
            ' of Y gives 3 - 9 = -6, so 6. CalcNextPayment is recomputed on every read here.
            Return Math.Abs(CalcNextPayment.Month - l_Start.Month + 12 * (CalcNextPayment.Year - l_Start.Year))
        End Get
    End Property

    Public ReadOnly Property Use_DirectDebits As Boolean
        Get
            ' Direct debit fields apply only when the customer's payment provider is the UK
            ' bank direct debit (ManualDD).
            Return CurrentCustomerModel.PaymentProvider = DataEnums.PaymentProviderEnum.ManualDD
        End Get
    End Property

    ''' <summary>
    ''' Requires both the start-date checkbox and the direct-debit provider. PropertyModified raises
    ''' its change notice when DDStartDate_IsChecked changes.
    ''' </summary>
    Public ReadOnly Property DD_Visible As Boolean
        Get
            Return DDStartDate_IsChecked = True AndAlso Use_DirectDebits
        End Get
    End Property

    ''' <summary>
    ''' Reads False and ignores writes while PupilActivityViewModelCollection is Nothing. A real
    ''' change raises FilterOn and asks the toolbar to refresh, since toolbar state depends on the
    ''' filter.
    ''' </summary>
    Public Property FilterOn As Boolean
        Get
            Return PupilActivityViewModelCollection IsNot Nothing AndAlso PupilActivityViewModelCollection.FilterOn
        End Get
        Set(value As Boolean)
            If PupilActivityViewModelCollection IsNot Nothing AndAlso ChangePropertyValue(PupilActivityViewModelCollection.FilterOn, value) Then
                RaisePropertyChanged(NameOf(FilterOn))
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Tooltip and label texts below are looked up by language key, and the literal is used when no
    ''' translation exists.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_A_ToolTip As String
        Get
            Return GetLanguageString("InstallmentOption_A_ToolTip", "Request Payment on Application or Offer and allow Instalments when Available and according to defined Instalment options defined in the system parameters")
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_M_ToolTip As String
        Get
            Return GetLanguageString("InstallmentOption_M_ToolTip", "Request Payment on Application or Offer and allow Monthly Instalments when Available")
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_T_ToolTip As String
        Get
            Return GetLanguageString("InstallmentOption_T_ToolTip", "Request Payment on Application or Offer and allow Termly Instalments when Available")
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_I_ToolTip As String
        Get
            Return GetLanguageString("InstallmentOption_I_ToolTip", "Request payment after invoice produced and not on application")
        End Get
    End Property
    ''' <summary>
    ''' Adds an untranslated suffix chosen by the system-wide InstallmentOption. "B" offers both
    ''' kinds of instalment, "M" monthly and "T" termly. "N" and any other code leave the base label
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_A_Label As String
        Get
            Dim l_Return As String = GetLanguageString("InstallmentOption_A_Label", "Payment on Application or Offer")
            Select Case CurrentConfiguration.InstallmentOption
                Case "B"
                    l_Return = l_Return & " (Offer Monthly of Termly Instalments)"
                Case "M"
                    l_Return = l_Return & " (Offer Monthly Instalments)"
                Case "T"
                    l_Return = l_Return & " (Offer Termly Instalments)"
                Case "N"
            End Select
            Return l_Return
        End Get
    End Property
    ''' <summary>
    ''' The monthly and termly labels reuse the InstallmentOption_A_Label key for their base text,
    ''' so translating that key changes all three labels.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_M_Label As String
        Get
            Return GetLanguageString("InstallmentOption_A_Label", "Payment on Application or Offer") & " (Offer Monthly Instalments)"
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_T_Label As String
        Get
            Return GetLanguageString("InstallmentOption_A_Label", "Payment on Application or Offer") & " (Offer Termly Instalments)"
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_I_Label As String
        Get
            Return GetLanguageString("InstallmentOption_I_Label", "Payment Required on Invoice")
        End Get
    End Property
    Public ReadOnly Property Name_Label As String
        Get
            Return GetLanguageString("Name_Label", "Name")
        End Get
    End Property
    Public ReadOnly Property Disabilities_Label As String
        Get
            Return GetLanguageString("Disabilities_Label", "Disabilities")
        End Get
    End Property
    Public ReadOnly Property ContactF_label As String
        Get
            Return GetLanguageString("ContactF_Label", "Female")
        End Get
    End Property
    Public ReadOnly Property ContactM_label As String
        Get
            Return GetLanguageString("ContactM_Label", "Male")
        End Get
    End Property
    Public ReadOnly Property ContactRNS_label As String
        Get
            Return GetLanguageString("ContactRNS_label", "Rather Not Say")
        End Get
    End Property
    Public ReadOnly Property ContactT_label As String
        Get
            Return GetLanguageString("ContactT_Label", "Transgender")
        End Get
    End Property
    Public ReadOnly Property Gender_Label As String
        Get
            Return GetLanguageString("Gender", "Gender")
        End Get
    End Property
    Public ReadOnly Property Nationality_Label As String
        Get
            Return GetLanguageString("Nationality_Label", "Nationality")
        End Get
    End Property
    ''' <summary>
    ''' The yes and no labels use the shared Yes_Label and No_Label keys rather than keys of their
    ''' own.
    ''' </summary>
    Public ReadOnly Property BeenInCareN_Label As String
        Get
            Return GetLanguageString("No_Label", "No")
        End Get
    End Property
    Public ReadOnly Property BeenInCareP_Label As String
        Get
            Return GetLanguageString("BeenInCareP_Label", "Prefer not to say")
        End Get
    End Property
    Public ReadOnly Property BeenInCareY_Label As String
        Get
            Return GetLanguageString("Yes_Label", "Yes")
        End Get
    End Property

    ''' <summary>
    ''' The language key PaymentDue_Label differs from the property name, so translations must be
    ''' entered under PaymentDue_Label.
    ''' </summary>
    Public ReadOnly Property PaymentDate_Label As String
        Get
            Return GetLanguageString("PaymentDue_Label", "Last Payment Date")
        End Get
    End Property

    Public ReadOnly Property SummaryText_Label As String
        Get
            Return GetLanguageString("SummaryText_Label", "This area will contain some summary area regarding tuition at the school")
        End Get
    End Property
    Public ReadOnly Property DDRemainingPayments_Label As String
        Get
            Return GetLanguageString("DDRemainingPayments_Label", "Remaining Payments")
        End Get
    End Property

#Region "Activity Settings"

    ''' <summary>
    ''' Exposes this view model's LeaveReasonLK and ServiceTypeLK lookups under the names
    ''' IPupilActivityParentViewModel expects, so activity child views can bind their lists.
    ''' </summary>
    Public ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel) Implements IPupilActivityParentViewModel.ActivityLeaveReasonLK
        Get
            Return LeaveReasonLK
        End Get
    End Property
    Public ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IPupilActivityParentViewModel.ActivityServiceTypeLK
        Get
            Return ServiceTypeLK
        End Get
    End Property
#End Region

#Region "UserCode Override"


    ''' <summary>
    ''' Answers visibility by property name. Any name not listed falls through to Notspecified.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As Core.TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ContactName"
                ' ContactName, WebSiteURL, FaxNo and BusinessType follow Individual directly,
                ' while the personal name fields and NationalityCode take the opposite setting.
                ' Exactly one of the two groups is shown at a time.
                Return If(ContactViewModel.Individual, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "FirstName", "Title", "LastName", "Middle", "NationalityCode"
                Return If(ContactViewModel.Individual, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "WebSiteURL", "FaxNo", "BusinessType"
                Return If(ContactViewModel.Individual, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "Individual"
                ' Outside edit mode the field always shows. In edit mode it is hidden once the
                ' record has been saved (is no longer new).
                If ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode Then Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Return If(ObjectState <> DataEnums.ObjectStateEnum.Added, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "DebtAllowanceNotes"
                ' The notes field is shown only while DebtAllowanceDate_IsChecked is False, and
                ' PropertyModified clears the notes when that flag becomes False.
                Return If(DebtAllowanceDate_IsChecked = False, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "GiftAidAgreementDate"
                ' Gift Aid agreement date is shown only for non-individual debtors.
                Return If(ContactViewModel.Individual = False, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "DDStartDate"
                ' The start date field is hidden whenever the provider is the UK bank direct debit.
                Return If(XperiosViewModel.CurrentCustomerModel.PaymentProvider = DataEnums.PaymentProviderEnum.ManualDD, TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "InstallmentOption_TermlyInstallments"
                ' Termly instalments return Notspecified only when the configured option is "M",
                ' and are hidden otherwise. The monthly case below does the same with "T".
                Return If(XperiosViewModel.CurrentConfiguration.InstallmentOption <> "M", Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Notspecified)

            Case "InstallmentOption_MonthlyInstallments"
                Return If(XperiosViewModel.CurrentConfiguration.InstallmentOption <> "T", Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Notspecified)
            Case Else

        End Select

        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified

    End Function

    ''' <summary>
    ''' Only the InstallmentOption field gets a custom tooltip, and only when its current value is
    ''' "A" or "I". Other values, including "M" and "T", and all other properties use the base
    ''' tooltip.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(ByVal PropertyName As String) As String
        Select Case PropertyName
            Case "InstallmentOption"
                Select Case InstallmentOption
                    Case "A"
                        Return InstallmentOption_A_ToolTip
                    Case "I"
                        Return InstallmentOption_I_ToolTip
                End Select
        End Select
        Return MyBase.UserDefinedToolTip(PropertyName)
    End Function

    ''' <summary>
    ''' Returning True tells the caller that FormattedValue holds the label to use. These captions
    ''' are fixed English strings, not language lookups. For unlisted names it returns False and
    ''' leaves FormattedValue untouched.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean

        Select Case PropertyName
            Case "DDSortCode"
                FormattedValue = "Sort Code"
                Return True

            Case "DDAccountNo"
                FormattedValue = "Account No"
                Return True

            Case "AccountName"
                FormattedValue = "Account Name"
                Return True

            Case "DDAmount"
                FormattedValue = "Monthly Amount"
                Return True

            Case "DDRef"
                FormattedValue = "Direct Debit Ref"
                Return True

            Case "NationalityCode"
                FormattedValue = "Nationality"
                Return True

            Case "CountryCode"
                FormattedValue = "Country"
                Return True

        End Select

        Return False
    End Function

    ''' <summary>
    ''' The tab name arrives as an Object and is cast with CType, so a non-string argument throws
    ''' InvalidCastException. Names not listed are always visible.
    ''' </summary>
    Public Overrides Function GetTabVisible(param As Object) As Boolean
        Select Case CType(param, String)
            Case "Invoices"
                Return (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.ViewMode)
            Case "Ledger"
                Return (Me.ViewMode = Core.TortenixCoreEnums.ViewModeEnum.ViewMode)
            Case "PaymentSchedule"
                ' The payment schedule tab also needs an instalment option other than "N", since
                ' "N" offers no instalments.
                Return CInt(Me.ViewMode) = Core.TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso XperiosViewModel.CurrentConfiguration.InstallmentOption <> "N"
            Case Else
                Return True
        End Select

    End Function


#End Region

    ''' <summary>
    ''' The base handling runs first, and then this code reacts to changes that affect derived
    ''' properties.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName

            Case "Individual"
                ' Changing Individual swaps which name and company fields are shown, so their
                ' *_Visible properties are announced for bindings to re-query
                ' UserCodeCheckVisibility.
                RaisePropertyChanged("ContactName_Visible")
                RaisePropertyChanged("Title_Visible")
                RaisePropertyChanged("FirstName_Visible")
                RaisePropertyChanged("Middle_Visible")
                RaisePropertyChanged("LastName_Visible")
                RaisePropertyChanged("NationalityCode_Visible")
                RaisePropertyChanged("WebSiteURL_Visible")
                RaisePropertyChanged("BusinessType_Visible")

            Case "DebtAllowanceDate_IsChecked"
                ' Unchecking the debt allowance date clears any notes, so stale text is not kept
                ' against an allowance that no longer applies.
                If DebtAllowanceDate_IsChecked = False Then DebtAllowanceNotes = ""
                RaisePropertyChanged("DebtAllowanceNotes_Visible")

            Case "DDStartDate_IsChecked"
                RaisePropertyChanged("DD_Visible")
                ' With the start date cleared, the submitted date and amount are reset. A later
                ' start date then makes CalcNextPayment work from the configured day of month
                ' instead of an old submission.
                If Not DDStartDate.HasValue Then
                    DDSubmittedDate = Nothing
                    DDSubmittedAmount = 0
                End If


        End Select
    End Sub


    Public Overrides Sub ViewModeChanged()
        MyBase.ViewModeChanged()
        ' Invoices, Ledger and PaymentSchedule are only visible in ViewMode. Any mode change
        ' therefore returns to Details (tab 0), so a tab that has been hidden is never left selected.
        If SelectedTabIndex <> 0 Then SelectedTabIndex = 0
    End Sub

    ''' <summary>
    ''' The parameter ID shadows the property inside this method, so Me.ID is needed to store it.
    ''' The overload that takes only the mask is then awaited, and its ServerReplyContext is
    ''' returned unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function


End Class
