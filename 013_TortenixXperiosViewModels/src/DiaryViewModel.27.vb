' Exposes the columns of the linked tuition applicant record to the view as read-only properties,
' each paired with companion properties for display text, caption and visibility. Value properties
' read through TuitionApplicant_TuitionApplicantLK with a null-conditional, so a missing record
' yields Nothing or zero, and in design mode they return a fixed placeholder without touching the
' record. The companions first ask a per-user hook keyed by the "TuitionApplicant_" name and fall
' back to built-in rules only when it returns False: currency or dd-MMM-yy formatting, a
' language-table caption, or an Edit-mode empty check. Each companion re-reads its value property
' and ViewMode on every get, so no state is cached and results follow the current record.
Imports Tortenix.Xperios.Core

Partial Public Class DiaryViewModel

#Region "Tuition Applicant Table Columns"

    ''' <summary>
    ''' Each applicant column below has a value read from TuitionApplicant_TuitionApplicantLK and
    ''' companion _Formatted, _Label and _Visible properties. All of them use the same
    ''' "TuitionApplicant_&lt;Column&gt;" key. That key passed to the User* hooks must match the
    ''' property prefix, or a per-user override for the column will not be found.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Formatted As String
        Get
            ' When the hook returns True, whatever fmtValue then holds is returned untouched, so
            ' an override that returns True without filling it gives an empty string, not the
            ' currency text.
            Dim fmtValue As String = ""

            ' The user hook takes precedence, and the currency fallback runs only when it returns
            ' False.
            If UserGetFormattedValue("TuitionApplicant_Bursary1Amt", fmtValue) = False Then
                ' "c" formats with the current culture, not the UI culture used for the dates
                ' below. For example, 1250.5 gives "£1,250.50" under en-GB and "$1,250.50" under
                ' en-US.
                fmtValue = String.Format("{0:c}", TuitionApplicant_Bursary1Amt)
            End If

            Return fmtValue
        End Get

    End Property

    ''' <summary>
    ''' The user hook is keyed with the "TuitionApplicant_" prefix while the language lookup uses
    ''' the bare column name, so one translation entry serves any lookup of that bare key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Label As String
        Get
            ' Starting from "" means a hook that returns True but leaves the caption unset
            ' produces a blank label rather than Nothing.
            Dim labelCaption As String = ""

            ' A label from UserGetLabelDsc takes precedence. Otherwise the language table is
            ' searched by the bare column name, and the English text is the default when no
            ' translation exists.
            If UserGetLabelDsc("TuitionApplicant_Bursary1Amt", labelCaption) = False Then
                ' GetLanguageString takes the lookup key first and the English default second;
                ' swapping them would search the language table for the display text.
                labelCaption = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' With no user decision the result is False only when ViewMode is Edit and the amount is 0;
    ''' for example Edit with 0 gives False, Edit with 12.50 gives True, and any non-Edit mode with
    ''' 0 gives True.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Visible As Boolean
        Get
            ' Visibility is decided in three tiers. An explicit Hide or Show from the user hook is
            ' final. Notspecified falls back to the empty check. Any other result hides the field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Edit mode hides empty fields, and every other view mode shows the field
                    ' even when it holds nothing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' For amounts, zero counts as empty, so an amount of 0.00 is hidden in
                        ' Edit mode while a negative amount stays visible.
                        If TuitionApplicant_Bursary1Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' A visibility result not matched above hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' The VSEditor attribute ties this property to the Bursary2 column of tblTuitionApplicant; the
    ''' property itself has no setter and only reads the record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TuitionApplicant_Bursary2 As Guid?
        Get
            ' In design mode a fixed value is returned and the applicant record is never read, so
            ' the designer can render without a loaded applicant.
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is a non-Nothing Guid?, so HasValue is True for it and the
                ' Visible rule treats the field as filled in design mode.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional gives Nothing when TuitionApplicant_TuitionApplicantLK is
                ' Nothing, and the Visible rule treats that as empty.
                Return TuitionApplicant_TuitionApplicantLK?.Bursary2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Bursary2 reference, looked up under the bare key "Bursary2" with "Bursary 2"
    ''' as the English default.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2_Label As String
        Get
            Dim labelCaption As String = ""

            ' The hook key here must match the one used by TuitionApplicant_Bursary2_Visible so a
            ' user's settings for this column apply to both.
            If UserGetLabelDsc("TuitionApplicant_Bursary2", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' The same three-tier rule as the amount fields, but the Edit-mode emptiness test is HasValue
    ''' rather than a comparison with zero.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Guid fields count as empty only when they have no value, so any Guid
                        ' that is present keeps the field visible.
                        If Not TuitionApplicant_Bursary2.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Decimal rather than Decimal?, so callers cannot tell a missing applicant record from a
    ''' stored zero; both arrive as 0D.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt As Decimal
        Get
            ' Design mode returns 1, a non-zero amount, so the formatted companion renders a
            ' currency string and the Edit-mode zero check does not treat it as empty.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(..., 0D) turns the Nothing produced by a missing record into zero; without it
                ' the nullable result could not be returned as a plain Decimal.
                Return If(TuitionApplicant_TuitionApplicantLK?.Bursary2Amt, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The amount is a Decimal, so the fallback always produces text. Zero still renders, as
    ''' "£0.00" under en-GB, unlike the date fields, which can format to an empty string.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim fmtValue As String = ""

            ' The key passed here is the same string used by the _Label and _Visible properties of
            ' this column, so one set of user overrides covers all three.
            If UserGetFormattedValue("TuitionApplicant_Bursary2Amt", fmtValue) = False Then
                fmtValue = String.Format("{0:c}", TuitionApplicant_Bursary2Amt)
            End If

            Return fmtValue
        End Get

    End Property

    ''' <summary>
    ''' Caption for the second bursary amount; the language key "Bursary2Amt" is distinct from
    ''' "Bursary2", so the amount and the reference can carry different translations.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_Bursary2Amt", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Mirrors TuitionApplicant_Bursary1Amt_Visible with its own hook key, so overriding one
    ''' bursary amount leaves the other on the default rule.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A missing record reaches this test as 0D through the value property, so
                        ' it hides in Edit mode exactly as a stored zero does.
                        If TuitionApplicant_Bursary2Amt = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Guid? reference column; the null-conditional yields Nothing for a missing record and the
    ''' record's own Remission value otherwise.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TuitionApplicant_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Remission
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption text and language key are both "Remission", so an untranslated label reads the same
    ''' as the key.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_Remission", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' In design mode the placeholder Guid counts as present, so even in Edit mode this rule shows
    ''' the field there.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Only Nothing is treated as empty; any Guid the record holds keeps the
                        ' field visible in Edit mode.
                        If Not TuitionApplicant_Remission.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Guid? reference column read the same way as Remission; a missing applicant record gives
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TuitionApplicant_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Subsidy
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Subsidy; the language key and the English default are the same word.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subsidy_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_Subsidy", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Shares the Guid emptiness rule: hidden in Edit mode only when TuitionApplicant_Subsidy has
    ''' no value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TuitionApplicant_Subsidy.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' MaxLength:=255 is handed to the editor with the table and column; the getter neither trims
    ''' nor shortens the string, so a stored value is returned whole.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                ' Returns the stored string as is; leading or trailing spaces are kept and are
                ' visible to the empty check below.
                Return TuitionApplicant_TuitionApplicantLK?.DiscountDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount description column, with its own user hook key separate from
    ''' TuitionApplicant_Discount.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_DiscountDsc", labelCaption) = False Then
                ' The default caption "Discount" is also the default for
                ' TuitionApplicant_Discount. Both fields show the same caption unless a
                ' translation or a user label tells them apart.
                labelCaption = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' The emptiness test is a string comparison here, since the value is a reference type with no
    ''' HasValue.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' VB string equality treats Nothing as equal to "", so a missing record
                        ' and an empty description both hide the field in Edit mode.
                        If TuitionApplicant_DiscountDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Decimal discount amount read like the bursary amounts; design mode returns 1 so the designer
    ''' shows a non-zero currency value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TuitionApplicant_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing applicant record becomes 0D, which the Visible rule then treats as
                ' empty in Edit mode.
                Return If(TuitionApplicant_TuitionApplicantLK?.Discount, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Rendered with {0:c}, so the discount shows as a currency amount, not a percentage; for
    ''' example 15 gives "£15.00" under en-GB.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Discount_Formatted As String
        Get
            Dim fmtValue As String = ""

            ' Any override for the discount's display text must be registered under
            ' "TuitionApplicant_Discount", not under the DiscountDsc key.
            If UserGetFormattedValue("TuitionApplicant_Discount", fmtValue) = False Then
                fmtValue = String.Format("{0:c}", TuitionApplicant_Discount)
            End If

            Return fmtValue
        End Get

    End Property

    Public ReadOnly Property TuitionApplicant_Discount_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_Discount", labelCaption) = False Then
                ' This shares its default caption with DiscountDsc, but the language keys differ,
                ' so translations can separate the two.
                labelCaption = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' A discount of exactly 0 hides the field in Edit mode, while 0.01 keeps it visible, because
    ''' the test is strict equality.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TuitionApplicant_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Free-text column that the editor limits to 255 characters; design mode returns a bracketed
    ''' placeholder built from the column name.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                ' A missing record gives Nothing, which compares equal to "" in the Edit-mode
                ' check.
                Return TuitionApplicant_TuitionApplicantLK?.Narrative
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the Narrative column; key and English default are both "Narrative".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Narrative_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_Narrative", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Same string rule as DiscountDsc: Nothing or "" hides the field in Edit mode, anything else
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A value holding only spaces is not equal to "", so it keeps the field
                        ' visible in Edit mode.
                        If TuitionApplicant_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Date? keeps an absent date as Nothing instead of a default date; both the formatter and the
    ''' Visible rule depend on that Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the placeholder text into a date; the result is non-Nothing, so the
                ' formatter renders it and the Visible rule counts it as present.
                Return CDate("01-Jan-2000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.FinishDate
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            ' This stays empty when the hook returns False and the date has no value.
            Dim fmtValue As String = ""

            ' A True from the hook returns its text even when the date is Nothing, so an override
            ' can supply text for an empty date.
            If UserGetFormattedValue("TuitionApplicant_FinishDate", fmtValue) = False Then
                ' The value check keeps the result empty instead of formatting Nothing.
                If TuitionApplicant_FinishDate.HasValue Then
                    ' The month abbreviation comes from CurrentUICulture, so it follows the UI
                    ' language. Under an English UI culture, 01-Jan-2000 renders as "01-Jan-00".
                    fmtValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_FinishDate)
                End If
            End If

            Return fmtValue
        End Get

    End Property

    ''' <summary>
    ''' Caption for FinishDate, looked up under the bare key with "Finish Date" as the English
    ''' default.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_FinishDate", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' With no user decision, Edit mode hides the field only when the date is Nothing; a date of
    ''' any value, even the earliest representable one, counts as present.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TuitionApplicant_FinishDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Date? column read the same way as FinishDate, with the same design-mode placeholder date.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the hook key "TuitionApplicant_LeaveRequestNotificationDate", which must match the
    ''' _Label and _Visible properties of this column.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim fmtValue As String = ""

            If UserGetFormattedValue("TuitionApplicant_LeaveRequestNotificationDate", fmtValue) = False Then
                ' Without this HasValue check the result would depend on how String.Format treats
                ' a Nothing argument; with it, an absent date always gives "".
                If TuitionApplicant_LeaveRequestNotificationDate.HasValue Then
                    ' The format uses the same dd-MMM-yy pattern as FinishDate. Because the year
                    ' has only two digits, dates a century apart format identically.
                    fmtValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestNotificationDate)
                End If
            End If

            Return fmtValue
        End Get

    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_LeaveRequestNotificationDate", labelCaption) = False Then
                ' The default caption is only "Notification", while the language key still names
                ' the full column.
                labelCaption = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Same Date? rule as the other dates: Edit mode hides the field only when the value is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TuitionApplicant_LeaveRequestNotificationDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Date? column for the leave request itself, distinct from the notification date above.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same hook-then-dd-MMM-yy flow as the other date formatters, so changing the
    ''' pattern in one does not change the others.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim fmtValue As String = ""

            If UserGetFormattedValue("TuitionApplicant_LeaveRequestDate", fmtValue) = False Then
                If TuitionApplicant_LeaveRequestDate.HasValue Then
                    fmtValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestDate)
                End If
            End If

            Return fmtValue
        End Get

    End Property

    ''' <summary>
    ''' Caption for LeaveRequestDate; unlike the notification date, its English default spells out
    ''' the full column name.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_LeaveRequestDate", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Edit mode hides the field only when TuitionApplicant_LeaveRequestDate is Nothing; non-Edit
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TuitionApplicant_LeaveRequestDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' MaxLength:=1000 is passed to the editor along with the table and column, so this field
    ''' allows four times the 255 given to Narrative and DiscountDsc.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo As String
        Get
            ' Design mode returns a bracketed placeholder built from the column name instead of
            ' reading the record.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                ' The editor attribute allows 1000 characters, but the getter returns whatever the
                ' record holds without checking length.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for LeaveRequestInfo, looked up under the bare key with "Leave Request Info" as the
    ''' English default.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_LeaveRequestInfo", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' The larger length limit does not change the visibility rule; the field hides in Edit mode
    ''' only when the text is Nothing or "".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TuitionApplicant_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Free text with the same 1000-character editor limit as LeaveRequestInfo; it is a separate
    ''' column from the LeaveReason Guid below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for LeaveReasonInfo; its language key is distinct from "LeaveReason", so the text
    ''' and the reference can be translated apart.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_LeaveReasonInfo", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' String emptiness rule: a missing record gives Nothing, which equals "" and hides the field
    ''' in Edit mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TuitionApplicant_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Guid? reference column; design mode returns the fixed placeholder Guid, which counts as
    ''' present for HasValue.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TuitionApplicant_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.LeaveReason
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for the LeaveReason reference, looked up under the bare key "LeaveReason".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveReason_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_LeaveReason", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Guid rule: in Edit mode the field hides only when TuitionApplicant_LeaveReason has no value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TuitionApplicant_LeaveReason.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Tags is held as one string of up to 4000 characters, and the Edit-mode empty check looks at
    ''' the whole string.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TuitionApplicant_Tags As String
        Get
            ' Design mode returns a bracketed placeholder; no tag parsing happens here, the value
            ' is a single string.
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' The string is returned as stored; any splitting into separate tags is left to
                ' whatever consumes it.
                Return TuitionApplicant_TuitionApplicantLK?.Tags
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for Tags; key and English default are the same word.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Tags_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_Tags", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Visibility uses the string rule, so only Nothing or "" hides Tags in Edit mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If TuitionApplicant_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Date? column read the same way as the other dates, with the same design-mode placeholder.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TuitionApplicant_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.OfferDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then dd-MMM-yy in the UI culture; an absent offer date gives "" unless the hook
    ''' supplies text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_OfferDate_Formatted As String
        Get
            Dim fmtValue As String = ""

            If UserGetFormattedValue("TuitionApplicant_OfferDate", fmtValue) = False Then
                If TuitionApplicant_OfferDate.HasValue Then
                    fmtValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_OfferDate)
                End If
            End If

            Return fmtValue
        End Get

    End Property

    ''' <summary>
    ''' Caption for OfferDate, with "Offer Date" as the English default.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_OfferDate_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_OfferDate", labelCaption) = False Then
                labelCaption = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return labelCaption
        End Get

    End Property

    ''' <summary>
    ''' Date rule: Edit mode hides the field only when the offer date is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        If Not TuitionApplicant_OfferDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the one-letter codes decoded in
    ''' TuitionApplicant_ActivityPlanType_Formatted.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "C" is one of the recognised codes, so the designer shows "Classroom Lesson" for
                ' the formatted value.
                Return "C"
            Else
                ' A stored value longer than one character is returned whole and then falls to
                ' Case Else in the formatter, giving empty text.
                Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Maps the one-letter code to fixed text; for example "G" gives "Group Lesson", "" falls to
    ''' Case Else and gives "", and Nothing takes the first branch and also gives "".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Formatted As String
        Get
            ' Remains the hook's text when UserGetFormattedValue returns True, so an override
            ' bypasses the code table entirely.
            Dim fmtValue As String = ""

            If UserGetFormattedValue("TuitionApplicant_ActivityPlanType", fmtValue) = False Then
                ' Nothing gives an empty string, which is the same result as any code not listed
                ' in the Select below.
                If TuitionApplicant_ActivityPlanType Is Nothing Then
                    fmtValue = ""
                Else
                    ' Under Option Compare Binary, which is the VB default, matching is
                    ' case-sensitive, so a lower-case "c" falls through to Case Else.
                    Select Case TuitionApplicant_ActivityPlanType
                        Case "C"
                            ' These display texts are fixed English strings and do not pass
                            ' through XperiosLanguage, unlike the label captions.
                            fmtValue = "Classroom Lesson"
                        ' Each Case assigns and leaves the Select; VB Case blocks never fall
                        ' through into the next one.
                        Case "G"
                            fmtValue = "Group Lesson"
                        Case "I"
                            fmtValue = "Individual Lesson"
                        Case "S"
                            fmtValue = "Shared Lesson"
                        ' "U" has its own text, so it shows as "Undefined", whereas an unknown
                        ' code shows nothing.
                        Case "U"
                            fmtValue = "Undefined"
                        ' Any code outside C, G, I, S and U formats to an empty string rather than
                        ' being echoed back.
                        Case Else
                            fmtValue = ""
                    End Select
                End If
            End If

            Return fmtValue
        End Get

    End Property

    ''' <summary>
    ''' Caption only; the user hook key carries the "TuitionApplicant_" prefix while the language
    ''' key does not.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Label As String
        Get
            Dim labelCaption As String = ""

            If UserGetLabelDsc("TuitionApplicant_ActivityPlanType", labelCaption) = False Then
                ' The caption can be translated through the "ActivityPlanType" key, but the lesson
                ' texts above stay in English whatever the language.
                labelCaption = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return labelCaption
        End Get

    End Property

#End Region
End Class
