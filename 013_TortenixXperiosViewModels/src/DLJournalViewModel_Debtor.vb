' Supplies two read-only Boolean properties on the partial journal view model that decide whether
' the monthly and termly installment options are shown; every other region in the file is empty.
' Each getter passes a fixed string key to UserCodeCheckVisibility and maps the
' CheckVisibilityEnum result to a Boolean: ReturnFalse hides, ReturnTrue and UseDefault show, and
' any other value hides. The two properties share no state and need no call order, and each read
' runs the check again.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLJournalViewModel
    Inherits ContactLedgerViewModel

#Region "Table [tblDebtor]"

#Region "Property [DebtorStatus] Visibility"


#End Region

#Region "Property [DebtorStatus_Closed] Visibility"


#End Region

#Region "Property [DebtorStatus_Held] Visibility"


#End Region

#Region "Property [DebtorStatus_Normal] Visibility"


#End Region

#Region "[DebtAllowanceDate] (Date)"

#Region "Property [DebtAllowanceDate] (Date)"


#End Region

#Region "Property [DebtAllowanceDate_Formatted] (Date)"


#End Region

#Region "Property [DebtAllowanceDate_Label] (String)"


#End Region

#Region "Property [DebtAllowanceDate_Visible] (Boolean)"


#End Region

#End Region

#Region "[DebtAllowanceNotes] (String)"

#Region "Property [DebtAllowanceNotes] (String)"


#End Region

#Region "Property [DebtAllowanceNotes_Label] (String)"


#End Region

#Region "Property [DebtAllowanceNotes_Visible] (Boolean)"


#End Region

#End Region

#Region "[InstallmentOption] (String)"

#Region "Property [InstallmentOption] (String)"


#End Region

#Region "Property [InstallmentOption_Formatted] (String)"


#End Region

#Region "Property [InstallmentOption_Label] (String)"


#End Region

#Region "Property [InstallmentOption_Visible] (Boolean)"


#End Region

#Region "Property [InstallmentOption_OnApplicationOrOffer] Visibility"


#End Region

#Region "Property [InstallmentOption_OnInvoice] Visibility"


#End Region

#Region "Property [InstallmentOption_MonthlyInstallments] Visibility"

    ''' <summary>
    ''' Has no setter or backing field, so every read calls UserCodeCheckVisibility again and
    ''' reflects whatever that check returns at that moment. The key passed is the property name
    ''' without its "_Visible" suffix.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            ' Literal key; by default the option is shown regardless of the stored code.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")

                ' ReturnFalse is the only listed result that hides the option, so an explicit
                ' override is needed to hide it.
                Case CheckVisibilityEnum.ReturnFalse : Return False

                ' An explicit ReturnTrue gives the same answer as the default below. The case is
                ' still listed so that changing the default later does not change this override.
                Case CheckVisibilityEnum.ReturnTrue : Return True

                ' UseDefault resolves to True, so the option is visible unless the check says
                ' otherwise. Changing this value changes the default for every reader that has no
                ' override.
                Case CheckVisibilityEnum.UseDefault : Return True

                ' Catches any enum value not listed above, for example a member added to
                ' CheckVisibilityEnum later. Such a result hides the option instead of showing it.
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Property [InstallmentOption_TermlyInstallments] Visibility"

    ''' <summary>
    ''' Uses the same mapping as the monthly property; only the key string differs. A change to the
    ''' mapping should be made in both properties, or the two options will behave differently for
    ''' the same check result.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            ' Literal key; by default the option is shown regardless of the stored code.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")

                ' As with the monthly option, only ReturnFalse hides it among the listed cases.
                Case CheckVisibilityEnum.ReturnFalse : Return False

                Case CheckVisibilityEnum.ReturnTrue : Return True

                ' Shown by default, matching the monthly option's default.
                Case CheckVisibilityEnum.UseDefault : Return True

                ' Any unlisted result hides the termly option too.
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#End Region

#Region "[DDSortCode] (String)"

#Region "Property [DDSortCode] (String)"


#End Region

#Region "Property [DDSortCode_Label] (String)"


#End Region

#Region "Property [DDSortCode_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDAccountNo] (String)"

#Region "Property [DDAccountNo] (String)"


#End Region

#Region "Property [DDAccountNo_Label] (String)"


#End Region

#Region "Property [DDAccountNo_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDAccountName] (String)"

#Region "Property [DDAccountName] (String)"


#End Region

#Region "Property [DDAccountName_Label] (String)"


#End Region

#Region "Property [DDAccountName_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDAmount] (Decimal)"

#Region "Property [DDAmount] (Decimal)"


#End Region

#Region "Property [DDAmount_Formatted] (Decimal)"


#End Region

#Region "Property [DDAmount_Label] (String)"


#End Region

#Region "Property [DDAmount_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDRef] (String)"

#Region "Property [DDRef] (String)"


#End Region

#Region "Property [DDRef_Label] (String)"


#End Region

#Region "Property [DDRef_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDStartDate] (Date)"

#Region "Property [DDStartDate] (Date)"


#End Region

#Region "Property [DDStartDate_Formatted] (Date)"


#End Region

#Region "Property [DDStartDate_Label] (String)"


#End Region

#Region "Property [DDStartDate_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDNextPaymentDate] (Date)"

#Region "Property [DDNextPaymentDate] (Date)"


#End Region

#Region "Property [DDNextPaymentDate_Formatted] (Date)"


#End Region

#Region "Property [DDNextPaymentDate_Label] (String)"


#End Region

#Region "Property [DDNextPaymentDate_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDSubmittedAmount] (Decimal)"

#Region "Property [DDSubmittedAmount] (Decimal)"


#End Region

#Region "Property [DDSubmittedAmount_Formatted] (Decimal)"


#End Region

#Region "Property [DDSubmittedAmount_Label] (String)"


#End Region

#Region "Property [DDSubmittedAmount_Visible] (Boolean)"


#End Region

#End Region

#Region "[DDSubmittedDate] (Date)"

#Region "Property [DDSubmittedDate] (Date)"


#End Region

#Region "Property [DDSubmittedDate_Formatted] (Date)"


#End Region

#Region "Property [DDSubmittedDate_Label] (String)"


#End Region

#Region "Property [DDSubmittedDate_Visible] (Boolean)"


#End Region

#End Region

#End Region

End Class
