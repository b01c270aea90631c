' Exposes a debtor and its contact as read-only, display-ready properties for a debtor-adjustment
' screen, all read from the lookup object Debtor_DebtorLK. Each field follows the same pipeline: a
' raw value property, a _Formatted string, a _Label caption and a _Visible flag. Each of these
' first asks a user-code hook keyed by the field's name (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) and falls back to built-in behaviour only when the hook gives no
' answer. In designer mode the raw properties return fixed sample values, so a layout can be
' previewed without a loaded debtor. In Read view mode an empty or zero field is hidden by
' default.
Imports Tortenix.Xperios.Core
Public Partial Class DLAdjustmentViewModel

#Region "LKDebtorViewModel\Debtor"

    ''' <summary>
    ''' The attribute ties this property to the DDSubmittedDate column of tblDebtor. The result is
    ''' nullable, so a missing lookup or an unset date both come back as Nothing rather than a
    ''' default date.
    ''' </summary>
    <vseditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            ' At design time there is no loaded debtor, so a fixed sample date is returned. This
            ' lets bound controls and the _Formatted, _Visible derivatives show something.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            ' The null-conditional access yields Nothing when Debtor_DebtorLK is Nothing, so a
            ' screen with no debtor selected reads an empty date instead of throwing.
            Return Me.Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property

    ''' <summary>
    ''' Builds the display text for the date. The result is an empty string, never Nothing, when
    ''' there is no date and no hook override.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim value As String = ""
            ' The hook gets first say; when it returns True, whatever it left in value is used
            ' unchanged and the built-in date formatting is skipped.
            If Me.UserGetFormattedValue("Debtor_DDSubmittedDate", value) = False Then
                If Me.Debtor_DDSubmittedDate IsNot Nothing Then
                    ' Month names follow the UI culture, not the formatting culture. For example,
                    ' 1 January 2000 under an English UI culture renders as "01-Jan-00"; the
                    ' two-digit year means centuries cannot be told apart in the text.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDSubmittedDate)
                End If
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Caption for the field. A user override wins; otherwise the language table is asked with a
    ''' key and a default English text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim value As String = ""
            ' The key passed to the hook is the property's base name, so overrides must use
            ' exactly "Debtor_DDSubmittedDate" to be found.
            If Me.UserGetLabelDsc("Debtor_DDSubmittedDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the field is shown. An explicit Hide or Show from user code overrides
    ''' everything, and only Notspecified falls through to the view-mode rule.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is called on every read of this property, so any hook logic
            ' runs each time the binding refreshes.
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In any mode other than Read the field is always shown, so an empty date can
                    ' still be entered or seen in edit screens.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' In Read mode a date that is Nothing hides the field. This covers
                            ' both an unset date and a missing debtor lookup.
                            If Me.Debtor_DDSubmittedDate Is Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled falls here and hides the field, so a
                ' new visibility state added later defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same nullable-date pipeline as DDSubmittedDate, bound to the GiftAidAgreementDate column and
    ''' returning the same sample date at design time.
    ''' </summary>
    <vseditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Me.Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim value As String = ""
            ' The override key must match the property base name exactly; a hook registered under
            ' a different string will not be consulted.
            If Me.UserGetFormattedValue("Debtor_GiftAidAgreementDate", value) = False Then
                If Me.Debtor_GiftAidAgreementDate IsNot Nothing Then
                    ' An unset agreement date leaves value as the empty string rather than a
                    ' formatted minimum date.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
                End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' In Read mode, a debtor without a recorded agreement date has this
                            ' field hidden unless user code forces Show.
                            If Me.Debtor_GiftAidAgreementDate Is Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date for the LastPaymentReminder column, read through the same lookup and subject
    ''' to the same Nothing-means-hidden rule in Read mode.
    ''' </summary>
    <vseditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Me.Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("Debtor_LastPaymentReminder", value) = False Then
                If Me.Debtor_LastPaymentReminder IsNot Nothing Then
                    ' Formatting uses the same dd-MMM-yy pattern under the UI culture as the other
                    ' dates in this region, so all debtor dates render consistently.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentReminder)
                End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentReminder", value) = False Then
                value = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' A debtor never sent a reminder has Nothing here and the field is
                            ' suppressed on read-only screens.
                            If Me.Debtor_LastPaymentReminder Is Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the dates, the balance is a non-nullable Decimal, so "no debtor" and "zero balance"
    ''' cannot be told apart from this property.
    ''' </summary>
    <vseditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            ' The design-time sample is 1 rather than 0, so the field is not hidden by the zero
            ' rule below while designing.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' If() collapses a missing lookup to 0D; with Debtor_DebtorLK Nothing the balance
            ' reads as 0.
            Return If(Me.Debtor_DebtorLK?.OutstandingBalance, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("Debtor_OutstandingBalance", value) = False Then
                ' "{0:c}" is formatted with no explicit provider, so it uses the thread's current
                ' culture rather than the UI culture used for dates. For example, 1234.5 under
                ' en-GB becomes "£1,234.50".
                value = String.Format("{0:c}", Me.Debtor_OutstandingBalance)
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_OutstandingBalance", value) = False Then
                value = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' In Read mode a zero balance hides the field, which also hides it
                            ' when no debtor is loaded. A negative balance is non-zero and stays
                            ' visible.
                            If Me.Debtor_OutstandingBalance = 0 Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Decimal like OutstandingBalance; a missing lookup coalesces to 0D and the
    ''' design-time sample is 1.
    ''' </summary>
    <vseditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return If(Me.Debtor_DebtorLK?.ScheduledPayments, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("Debtor_ScheduledPayments", value) = False Then
                ' Same currency formatting as the balance, using the current culture; the hook can
                ' replace the text entirely.
                value = String.Format("{0:c}", Me.Debtor_ScheduledPayments)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_ScheduledPayments", value) = False Then
                value = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Zero scheduled payments, or no debtor at all, hides the field on
                            ' read-only screens.
                            If Me.Debtor_ScheduledPayments = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date for LastInvoiceDate, following the same design-sample, null-lookup and
    ''' formatting rules as the other debtor dates.
    ''' </summary>
    <vseditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Me.Debtor_DebtorLK?.LastInvoiceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("Debtor_LastInvoiceDate", value) = False Then
                If Me.Debtor_LastInvoiceDate IsNot Nothing Then
                    ' A debtor with no invoice yet keeps the empty string here, and the _Visible
                    ' rule below hides it in Read mode.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastInvoiceDate)
                End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_LastInvoiceDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Hidden in Read mode only when the date is Nothing; any real date,
                            ' however old, is shown.
                            If Me.Debtor_LastInvoiceDate Is Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date for LastPaymentDate with the same pipeline; Nothing when no payment is
    ''' recorded or no debtor is loaded.
    ''' </summary>
    <vseditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If

            Return Me.Debtor_DebtorLK?.LastPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim value As String = ""
            If Me.UserGetFormattedValue("Debtor_LastPaymentDate", value) = False Then
                If Me.Debtor_LastPaymentDate IsNot Nothing Then
                    ' Renders with the UI culture and dd-MMM-yy, matching the other date fields.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
                End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_LastPaymentDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' The null check here drives read-only hiding, independent of whatever
                            ' text a formatting hook might supply.
                            If Me.Debtor_LastPaymentDate Is Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter status codes that the _Formatted property decodes
    ''' below.
    ''' </summary>
    <vseditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "E" is one of the recognised codes, so at design time the formatted text shows a
                ' real status description instead of an empty string.
                Return "E"
            End If

            ' Returns the raw code or Nothing when there is no lookup; the code is passed through
            ' undecoded.
            Return Me.Debtor_DebtorLK?.LastCardPaymentStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted As String
        Get
            Dim value As String = ""

            If Me.UserGetFormattedValue("Debtor_LastCardPaymentStatus", value) = False Then
                ' A Nothing code is mapped to an empty string before the Select Case, so callers
                ' always get a string.
                If Me.Debtor_LastCardPaymentStatus Is Nothing Then
                    value = ""
                Else
                    ' Decodes the stored letter into display text, for example "P" becomes
                    ' "Pending" and "X" becomes "Error In Process".
                    Select Case Me.Debtor_LastCardPaymentStatus
                        Case "E"
                            value = "Card Expired"
                        Case "F"
                            value = "Failed"
                        Case "P"
                            value = "Pending"
                        Case "S"
                            value = "Successful"
                        Case "X"
                            value = "Error In Process"
                        ' Any unrecognised code yields an empty string rather than the raw letter.
                        Case Else
                            value = ""
                    End Select
                End If
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_LastCardPaymentStatus", value) = False Then
                value = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' VB string equality treats Nothing and "" as equal, so both a missing
                            ' status and an empty one hide the field. An unrecognised code such as
                            ' "Z" still counts as non-empty, so the field is shown even though its
                            ' formatted text is empty.
                            If Me.Debtor_LastCardPaymentStatus = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the per-status option tied to code "E". It has no view-mode rule and does not
    ''' look at the current status, so unless user code says Hide it is always shown.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user decision the option is shown regardless of Read or edit mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the "F" status option, keyed as Debtor_LastCardPaymentStatus_Failed for
    ''' overrides.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Failed")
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
    ''' Same rule for the "P" status option; only an explicit Hide from user code suppresses it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Pending")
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
    ''' Same rule for the "S" status option, keyed as Debtor_LastCardPaymentStatus_Successful.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_Successful")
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
    ''' Same rule for the "X" status option, keyed as Debtor_LastCardPaymentStatus_ErrorInProcess.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_ErrorInProcess")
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
    ''' Bound to tblContact, yet still read through the debtor lookup, so contact fields share the
    ''' same null-lookup behaviour as the debtor fields. No formatted text is offered for this
    ''' field; consumers display the raw string.
    ''' </summary>
    <vseditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If

            Return Me.Debtor_DebtorLK?.ContactName
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactName", value) = False Then
                value = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Nothing and "" both compare equal to "", so a missing contact name
                            ' hides the field in Read mode.
                            If Me.Debtor_ContactName = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns False, the same value a missing lookup produces below.
    ''' </summary>
    <vseditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' A missing lookup reads as False, so "not an individual" and "no debtor" look
            ' identical.
            Return If(Me.Debtor_DebtorLK?.Individual, False)
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_Individual", value) = False Then
                value = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no user decision this Boolean field is
                    ' always visible, including when its value is False.
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Integer; the design sample is 1 so the zero check below does not hide it while
    ''' designing.
    ''' </summary>
    <vseditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            ' If() here has type Integer?, and returning it as Integer turns Nothing into 0, so a
            ' missing lookup gives category 0.
            Return If(Me.Debtor_DebtorLK?.ContactCategory, Nothing)
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactCategory", value) = False Then
                value = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Comparing an Integer to Nothing compares it to 0, so category 0,
                            ' including the missing-lookup case, hides the field in Read mode.
                            If Me.Debtor_ContactCategory = Nothing Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Contact title string, capped at 10 characters by the attribute; Nothing when no lookup is
    ''' loaded.
    ''' </summary>
    <vseditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            Return Me.Debtor_DebtorLK?.Title
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_Title", value) = False Then
                value = XperiosLanguage.GetLanguageString("Title", "Title")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' An empty or missing title hides the field on read-only screens
                            ' unless user code forces Show.
                            If Me.Debtor_Title = "" Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name from the lookup, Nothing without a debtor; MaxLength:=30 is declared for the
    ''' column.
    ''' </summary>
    <vseditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            Return Me.Debtor_DebtorLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_FirstName", value) = False Then
                value = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Nothing and "" both hide the first name in Read mode.
                            If Me.Debtor_FirstName = "" Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last name from the lookup, with the same 30-character column limit and null behaviour as the
    ''' first name.
    ''' </summary>
    <vseditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            ' Debtor_DebtorLK is the same lookup member the other fields reference through Me.
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_LastName", value) = False Then
                value = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Read-only screens hide the last name when it is empty or absent.
                            If Me.Debtor_LastName = "" Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line, up to 50 characters; Nothing with no lookup.
    ''' </summary>
    <vseditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            End If

            Return Me.Debtor_DebtorLK?.AddressLine1
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine1", value) = False Then
                value = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
            End If

            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.Read
                            ' Hidden in Read mode when empty, so blank address lines collapse on
                            ' read-only views.
                            If Me.Debtor_AddressLine1 = "" Then
                                Return False
                            End If

                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, also capped at 50 characters and read through the same lookup.
    ''' </summary>
    <vseditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            End If

            Return Me.Debtor_DebtorLK?.AddressLine2
        End Get
    End Property

    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim value As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine2", value) = False Then
                value = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
            End If

            Return value
        End Get
    End Property

#End Region

End Class
