' Presents fields of a linked academic year lookup and a linked payment schedule lookup as
' read-only, display-ready properties, and keeps no state of its own. Each value getter reads
' AcademicYear_AcademicYearLK or PaymentSchedule_PaymentScheduleLK on every call, and returns a
' fixed sample instead when Bootstrapper.IsDesignMode is set. The _Formatted, _Label and _Visible
' getters first ask the UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility hook for
' the field's key. They fall back to built-in formatting, XperiosLanguage text or a default rule
' when the hook returns False or Notspecified. Those fallbacks call the value getter again, so one
' formatted or visibility read can reach the lookup more than once. Code-valued columns also have
' one visibility property per known option, each under its own key and independent of the stored
' code.
Imports Tortenix.Xperios.Core

Partial Public Class PaymentVehicleViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' This part of PaymentVehicleViewModel exposes read-only fields taken from
    ''' AcademicYear_AcademicYearLK and PaymentSchedule_PaymentScheduleLK. Each field has a value,
    ''' _Label and _Visible, and some also have _Formatted. All of them pass the same field-name
    ''' string to the User* helpers, so a renamed property needs its key strings renamed too.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            ' result is passed to UserGetLabelDsc. Whenever that call returns False, whatever text
            ' it left is replaced by the language lookup, so only a True return lets the helper's
            ' text through.
            Dim result As String = ""
            ' The user's own label text takes precedence. Otherwise the language string is looked
            ' up by key, with the English text as the fallback.
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", result) Then
                ' The language key is the bare column name, not the prefixed key given to
                ' UserGetLabelDsc. The user override and the translation are therefore looked up
                ' under different strings for the same field.
                result = XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            ' No initial value is needed, because every branch of the Select assigns result and
            ' Case Else catches any value not listed.
            Dim result As Boolean
            ' UserCodeCheckVisibility is called once per read, and its answer decides the outcome
            ' before the field's own value is looked at.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified means the user has not customised this field. Only when
                    ' ViewMode is 0 does an empty value hide it. In every other ViewMode the field
                    ' is shown even when blank. Hide and Show above always take precedence over
                    ' this check.
                    If ViewMode = 0 Then
                        ' The value is read only here, so for visibility the academic year lookup
                        ' is fetched only when ViewMode is 0 and no user setting applies.
                        If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the value getter for the individual invoicing date. _Formatted and _Visible both
    ''' call it, so each of their reads goes through the lookup again rather than using a stored
    ''' copy.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            ' A Date? declared without a value starts as Nothing. Every branch below assigns it
            ' anyway.
            Dim result As Date?
            ' In the designer the lookup is never read, and a fixed sample date is returned
            ' instead.
            If Bootstrapper.IsDesignMode Then
                ' This sample has a value. Under Notspecified with ViewMode 0, the _Visible check
                ' therefore shows the field in the designer, and _Formatted renders it.
                result = New Date?(CDate("01-Jan-2000"))
            Else
                ' Each read fetches AcademicYear_AcademicYearLK again. Without a linked academic
                ' year the date is Nothing, which also empties the _Formatted text.
                Dim lookup As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' The lookup's nullable date is returned unchanged, so an empty date on a
                    ' linked academic year also comes back as Nothing.
                    result = lookup.OpenIndividualInvoicing
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' When a date exists, this getter reads AcademicYear_OpenIndividualInvoicing twice, once for
    ''' HasValue and once for the format call, and each read goes to the lookup.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim result As String = ""
            ' When UserGetFormattedValue returns True, result is returned without the built-in
            ' date formatting. Otherwise the date is formatted below, and with no date the text
            ' stays empty.
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", result) Then
                If AcademicYear_OpenIndividualInvoicing.HasValue Then
                    ' CurrentUICulture, not CurrentCulture, supplies the month abbreviation, so
                    ' the text follows the display language. The pattern gives a two-digit day,
                    ' the abbreviated month and a two-digit year, dropping the century.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
                End If
            End If
            ' User-formatted text and built-in text both leave through this single return. The
            ' helper's text is not checked or trimmed here.
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim result As String = ""
            ' A True return from UserGetLabelDsc skips the language lookup entirely, so
            ' XperiosLanguage is consulted only for fields without a user label.
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the individual invoicing date uses the same three-way rule as the
    ''' organisation invoicing field, under its own key.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' The getter above returns Nothing both without a linked academic year and
                        ' for an empty date, and either case hides the field here.
                        If Not AcademicYear_OpenIndividualInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the value getter for the organisation application invoicing date. It is built like
    ''' the individual invoicing date: a designer sample, Nothing without a lookup, and otherwise
    ''' the lookup's own value.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = New Date?(CDate("01-Jan-2000"))
            Else
                Dim lookup As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' The value read here feeds both _Formatted and _Visible below, each through a
                    ' fresh call to this getter.
                    result = lookup.OpenOrganisationApplicationInvoicing
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Formatting follows the same order as the other dates: user text first, then dd-MMM-yy, then
    ''' empty text when there is no date.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", result) Then
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                    ' Traced on the designer sample with an English UI culture, day 01, month Jan
                    ' and year 00 give "01-Jan-00". Another UI culture substitutes its own month
                    ' abbreviation.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            Dim result As Boolean
            ' This key must match the one used by _Formatted and _Label for this field. Otherwise
            ' a user setting applies to one getter and not to the others.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other date fields, only ViewMode 0 lets an empty date hide the
                    ' field.
                    If ViewMode = 0 Then
                        If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the value getter for the individual application invoicing date, drawn from the
    ''' academic year lookup in the same way as the dates above.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = New Date?(CDate("01-Jan-2000"))
            Else
                Dim lookup As LKAcademicYearViewModel = AcademicYear_AcademicYearLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' A linked academic year with no date here also returns Nothing, the same
                    ' result as having no lookup.
                    result = lookup.OpenIndividualApplicationInvoicing
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", result) Then
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                    ' The nullable date passed to String.Format holds a value at this point
                    ' because of the HasValue test above.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", result) Then
                result = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The debtor identifier is returned from the payment schedule lookup as the raw Guid, with no
    ''' text mapping applied.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Debtor")>
    Public ReadOnly Property PaymentSchedule_Debtor As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                ' In the designer a fixed Guid is parsed and returned without touching the lookup.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If lookup Is Nothing Then
                    ' Guid is a structure, so Nothing assigns its default value rather than a
                    ' null. A missing schedule therefore cannot be told apart from a schedule
                    ' whose Debtor holds that same default.
                    result = Nothing
                Else
                    ' Guid is a value type, so the caller gets a copy of the lookup's Debtor.
                    result = lookup.Debtor
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Debtor_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Debtor", result) Then
                ' The language key and the English fallback are the same word here, so the label
                ' reads Debtor when the language store has no entry.
                result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Debtor_Visible As Boolean
        Get
            Dim result As Boolean
            ' Unlike the date and code fields, Notspecified shows the debtor in every ViewMode. A
            ' non-nullable Guid has no empty state to test here.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The numeric invoice type code is taken from the payment schedule lookup. _Formatted turns it
    ''' into text, and _Visible ignores its value.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InvoiceType")>
    Public ReadOnly Property PaymentSchedule_InvoiceType As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' In the designer this sample code 1 formats as "Yearly Invoice".
                result = 1
            Else
                Dim lookup As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If lookup Is Nothing Then
                    ' 0 matches none of the codes in PaymentSchedule_InvoiceType_Formatted. A
                    ' missing schedule therefore formats as empty text rather than as an invoice
                    ' type.
                    result = 0
                Else
                    ' The stored Byte is returned unchanged, so a code outside the _Formatted list
                    ' passes through and only shows up as empty text.
                    result = lookup.InvoiceType
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_Formatted As String
        Get
            Dim result As String = ""
            ' A True return from UserGetFormattedValue skips the whole code table below.
            If Not UserGetFormattedValue("PaymentSchedule_InvoiceType", result) Then
                ' Each code maps to exactly one text, so the order of the cases does not matter.
                ' Any other code gives an empty string, including the 0 returned when no schedule
                ' is linked. These texts are fixed English, whereas the label goes through
                ' XperiosLanguage.
                Select Case PaymentSchedule_InvoiceType
                    Case 1
                        result = "Yearly Invoice"
                    Case 11
                        result = "Audition"
                    Case 12
                        result = "Event"
                    Case 13
                        result = "Study"
                    Case 15
                        result = "Exams Sessions"
                    Case 2
                        result = "Termly Invoice"
                    Case 4
                        result = "School Invoice"
                    ' For example, a stored code of 3 or 14 matches no Case and lands here, so the
                    ' view shows an empty string, exactly as for a missing schedule.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_InvoiceType", result) Then
                ' The user key is PaymentSchedule_InvoiceType, while the language key is
                ' InvoiceType alone.
                result = XperiosLanguage.GetLanguageString("InvoiceType", "Invoice Type")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always shows the invoice type, even when the value is the 0 used for a missing
    ''' schedule.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the visibility for one option of the invoice type set, under its own key. It ignores
    ''' the current InvoiceType value, and PaymentSchedule_InvoiceType_Formatted does not consult
    ''' it.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_YearlyInvoice_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key adds the option name to the field key, so hiding this option is configured
            ' separately from hiding the field itself.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_YearlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    ' Case Else hides the option, so a CheckVisibilityEnum value other than the
                    ' three listed turns it off rather than on.
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This uses the same three-way mapping as the yearly option, under the AuditionInvoice key.
    ''' Notspecified leaves the option shown.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InvoiceType_AuditionInvoice_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_AuditionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_EventInvoice_Visible As Boolean
        Get
            Dim result As Boolean
            ' Each option reads only its own user setting. Hiding this one leaves the other
            ' options and the field's own visibility unchanged.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_EventInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_StudyInvoice_Visible As Boolean
        Get
            Dim result As Boolean
            ' Like the other options, this never reads PaymentSchedule_InvoiceType, so the stored
            ' code has no effect on whether the option is visible.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_StudyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_ExamSessionInvoice_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key here is ExamSessionInvoice. It must match the key under which the user
            ' setting for this option is stored, so renaming either side breaks the link.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_ExamSessionInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_TermlyInvoice_Visible As Boolean
        Get
            Dim result As Boolean
            ' The termly option follows the same pattern: only Hide, or an unlisted enumeration
            ' value, hides it.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_TermlyInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InvoiceType_SchoolInvoice_Visible As Boolean
        Get
            Dim result As Boolean
            ' For the school option, Notspecified shows it in every ViewMode, because option
            ' visibility has no emptiness test.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InvoiceType_SchoolInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The column holds a one-character code, and only "M" and "T" have display text.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_InstallmentOption As String
        Get
            ' result is declared without a value, but each branch below assigns it.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' In the designer this sample formats as "Payment per Month".
                result = "M"
            Else
                Dim lookup As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If lookup Is Nothing Then
                    ' Nothing, not an empty string, marks a missing schedule. _Formatted tests it
                    ' with Is Nothing and _Visible with =, and both treat it as empty.
                    result = Nothing
                Else
                    ' The stored code is returned as-is, with no trimming. A value such as "M "
                    ' with a trailing space would therefore not match the "M" case in _Formatted.
                    result = lookup.InstallmentOption
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PaymentSchedule_InstallmentOption", result) Then
                ' With no schedule the text is empty, the same result as a code not listed below.
                If PaymentSchedule_InstallmentOption Is Nothing Then
                    result = ""
                Else
                    ' Select Case on strings follows the project's Option Compare setting. Under
                    ' the default Binary comparison, a lowercase "m" falls to Case Else and shows
                    ' as empty.
                    Select Case PaymentSchedule_InstallmentOption
                        Case "M"
                            result = "Payment per Month"
                        Case "T"
                            result = "Payment per Term"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InstallmentOption_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_InstallmentOption", result) Then
                ' The language key drops the PaymentSchedule_ prefix used in the user label key.
                result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_InstallmentOption_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' VB's = on strings treats Nothing as equal to "". The field is therefore
                        ' hidden both when the code is blank and when no payment schedule is
                        ' linked and the getter returns Nothing. Replacing this with String.Equals
                        ' or an Is Nothing test would change that.
                        If PaymentSchedule_InstallmentOption = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' Outside ViewMode 0 the code is not read at all, so a blank or missing
                        ' installment option is still shown.
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the visibility for the "M" option, following the same pattern. It does not depend on
    ''' the stored InstallmentOption.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Monthly_Visible As Boolean
        Get
            Dim result As Boolean
            ' The Monthly key is distinct from the field key, so the option's setting and the
            ' field's setting are configured independently.
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    ' As in every visibility getter here, an enumeration value outside Hide, Show
                    ' and Notspecified hides the option.
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The termly option's visibility is built the same way as the monthly one, under its own key.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_InstallmentOption_Termly_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_InstallmentOption_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The column holds a one-character code, and PaymentSchedule_Status_Formatted has text for
    ''' seven of them.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "Status", MaxLength:=1)>
    Public ReadOnly Property PaymentSchedule_Status As String
        Get
            ' result is declared without a value. Each branch below assigns it, and Nothing is a
            ' possible result.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' In the designer this sample formats as "Active".
                result = "A"
            Else
                Dim lookup As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If lookup Is Nothing Then
                    ' Nothing marks a missing schedule. _Formatted maps it to empty text, and
                    ' _Visible treats it as empty.
                    result = Nothing
                Else
                    ' The one-character code is returned untouched and is interpreted only by
                    ' _Formatted.
                    result = lookup.Status
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_Formatted As String
        Get
            Dim result As String = ""
            ' A user-defined format takes precedence. Otherwise each known code maps to fixed
            ' English text, and anything else gives "", including the case where no schedule is
            ' linked.
            If Not UserGetFormattedValue("PaymentSchedule_Status", result) Then
                If PaymentSchedule_Status Is Nothing Then
                    result = ""
                Else
                    ' For example, a stored "X" matches none of the seven codes and gives "".
                    ' Under the default Binary Option Compare, a lowercase "a" does too.
                    Select Case PaymentSchedule_Status
                        Case "A"
                            result = "Active"
                        Case "C"
                            result = "Cancelled"
                        Case "E"
                            result = "End of Schedule"
                        Case "H"
                            result = "Hold"
                        Case "M"
                            result = "Modified Schedule"
                        Case "N"
                            result = "New Schedule"
                        Case "P"
                            result = "Processing"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_Status", result) Then
                ' Status is both the language key and the English fallback, so without a
                ' translation the label reads Status.
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' This follows the same rule as InstallmentOption. Nothing and "" both
                        ' count as empty, so a missing schedule hides the status when ViewMode is
                        ' 0.
                        If PaymentSchedule_Status = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' Outside ViewMode 0 the status field is shown even when the code is
                        ' Nothing, and its _Formatted text is then empty.
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is the visibility for the "A" status, following the same pattern as the invoice type
    ''' options.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_Status_Active_Visible As Boolean
        Get
            Dim result As Boolean
            ' The per-status keys append the status name to the field key, giving each status its
            ' own user setting.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_Cancelled_Visible As Boolean
        Get
            Dim result As Boolean
            ' Cancelled status visibility is independent of the stored Status code and of
            ' PaymentSchedule_Status_Visible.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_EndOfSchedule_Visible As Boolean
        Get
            Dim result As Boolean
            ' The mapping is the same again: Hide and any unlisted enumeration value hide the
            ' option, while Show and Notspecified show it.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_EndOfSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_Hold_Visible As Boolean
        Get
            Dim result As Boolean
            ' Like the other statuses, Hold status visibility reads no data, only the user setting
            ' for its key.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Hold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_ModifiedSchedule_Visible As Boolean
        Get
            Dim result As Boolean
            ' Modified schedule status visibility is kept separate from the New schedule setting
            ' that follows.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_ModifiedSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_NewSchedule_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_NewSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_Status_Processing_Visible As Boolean
        Get
            Dim result As Boolean
            ' As with every option getter here, the Processing status is shown when there is no
            ' user setting.
            Select Case UserCodeCheckVisibility("PaymentSchedule_Status_Processing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This academic year identifier is read from the payment schedule lookup, not from the
    ''' AcademicYear_AcademicYearLK lookup that feeds the date getters above.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "AcademicYear")>
    Public ReadOnly Property PaymentSchedule_AcademicYear As Guid
        Get
            Dim result As Guid
            If Bootstrapper.IsDesignMode Then
                ' In the designer a fixed Guid is parsed and returned without reading the lookup.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If lookup Is Nothing Then
                    ' As with Debtor, Nothing here gives the default Guid rather than a null. The
                    ' visibility below ignores ViewMode for the same reason.
                    result = Nothing
                Else
                    ' The identifier is copied from the lookup as a value type.
                    result = lookup.AcademicYear
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_AcademicYear_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_AcademicYear", result) Then
                ' The language key AcademicYear drops the PaymentSchedule_ prefix of the user key.
                result = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_AcademicYear_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The term identifier is the only nullable Guid among these fields, which is what lets its
    ''' visibility test for emptiness.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "AcademicYearTerm")>
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm As Guid?
        Get
            ' This is nullable, so Nothing can mean either that no schedule is linked or that the
            ' linked schedule has no term.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' The designer sample has a value, so with ViewMode 0 and no user setting the term
                ' field is shown in the designer.
                result = New Guid?(Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Dim lookup As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' The lookup's nullable term is returned as it is, so an empty term on a
                    ' linked schedule is also Nothing.
                    result = lookup.AcademicYearTerm
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PaymentSchedule_AcademicYearTerm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PaymentSchedule_AcademicYearTerm", result) Then
                ' The label uses the user label first, then the AcademicYearTerm translation, with
                ' Academic Year Term as the fallback.
                result = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This uses the same rule as the dates: an absent term is hidden only when ViewMode is 0 and
    ''' nothing is customised.
    ''' </summary>
    Public ReadOnly Property PaymentSchedule_AcademicYearTerm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PaymentSchedule_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' HasValue is False both without a schedule and without a term, so either
                        ' case hides the field when ViewMode is 0.
                        If Not PaymentSchedule_AcademicYearTerm.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' Outside ViewMode 0 the term field is shown even when no term is set.
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The card flag is read from the payment schedule lookup as a plain Boolean, with no user hook
    ''' applied to the value.
    ''' </summary>
    <VSEditor("tblPaymentSchedule", "CardAttached")>
    Public ReadOnly Property PaymentSchedule_CardAttached As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                ' The designer also gets False, so a design-time view, a missing schedule and a
                ' schedule without a card all read the same.
                result = False
            Else
                Dim lookup As LKPaymentScheduleViewModel = PaymentSchedule_PaymentScheduleLK
                If lookup Is Nothing Then
                    ' A missing schedule reads as False, the same as a schedule without a card.
                    ' False therefore does not show that a schedule exists.
                    result = False
                Else
                    ' The flag is returned unchanged from the lookup's CardAttached.
                    result = lookup.CardAttached
                End If
            End If
            Return result
        End Get
    End Property

End Class
