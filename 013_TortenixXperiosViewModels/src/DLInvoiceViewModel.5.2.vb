Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel

#Region "Inherited"

    ''' <summary>
    ''' The status options hold no value of their own here, so under UserCode they show with no
    ''' empty test. Only Hide or an unrecognised result removes them.
    ''' Debtor_DebtorStatus_Normal_Visible follows the same rule.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' In design mode the getter returns a placeholder and never reads Debtor_DebtorLK,
            ' so the designer needs no debtor loaded. The placeholder is a date, so HasValue
            ' is true and the field stays visible in preview during design.
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim v As String = ""
            ' A user formatted value wins even when the date itself is empty, and it is
            ' returned as given. The preview visibility rule still tests the raw date, so an
            ' override alone does not make an empty date show in preview.
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", v) Then Return v

            ' The pattern is fixed, so only the month abbreviation follows CurrentUICulture.
            ' For example, 1 Jan 2000 gives "01-Jan-00" under en-GB. The two-digit year makes
            ' dates a century apart look the same. With no value, v stays "" and the field
            ' reads blank.
            If Debtor_DebtAllowanceDate.HasValue Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim v As String = ""
            ' A label override from UserGetLabelDsc is returned as given and replaces the
            ' language string entirely. Every _Label property follows this order, override
            ' first and then language string.
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", v) Then
                Return v
            Else
                ' The user override is keyed by the prefixed property name,
                ' "Debtor_DebtAllowanceDate". The language string is keyed by the bare column
                ' name, with the English text passed alongside. Renaming the property and
                ' renaming the column affect different lookups.
                Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            ' Hide and any unrecognised result give False, and English always gives True. Only
            ' UserCode applies the preview empty-value test. Each _Visible property repeats
            ' this shape with its own key, so a change to the rule must be made in every one
            ' of them.
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        ' A date that is Nothing, which includes the case where
                        ' Debtor_DebtorLK is Nothing, hides the field only in preview mode.
                        ' Every other view mode shows the field under UserCode even when it is
                        ' empty.
                        If Debtor_DebtAllowanceDate.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' Design-mode text placeholders are non-empty strings, so the preview "" test
            ' keeps these fields visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        ' VB string equality treats Nothing as equal to "". Notes that are
                        ' Nothing, including when Debtor_DebtorLK is Nothing, are hidden in
                        ' preview just like empty notes. Notes made only of spaces count as
                        ' present.
                        If Debtor_DebtAllowanceNotes = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' The placeholder "A" is one of the mapped codes and fits the editor's MaxLength
            ' of 1. In design mode the formatted property therefore shows "On Application Or
            ' Offer".
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim v As String = ""
            ' A user formatted value is returned before the code mapping runs. An override can
            ' therefore give text for any code, including codes the Select Case leaves blank.
            If UserGetFormattedValue("Debtor_InstallmentOption", v) Then Return v

            ' Only the four single-letter codes map to text, and Nothing or any other code
            ' gives "". Visibility tests the raw code, not this text. An unknown non-empty
            ' code therefore shows the field with a blank value in preview. These descriptions
            ' are fixed English strings and are not looked up through XperiosLanguage as the
            ' labels are.
            Select Case Debtor_InstallmentOption
                Case "A" : v = "On Application Or Offer"
                Case "I" : v = "On Invoice"
                Case "M" : v = "Monthly Installments"
                Case "T" : v = "Termly Installments"
                Case Else : v = ""
            End Select
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        If Debtor_InstallmentOption = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The four installment-option flags follow the same rule as the status flags. Each is
    ''' visible unless its own key returns Hide or an unrecognised result, whatever
    ''' Debtor_InstallmentOption holds.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        ' The direct-debit text fields are tested with = "", so Nothing and ""
                        ' both hide them in preview. A value of spaces still shows. The same
                        ' string test is used for account number, account name and reference.
                        If Debtor_DDSortCode = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        If Debtor_DDAccountNo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        If Debtor_DDAccountName = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The property is a plain Decimal, not Date? or String, so the preview rule can
            ' only test for zero. A real amount of zero and an unset amount are hidden alike.
            Return Debtor_DebtorLK?.DDAmount
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim v As String = ""
            ' A user formatted value is returned before the currency format is applied. A zero
            ' amount can then read as any text the override supplies, but the preview rule
            ' still tests the raw amount.
            If UserGetFormattedValue("Debtor_DDAmount", v) Then Return v

            ' "{0:c}" is given no format provider, so the currency symbol and separators
            ' follow the thread's CurrentCulture, while the date fields pass CurrentUICulture.
            ' The two can differ on one screen. Under en-GB a value of 1 gives "£1.00", and
            ' under en-US it gives "$1.00". Zero is still formatted as a currency amount,
            ' never as an empty string.
            v = String.Format("{0:c}", Debtor_DDAmount)
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        ' Under UserCode in preview mode, an amount of exactly 0 hides the
                        ' field. A genuine zero amount therefore never shows in preview, while
                        ' a negative amount does.
                        If Debtor_DDAmount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDRef", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        If Debtor_DDRef = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", v) Then Return v

            ' This uses the same fixed dd-MMM-yy pattern and UI culture as
            ' Debtor_DebtAllowanceDate_Formatted. Every date on this screen goes through the
            ' same rule, so change them together.
            If Debtor_DDStartDate.HasValue Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        If Debtor_DDStartDate.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", v) Then Return v

            If Debtor_DDNextPaymentDate.HasValue Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        If Debtor_DDNextPaymentDate.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            ' The placeholder 1 is non-zero, so the preview zero test keeps the field visible
            ' in design mode. Debtor_DDAmount uses the same placeholder.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.DDSubmittedAmount
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", v) Then Return v

            ' This uses the same CurrentCulture currency formatting as
            ' Debtor_DDAmount_Formatted, so keep both in step if the format changes.
            v = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        ' This applies the same zero test as Debtor_DDAmount_Visible. A
                        ' submitted amount of 0 is treated as empty in preview.
                        If Debtor_DDSubmittedAmount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", v) Then Return v

            If Debtor_DDSubmittedDate.HasValue Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.English
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UserCode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.PreviewMode Then
                        If Debtor_DDSubmittedDate.HasValue Then Return True Else Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return #1/1/2000#
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim v As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", v) Then Return v

            If Debtor_GiftAidAgreementDate.HasValue Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            Return v
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim v As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", v) Then
                Return v
            Else
                Return XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
        End Get
    End Property

#End Region

End Class
