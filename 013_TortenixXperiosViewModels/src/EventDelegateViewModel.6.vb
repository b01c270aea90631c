' Exposes read-only debtor fields on EventDelegateViewModel for binding, each read on demand from
' the LKDebtorViewModel returned by Debtor_DebtorLK rather than stored on this object. Most fields
' come as a group of properties: a raw value, often a _Formatted string, a _Label and a _Visible
' flag. The companion properties call back into the value property, so each read goes through the
' debtor lookup again. Labels, formatted text and visibility each ask a user hook first
' (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility), keyed by the property name.
' Only when the hook declines do they fall back to built-in text or rules.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class EventDelegateViewModel

#Region "DDAccountName Field"

    ''' <summary>
    ''' Label for the DD account name. The language lookup uses key "DDAccountName", with "DDAccount
    ''' Name" passed alongside as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            ' Starts empty. When the hook returns True, the label is whatever the hook left in
            ' this variable, so a hook that claims the label without filling it in gives an empty
            ' label.
            Dim LabelDsc As String = ""
            ' A False result means no user override exists, and only that path reaches
            ' XperiosLanguage.
            If Me.UserGetLabelDsc("Debtor_DDAccountName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Visibility is decided in layers. An explicit Hide or Show from UserCodeCheckVisibility wins
    ''' outright. With no rule, every view mode other than View shows the field whatever its value,
    ''' while View hides it when it is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            ' The key is the property name without the _Visible suffix, the same string the label
            ' hook receives.
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDAccountName")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Any mode that is not PageViewModeEnum.View returns True here, before the
                    ' value is read at all.
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' VB string equality treats Nothing and "" as equal, so a null or an empty
                    ' account name both hide the field in View mode.
                    If Debtor_DDAccountName = "" Then Return False
                    Return True
                ' Any enum member other than the three handled above counts as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "DDAmount Field"
    ''' <summary>
    ''' VSEditor ties this value to table "tblDebtor" and column "DDAmount".
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As [Decimal]
        Get
            ' In design mode this returns 1 without touching Debtor_DebtorLK, so no loaded debtor
            ' is needed to render.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Returning Nothing from a Decimal property yields 0 in VB. A missing debtor lookup
            ' therefore looks the same as a zero amount to callers and to Debtor_DDAmount_Visible.
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.DDAmount
        End Get
    End Property


    ''' <summary>
    ''' The hook may supply the text. Otherwise the value is formatted with "{0:c}". String.Format
    ''' without a provider uses the thread's CurrentCulture, unlike the date properties, which pass
    ''' CurrentUICulture; 12.5 under en-GB gives "£12.50".
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_DDAmount", FormattedValue) = False Then
                ' No HasValue guard applies to a Decimal. A missing lookup still formats as a zero
                ' currency amount, for example "£0.00", not as "".
                FormattedValue = String.Format("{0:c}", Me.Debtor_DDAmount)
            End If
            Return FormattedValue
        End Get
    End Property


    ''' <summary>
    ''' The key and the default text are both "DDAmount".
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_DDAmount", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Same Hide/Show/Notspecified layering as the other fields, but the empty test is a numeric
    ''' comparison.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDAmount")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' Comparing a Decimal with Nothing compares it with 0. In View mode a zero
                    ' amount is hidden just like a missing debtor, while 0.01 or any negative
                    ' amount stays visible.
                    If Me.Debtor_DDAmount = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "DDRef Field"
    ''' <summary>
    ''' VSEditor receives MaxLength:=50 along with the "tblDebtor"/"DDRef" mapping.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            ' Design mode returns the fixed text "(DDRef Value)" without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Null here is handled by Debtor_DDRef_Visible, whose = "" test also matches Nothing.
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.DDRef
        End Get
    End Property


    ''' <summary>
    ''' Falls back to key "DDRef", with "DDRef" as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_DDRef", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' No _Formatted property exists for this string field, so bindings show the raw value.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDRef")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' Both Nothing and "" hide the reference in View mode. In other modes this
                    ' line is never reached.
                    If Debtor_DDRef = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "DDStartDate Field"
    ''' <summary>
    ''' Nullable date, so "no value" is carried as an empty Date? instead of a sentinel date.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' Design mode returns a fixed date parsed by CDate and converted to Date? to match the
            ' property type.
            If Bootstrapper.IsDesignMode Then Return CType(CDate("01-Jan-2000"), Date?)
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' Nothing here becomes a Date? with HasValue False, which both the formatter and the
            ' visibility check test for.
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.DDStartDate
        End Get
    End Property


    ''' <summary>
    ''' The hook may override. Otherwise the text uses the pattern dd-MMM-yy under CurrentUICulture:
    ''' two-digit day, the culture's abbreviated month name and two-digit year, joined by hyphens.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_DDStartDate", FormattedValue) = False Then
                ' Only a date that has a value is formatted. An empty date leaves FormattedValue
                ' as "".
                If Me.Debtor_DDStartDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
            End If
            Return FormattedValue
        End Get
    End Property


    ''' <summary>
    ''' Falls back to key "DDStartDate", default "DDStart Date".
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_DDStartDate", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' For dates, "empty" means HasValue is False, not a particular date value.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDStartDate")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' A missing start date hides the field only in View mode. The earlier ViewMode
                    ' check has already shown it in other modes.
                    If Me.Debtor_DDStartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "DDNextPaymentDate Field"
    ''' <summary>
    ''' Same lookup shape as Debtor_DDStartDate, reading DDNextPaymentDate from the debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            ' Design mode returns the same fixed date as the other date fields.
            If Bootstrapper.IsDesignMode Then Return CType(CDate("01-Jan-2000"), Date?)
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.DDNextPaymentDate
        End Get
    End Property


    ''' <summary>
    ''' Uses the same dd-MMM-yy formatting under CurrentUICulture, keyed "Debtor_DDNextPaymentDate"
    ''' for the hook.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_DDNextPaymentDate", FormattedValue) = False Then
                If Me.Debtor_DDNextPaymentDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDNextPaymentDate)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_DDNextPaymentDate", LabelDsc) = False Then
                ' Default label text "DDNext Payment Date" is used when the language lookup has
                ' nothing for the key.
                LabelDsc = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' An explicit Show from the hook keeps this visible even in View mode with no next payment
    ''' date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' Reached only for Notspecified in View mode. An empty date returns False.
                    If Me.Debtor_DDNextPaymentDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "DDSubmittedAmount Field"
    ''' <summary>
    ''' Decimal value mapped to "tblDebtor"/"DDSubmittedAmount". As with DDAmount, there is no
    ''' separate "no value" state.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As [Decimal]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            ' A missing lookup returns 0 through the Decimal conversion of Nothing.
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.DDSubmittedAmount
        End Get
    End Property


    ''' <summary>
    ''' Currency text comes from CurrentCulture. A missing debtor formats as a zero amount.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_DDSubmittedAmount", FormattedValue) = False Then
                FormattedValue = String.Format("{0:c}", Me.Debtor_DDSubmittedAmount)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_DDSubmittedAmount", LabelDsc) = False Then
                ' Default label text is "DDSubmitted Amount".
                LabelDsc = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Visibility follows the numeric rule, so a submitted amount of exactly zero is treated as
    ''' empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' Hides in View mode when the amount equals 0, whether the 0 is real data or
                    ' comes from a missing lookup.
                    If Me.Debtor_DDSubmittedAmount = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "DDSubmittedDate Field"
    ''' <summary>
    ''' Nullable submission date read straight from the debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType(CDate("01-Jan-2000"), Date?)
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.DDSubmittedDate
        End Get
    End Property


    ''' <summary>
    ''' The hook first, then dd-MMM-yy text only when a date is present.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_DDSubmittedDate", FormattedValue) = False Then
                If Me.Debtor_DDSubmittedDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDSubmittedDate)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_DDSubmittedDate", LabelDsc) = False Then
                ' Default label text "DDSubmitted Date".
                LabelDsc = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' With no rule from the hook, non-View modes always show this date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_DDSubmittedDate")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' In View mode an absent submission date hides the field.
                    If Me.Debtor_DDSubmittedDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "GiftAidAgreementDate Field"
    ''' <summary>
    ''' Gift aid agreement date, nullable and mapped to "tblDebtor"/"GiftAidAgreementDate".
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType(CDate("01-Jan-2000"), Date?)
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            ' Passes the lookup's value through unchanged, including an empty Date?.
            Return ParentLKObject.GiftAidAgreementDate
        End Get
    End Property


    ''' <summary>
    ''' Formats with CurrentUICulture, so the month abbreviation follows the UI language.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", FormattedValue) = False Then
                If Me.Debtor_GiftAidAgreementDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", LabelDsc) = False Then
                ' Default label text "Gift Aid Agreement Date".
                LabelDsc = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Explicit Hide from the hook removes the field in every mode, even when a date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' Only the View-mode, no-rule path reaches this emptiness test.
                    If Me.Debtor_GiftAidAgreementDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "LastPaymentReminder Field"
    ''' <summary>
    ''' Date of the last payment reminder, read through Debtor_DebtorLK on each access.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType(CDate("01-Jan-2000"), Date?)
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.LastPaymentReminder
        End Get
    End Property


    ''' <summary>
    ''' An empty reminder date yields "" rather than formatted text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_LastPaymentReminder", FormattedValue) = False Then
                If Me.Debtor_LastPaymentReminder.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentReminder)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentReminder", LabelDsc) = False Then
                ' Key "LastPaymentReminder", default "Last Payment Reminder".
                LabelDsc = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Visible in edit-type modes regardless of value. In View mode it depends on HasValue.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastPaymentReminder")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    If Me.Debtor_LastPaymentReminder.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "OutstandingBalance Field"
    ''' <summary>
    ''' Outstanding balance as a Decimal. Design mode returns 1, and a missing lookup returns 0.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As [Decimal]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.OutstandingBalance
        End Get
    End Property


    ''' <summary>
    ''' The currency text follows CurrentCulture's symbol and negative-number pattern, so a negative
    ''' balance is shown the way that culture writes negative currency.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_OutstandingBalance", FormattedValue) = False Then
                ' No value guard: every path through here produces currency text.
                FormattedValue = String.Format("{0:c}", Me.Debtor_OutstandingBalance)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_OutstandingBalance", LabelDsc) = False Then
                ' Key "OutstandingBalance", default "Outstanding Balance".
                LabelDsc = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' The emptiness test is "= 0", so only an exactly zero balance counts as empty.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_OutstandingBalance")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' A zero balance is hidden in View mode. A debt of 0.01 or a credit of -5
                    ' stays visible.
                    If Me.Debtor_OutstandingBalance = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "ScheduledPayments Field"
    ''' <summary>
    ''' Scheduled payments amount, with the same design-mode and missing-lookup results as the other
    ''' Decimal fields.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As [Decimal]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.ScheduledPayments
        End Get
    End Property


    ''' <summary>
    ''' The hook gets first chance, keyed "Debtor_ScheduledPayments". Otherwise it uses
    ''' CurrentCulture currency formatting.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_ScheduledPayments", FormattedValue) = False Then
                FormattedValue = String.Format("{0:c}", Me.Debtor_ScheduledPayments)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_ScheduledPayments", LabelDsc) = False Then
                ' Key "ScheduledPayments", default "Scheduled Payments".
                LabelDsc = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Explicit Show keeps the field visible even at zero in View mode.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_ScheduledPayments")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' Zero here hides the field in View mode, whether it is real data or a missing
                    ' debtor.
                    If Me.Debtor_ScheduledPayments = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "LastInvoiceDate Field"
    ''' <summary>
    ''' Nullable last invoice date from the debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType(CDate("01-Jan-2000"), Date?)
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.LastInvoiceDate
        End Get
    End Property


    ''' <summary>
    ''' Uses dd-MMM-yy under CurrentUICulture when present, "" when absent, unless the hook supplies
    ''' text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_LastInvoiceDate", FormattedValue) = False Then
                If Me.Debtor_LastInvoiceDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastInvoiceDate)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_LastInvoiceDate", LabelDsc) = False Then
                ' Key "LastInvoiceDate", default "Last Invoice Date".
                LabelDsc = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Follows the date visibility rule: shown outside View mode, hidden in View when HasValue is
    ''' False.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastInvoiceDate")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    If Me.Debtor_LastInvoiceDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "LastPaymentDate Field"
    ''' <summary>
    ''' Nullable last payment date, mapped to "tblDebtor"/"LastPaymentDate".
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType(CDate("01-Jan-2000"), Date?)
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            Return ParentLKObject.LastPaymentDate
        End Get
    End Property


    ''' <summary>
    ''' Same guarded date formatting, with the hook key "Debtor_LastPaymentDate".
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_LastPaymentDate", FormattedValue) = False Then
                If Me.Debtor_LastPaymentDate.HasValue Then FormattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
            End If
            Return FormattedValue
        End Get
    End Property


    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentDate", LabelDsc) = False Then
                ' Key "LastPaymentDate", default "Last Payment Date".
                LabelDsc = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Without a hook rule, View mode shows this only when a payment date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastPaymentDate")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    If Me.Debtor_LastPaymentDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "LastCardPaymentStatus Field"
    ''' <summary>
    ''' MaxLength:=1 matches the single-character status codes decoded in
    ''' Debtor_LastCardPaymentStatus_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' Design mode returns "E", which the formatter turns into "Card Expired".
            If Bootstrapper.IsDesignMode Then Return "E"
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            ' The raw code is returned unchanged. Callers needing readable text use the _Formatted
            ' property.
            Return ParentLKObject.LastCardPaymentStatus
        End Get
    End Property


    ''' <summary>
    ''' Turns the one-letter code into display text: E, F, P, S and X map to the five phrases below,
    ''' and any other code gives "". These phrases are literal strings, not looked up through
    ''' XperiosLanguage as the label is.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Me.UserGetFormattedValue("Debtor_LastCardPaymentStatus", FormattedValue) = False Then
                ' Nothing is handled here first. It produces the same "" that Case Else gives for
                ' unknown codes.
                If Me.Debtor_LastCardPaymentStatus Is Nothing Then
                    FormattedValue = ""
                Else
                    ' The comparison is on the whole string, so a value such as "S " with a
                    ' trailing space falls through to Case Else.
                    Select Case Me.Debtor_LastCardPaymentStatus
                        Case Is = "E" : FormattedValue = "Card Expired"
                        Case Is = "F" : FormattedValue = "Failed"
                        Case Is = "P" : FormattedValue = "Pending"
                        Case Is = "S" : FormattedValue = "Successful"
                        Case Is = "X" : FormattedValue = "Error In Process"
                        ' An unrecognised code gives empty text but is not treated as empty by
                        ' Debtor_LastCardPaymentStatus_Visible.
                        Case Else : FormattedValue = ""
                    End Select
                End If
            End If
            Return FormattedValue
        End Get
    End Property


    ''' <summary>
    ''' Key "LastCardPaymentStatus", default "Last Card Payment Status".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_LastCardPaymentStatus", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If
            Return LabelDsc
        End Get
    End Property


    ''' <summary>
    ''' Emptiness is judged on the raw code, not on the formatted text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode <> PageViewModeEnum.View Then
                        Return True
                    End If
                    ' Only Nothing or "" hides in View mode. A code like "Z" keeps the field
                    ' visible even though its formatted text is "".
                    If Debtor_LastCardPaymentStatus = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the "Card Expired" option of the status. Unlike the field-level flag, it
    ''' ignores ViewMode and the current value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            ' The hook key is the field key plus the option suffix, so rules can target each
            ' status separately.
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule this option is always shown, in every mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "Failed" option, controlled only by the hook rule for key
    ''' "Debtor_LastCardPaymentStatus_Failed".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "Pending" option. It is shown unless the hook returns Hide or some other
    ''' value outside the handled three.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "Successful" option. The current status code has no effect on it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the "Error In Process" option, the text mapped from code "X". It defaults to
    ''' shown when no rule exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Dim VisibleCde As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
            Select Case VisibleCde
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "ContactName Field"
    ''' <summary>
    ''' Maps to "tblContact" rather than "tblDebtor", yet the value is still read from the same
    ''' debtor lookup object. MaxLength:=100 goes to VSEditor.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' Design mode returns "(ContactName Value)" without reading Debtor_DebtorLK.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Dim ParentLKObject As LKDebtorViewModel = Me.Debtor_DebtorLK
            If ParentLKObject Is Nothing Then Return Nothing
            ' Null when no debtor is loaded. No _Visible property exists here, so nothing in this
            ' group hides an empty name.
            Return ParentLKObject.ContactName
        End Get
    End Property


    ''' <summary>
    ''' Key "ContactName", default "Contact Name", unless UserGetLabelDsc supplies its own label.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get
    End Property

#End Region


End Class
