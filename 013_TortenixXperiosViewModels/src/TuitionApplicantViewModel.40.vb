' Supplies read-only display data for the lesson the applicant progressed from. For each column of
' that linked record there is a value property, a label, a Visible flag and, for dates, the
' Discount amount and the plan type code, a formatted string. Each value property reads
' ProgressedFrom_TuitionApplicantLK through a null-conditional, so a missing link yields Nothing
' (0 for Discount) instead of an exception, and design mode substitutes fixed samples. Each label,
' formatted and visibility property first calls a user hook keyed by the item's property name as a
' string, such as "ProgressedFrom_Discount", and applies built-in text, formatting or rules only
' when the hook gives no answer. No value is stored: every getter recomputes from the linked
' record, ViewMode and the hooks on each read, and each field-level Visible property calls its own
' value property, so a change to how a value is read also changes when it shows.
Imports Tortenix.Xperios.Core
Partial Public Class TuitionApplicantViewModel

#Region "Progressed From Lesson Properties"

#Region "Subsidy"
        ''' <summary>
        ''' Every item in this region follows one pattern. The value comes from
        ''' ProgressedFrom_TuitionApplicantLK, or from a fixed sample in design mode. Label and
        ''' formatted text take a user override first and a default otherwise. Visibility takes a
        ''' user Hide or Show first and falls back on the view mode.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "Subsidy")>
        Public ReadOnly Property ProgressedFrom_Subsidy As Guid?
            Get
                ' Design mode returns a sample so the designer has a value to show. Because the
                ' sample is not Nothing, it also keeps this item visible in View mode.
                If Bootstrapper.IsDesignMode Then
                    ' In design mode the getter returns this constant and never touches
                    ' ProgressedFrom_TuitionApplicantLK, so the designer works without a linked
                    ' record.
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    ' With no linked lesson the null-conditional gives Nothing, which hides the
                    ' item in View mode.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.Subsidy
                End If
            End Get
        End Property
        ''' <summary>
        ''' The user hook is keyed by the full property name "ProgressedFrom_Subsidy", but the
        ''' language lookup uses the bare column key "Subsidy", so renaming one string does not
        ''' rename the other.
        ''' </summary>
        ReadOnly Property ProgressedFrom_Subsidy_Label As String
            Get
                Dim lang As String = ""
                ' A True result means the user label was written into lang and is returned as is.
                ' Otherwise the language string under key "Subsidy" is used, with "Subsidy" as its
                ' default text.
                If UserGetLabelDsc("ProgressedFrom_Subsidy", lang) = False Then lang = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
                ' Nothing is cached. Each read calls the hook again, and also the language lookup
                ' whenever the hook returns False.
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' Reads ProgressedFrom_Subsidy, so it follows that getter's design-mode and no-link cases.
        ''' For example, with no hook rule, ViewMode View and no linked lesson the result is False,
        ''' while the same data in any other mode gives True.
        ''' </summary>
        ReadOnly Property ProgressedFrom_Subsidy_Visible As Boolean
            Get
                ' An explicit Hide or Show from user code overrides every other rule, in every
                ' view mode.
                Select Case UserCodeCheckVisibility("ProgressedFrom_Subsidy")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' With no user rule, View mode shows the item only when it holds a value.
                        ' Every other mode shows it even when empty.
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                ' Only Nothing counts as empty here. Any Guid returned by the
                                ' value property, whatever it holds, shows the item.
                                If Me.ProgressedFrom_Subsidy Is Nothing Then Return False
                                Return True
                            ' Every ViewMode value other than View reaches this branch and shows
                            ' the item, even when Subsidy is Nothing.
                            Case Else
                                Return True
                        End Select
                    ' Any result outside the three handled values hides the item.
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "DiscountDsc"
        ''' <summary>
        ''' The attribute pairs this property with column DiscountDsc of tblTuitionApplicant and
        ''' MaxLength 255. The getter does not check that length, and there is no setter.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
        Public ReadOnly Property ProgressedFrom_DiscountDsc As String
            Get
                If Bootstrapper.IsDesignMode Then
                    ' The sample is a non-empty string, so the View-mode check below treats it as
                    ' present and the item shows at design time.
                    Return "(DiscountDsc Value)"
                Else
                    ' The linked string passes through unchanged. No trimming happens, so a value
                    ' of only spaces reaches the visibility check as non-empty.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.DiscountDsc
                End If
            End Get
        End Property
        ''' <summary>
        ''' Without a user label or a translation, the fallback caption "Discount" is the same as
        ''' the Discount item's fallback, although the lookup keys differ ("DiscountDsc" versus
        ''' "Discount").
        ''' </summary>
        ReadOnly Property ProgressedFrom_DiscountDsc_Label As String
            Get
                Dim lang As String = ""
                ' The language key "DiscountDsc" is the column name, not the caption. Changing the
                ' second argument alters only the text used when the lookup has no entry for the
                ' key.
                If UserGetLabelDsc("ProgressedFrom_DiscountDsc", lang) = False Then lang = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' Unlike the Guid and date items, the View-mode test compares the string with "" instead
        ''' of testing Is Nothing. For example, "   " is shown, while Nothing and "" are both
        ''' hidden.
        ''' </summary>
        ReadOnly Property ProgressedFrom_DiscountDsc_Visible As Boolean
            Get
                ' The key passed to the visibility hook is the full property name without the
                ' _Visible suffix, the same key used by the label hook.
                Select Case UserCodeCheckVisibility("ProgressedFrom_DiscountDsc")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                ' VB string "=" treats Nothing as equal to "", so this hides both
                                ' a null description and an empty one, including when no lesson is
                                ' linked.
                                If Me.ProgressedFrom_DiscountDsc = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "Discount"
        ''' <summary>
        ''' No MaxLength is given for this numeric column. The string items give one and the date
        ''' and Guid items do not.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "Discount")>
        Public ReadOnly Property ProgressedFrom_Discount As Decimal
            Get
                If Bootstrapper.IsDesignMode Then
                    ' The sample is 1 rather than 0, so the design-time item stays visible in View
                    ' mode and has an amount to format.
                    Return 1
                Else
                    ' When no lesson is linked, the null-conditional yields Nothing. If replaces
                    ' that with 0 for this non-nullable Decimal, so a missing lesson and a zero
                    ' discount read the same.
                    Return If(Me.ProgressedFrom_TuitionApplicantLK?.Discount, 0D)
                End If
            End Get
        End Property
        ''' <summary>
        ''' The amount is formatted only when the hook returns False. Guid items and free-text
        ''' string items have no formatted counterpart.
        ''' </summary>
        ReadOnly Property ProgressedFrom_Discount_Formatted As String
            Get
                ' For example, with no hook and a discount of 12.5 under an en-US culture the text
                ' is "$12.50". With no linked lesson the value reads 0, so the text is "$0.00"
                ' rather than "".
                Dim lang As String = ""
                ' "{0:c}" with no provider formats in the current culture, not the UI culture the
                ' date fields use. The design-time value 1 shows as "$1.00" under en-US.
                If UserGetFormattedValue("ProgressedFrom_Discount", lang) = False Then lang = String.Format("{0:c}", Me.ProgressedFrom_Discount)
                ' Unlike the date items, the default path here never returns "", because the
                ' Decimal always has a value to format.
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The hook key is "ProgressedFrom_Discount" and the language key is "Discount", so this
        ''' caption and the DiscountDsc caption can be translated separately.
        ''' </summary>
        ReadOnly Property ProgressedFrom_Discount_Label As String
            Get
                Dim lang As String = ""
                If UserGetLabelDsc("ProgressedFrom_Discount", lang) = False Then lang = XperiosLanguage.GetLanguageString("Discount", "Discount")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' Only the View-mode rule depends on the amount. Hide or Show from the hook applies
        ''' regardless of the discount.
        ''' </summary>
        ReadOnly Property ProgressedFrom_Discount_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_Discount")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                ' Zero hides the item in View mode. That covers both a real zero
                                ' discount and no linked lesson at all.
                                If Me.ProgressedFrom_Discount = 0 Then Return False
                                ' Any non-zero amount shows, including a negative one. For
                                ' example, 0.01 shows and 0.00 hides, because Decimal equality
                                ' ignores trailing zeros.
                                Return True
                            Case Else
                                ' In modes other than View a zero discount still shows, formatted
                                ' as a zero currency amount.
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "Narrative"
        ''' <summary>
        ''' Like DiscountDsc, the attribute records MaxLength 255, and the getter returns the linked
        ''' text without checking its length.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
        Public ReadOnly Property ProgressedFrom_Narrative As String
            Get
                If Bootstrapper.IsDesignMode Then
                    ' The design-time sample is non-empty, so Narrative stays visible in View mode
                    ' in the designer.
                    Return "(Narrative Value)"
                Else
                    ' No link and a null column both give Nothing. The View-mode check treats that
                    ' the same as an empty narrative.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.Narrative
                End If
            End Get
        End Property
        ''' <summary>
        ''' The caption falls back to "Narrative" under the language key "Narrative" when the hook
        ''' returns False.
        ''' </summary>
        ReadOnly Property ProgressedFrom_Narrative_Label As String
            Get
                Dim lang As String = ""
                If UserGetLabelDsc("ProgressedFrom_Narrative", lang) = False Then lang = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' Uses the same string test as DiscountDsc: Nothing or "" hides in View mode, and any
        ''' other text, whitespace included, shows.
        ''' </summary>
        ReadOnly Property ProgressedFrom_Narrative_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_Narrative")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_Narrative = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "FinishDate"
        ''' <summary>
        ''' A nullable date. Both the formatted text and the visibility check treat Nothing as
        ''' absent.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "FinishDate")>
        Public ReadOnly Property ProgressedFrom_FinishDate As Date?
            Get
                If Bootstrapper.IsDesignMode Then
                    ' The sample is a non-Nothing date, so at design time the formatted text is
                    ' filled in and the item is visible in View mode.
                    Return CDate("01-Jan-2000")
                Else
                    ' A missing link and a null FinishDate column both yield Nothing. Callers
                    ' cannot tell the two apart from this value.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.FinishDate
                End If
            End Get
        End Property
        ''' <summary>
        ''' This property and the Visible property agree: a Nothing date gives "" here and hides the
        ''' item in View mode.
        ''' </summary>
        ReadOnly Property ProgressedFrom_FinishDate_Formatted As String
            Get
                Dim lang As String = ""
                ' A True result means lang already holds the user's formatted text, and the
                ' default date format is skipped.
                If UserGetFormattedValue("ProgressedFrom_FinishDate", lang) = False Then
                    ' Nothing leaves the result as "". A value prints as day, month abbreviation
                    ' from the UI culture and two-digit year, so the design-time 1 Jan 2000 shows
                    ' as "01-Jan-00" under an English UI culture.
                    If Me.ProgressedFrom_FinishDate IsNot Nothing Then lang = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_FinishDate)
                End If
                ' When the hook returns False, the result is "" exactly when the date is Nothing.
                ' Otherwise it holds the dd-MMM-yy text.
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The caption falls back to "Finish Date" under the language key "FinishDate".
        ''' </summary>
        ReadOnly Property ProgressedFrom_FinishDate_Label As String
            Get
                Dim lang As String = ""
                If UserGetLabelDsc("ProgressedFrom_FinishDate", lang) = False Then lang = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The View-mode test is Is Nothing on the nullable date, so any date value, however early,
        ''' shows the item.
        ''' </summary>
        ReadOnly Property ProgressedFrom_FinishDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_FinishDate")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_FinishDate Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "LeaveRequestNotificationDate"
        ''' <summary>
        ''' Follows the FinishDate pattern: nullable date, design sample, and a null-conditional
        ''' read from the linked record.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
        Public ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate As Date?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                Else
                    ' Nothing when no lesson is linked or the column is null, which hides the item
                    ' in View mode and leaves its formatted text "".
                    Return Me.ProgressedFrom_TuitionApplicantLK?.LeaveRequestNotificationDate
                End If
            End Get
        End Property
        ''' <summary>
        ''' The default is the same as for FinishDate: the hook first, then dd-MMM-yy in the UI
        ''' culture for a non-Nothing date, otherwise "".
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Formatted As String
            Get
                Dim lang As String = ""
                If UserGetFormattedValue("ProgressedFrom_LeaveRequestNotificationDate", lang) = False Then
                    ' The pattern has only day, abbreviated month and two-digit year, so any
                    ' time-of-day part of the stored value does not appear in the text.
                    If Me.ProgressedFrom_LeaveRequestNotificationDate IsNot Nothing Then lang = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_LeaveRequestNotificationDate)
                End If
                Return lang
            End Get
        End Property
        ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Label As String
            Get
                Dim lang As String = ""
                ' The fallback label text is "Notification", not the field name. A user label
                ' replaces it.
                If UserGetLabelDsc("ProgressedFrom_LeaveRequestNotificationDate", lang) = False Then lang = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The hook key is "ProgressedFrom_LeaveRequestNotificationDate". If the key does not match
        ''' what user code expects, the item falls back to the View-mode rule.
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveRequestNotificationDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveRequestNotificationDate")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_LeaveRequestNotificationDate Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "LeaveRequestDate"
        ''' <summary>
        ''' Same nullable-date pattern as the other dates in this part.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
        Public ReadOnly Property ProgressedFrom_LeaveRequestDate As Date?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                Else
                    Return Me.ProgressedFrom_TuitionApplicantLK?.LeaveRequestDate
                End If
            End Get
        End Property
        ''' <summary>
        ''' The hook runs first. A True result means the date below is never formatted, even when it
        ''' is set.
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveRequestDate_Formatted As String
            Get
                Dim lang As String = ""
                If UserGetFormattedValue("ProgressedFrom_LeaveRequestDate", lang) = False Then
                    ' Formatting uses CurrentUICulture, so the month abbreviation follows the
                    ' display language. The Discount amount follows CurrentCulture instead.
                    If Me.ProgressedFrom_LeaveRequestDate IsNot Nothing Then lang = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_LeaveRequestDate)
                End If
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The caption falls back to "Leave Request Date" under the language key
        ''' "LeaveRequestDate".
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveRequestDate_Label As String
            Get
                Dim lang As String = ""
                If UserGetLabelDsc("ProgressedFrom_LeaveRequestDate", lang) = False Then lang = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' In View mode the item shows only when ProgressedFrom_LeaveRequestDate is not Nothing.
        ''' Every other mode shows it.
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveRequestDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveRequestDate")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_LeaveRequestDate Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "LeaveRequestInfo"
        ''' <summary>
        ''' The attribute records a larger MaxLength of 1000 for this free-text column. The value
        ''' still passes through unchanged.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
        Public ReadOnly Property ProgressedFrom_LeaveRequestInfo As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(LeaveRequestInfo Value)"
                Else
                    ' Nothing when there is no link. The Visible test below treats that the same
                    ' as "".
                    Return Me.ProgressedFrom_TuitionApplicantLK?.LeaveRequestInfo
                End If
            End Get
        End Property
        ReadOnly Property ProgressedFrom_LeaveRequestInfo_Label As String
            Get
                Dim lang As String = ""
                ' The caption falls back to "Leave Request Info" under the language key
                ' "LeaveRequestInfo".
                If UserGetLabelDsc("ProgressedFrom_LeaveRequestInfo", lang) = False Then lang = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' Same string test as the other free-text items: Nothing or "" hides in View mode.
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveRequestInfo_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveRequestInfo")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_LeaveRequestInfo = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "LeaveReasonInfo"
        ''' <summary>
        ''' MaxLength 1000 as for LeaveRequestInfo. This is a separate text column from the
        ''' LeaveReason Guid below.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
        Public ReadOnly Property ProgressedFrom_LeaveReasonInfo As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(LeaveReasonInfo Value)"
                Else
                    ' Read straight from the linked record with no conversion, so Nothing flows
                    ' through to the visibility test.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.LeaveReasonInfo
                End If
            End Get
        End Property
        ReadOnly Property ProgressedFrom_LeaveReasonInfo_Label As String
            Get
                Dim lang As String = ""
                ' The caption falls back to "Leave Reason Info" under the language key
                ' "LeaveReasonInfo".
                If UserGetLabelDsc("ProgressedFrom_LeaveReasonInfo", lang) = False Then lang = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' Hidden in View mode when the text is Nothing or "". In other modes it shows even when
        ''' empty.
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveReasonInfo_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveReasonInfo")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_LeaveReasonInfo = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "LeaveReason"
        ''' <summary>
        ''' A nullable Guid with no formatted property, so only the label and visibility are derived
        ''' from it here.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "LeaveReason")>
        Public ReadOnly Property ProgressedFrom_LeaveReason As Guid?
            Get
                ' As for Subsidy, the design-time Guid is only a sample. Being not Nothing, it
                ' keeps the item visible in View mode.
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Else
                    ' A missing link and a null LeaveReason column both give Nothing.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.LeaveReason
                End If
            End Get
        End Property
        ''' <summary>
        ''' The caption falls back to "Leave Reason" under the language key "LeaveReason".
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveReason_Label As String
            Get
                Dim lang As String = ""
                If UserGetLabelDsc("ProgressedFrom_LeaveReason", lang) = False Then lang = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The View-mode rule tests Is Nothing, as for Subsidy, so any Guid value shows the item.
        ''' </summary>
        ReadOnly Property ProgressedFrom_LeaveReason_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_LeaveReason")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_LeaveReason Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "Tags"
        ''' <summary>
        ''' MaxLength 4000, the largest here. The tags come back as one string and are not split or
        ''' parsed in this getter.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
        Public ReadOnly Property ProgressedFrom_Tags As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(Tags Value)"
                Else
                    ' Returned unchanged. A tags string of only separators or spaces is non-empty
                    ' and so is shown in View mode.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.Tags
                End If
            End Get
        End Property
        ReadOnly Property ProgressedFrom_Tags_Label As String
            Get
                Dim lang As String = ""
                ' The caption falls back to "Tags" under the language key "Tags".
                If UserGetLabelDsc("ProgressedFrom_Tags", lang) = False Then lang = XperiosLanguage.GetLanguageString("Tags", "Tags")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' Hidden in View mode only when the tags string is Nothing or "".
        ''' </summary>
        ReadOnly Property ProgressedFrom_Tags_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_Tags")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_Tags = "" Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "OfferDate"
        ''' <summary>
        ''' Same nullable-date pattern as FinishDate and the leave request dates.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "OfferDate")>
        Public ReadOnly Property ProgressedFrom_OfferDate As Date?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                Else
                    ' Nothing when no lesson is linked or the column is null.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.OfferDate
                End If
            End Get
        End Property
        ''' <summary>
        ''' With no hook text, a non-Nothing date prints as two-digit day, UI-culture month
        ''' abbreviation and two-digit year, and Nothing prints as "".
        ''' </summary>
        ReadOnly Property ProgressedFrom_OfferDate_Formatted As String
            Get
                Dim lang As String = ""
                If UserGetFormattedValue("ProgressedFrom_OfferDate", lang) = False Then
                    If Me.ProgressedFrom_OfferDate IsNot Nothing Then lang = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_OfferDate)
                End If
                Return lang
            End Get
        End Property
        ReadOnly Property ProgressedFrom_OfferDate_Label As String
            Get
                Dim lang As String = ""
                ' The caption falls back to "Offer Date" under the language key "OfferDate".
                If UserGetLabelDsc("ProgressedFrom_OfferDate", lang) = False Then lang = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' In View mode the item shows only for a non-Nothing offer date. Hide or Show from the
        ''' hook overrides that.
        ''' </summary>
        ReadOnly Property ProgressedFrom_OfferDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_OfferDate")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_OfferDate Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ActivityPlanType"
        ''' <summary>
        ''' The attribute records MaxLength 1 for this code column. The getter does not enforce it,
        ''' so a longer string from the record just matches no case below.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
        Public ReadOnly Property ProgressedFrom_ActivityPlanType As String
            Get
                If Bootstrapper.IsDesignMode Then
                    ' "C" is one of the mapped codes, so design time shows "Classroom Lesson" as
                    ' the formatted value.
                    Return "C"
                Else
                    ' Whatever string the record holds flows unchanged into both the formatted
                    ' mapping and the visibility test.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.ActivityPlanType
                End If
            End Get
        End Property
        ''' <summary>
        ''' For example, with no hook, a code of "G" gives "Group Lesson", "X" gives "", and Nothing
        ''' returns "" straight from the Case Nothing branch.
        ''' </summary>
        ReadOnly Property ProgressedFrom_ActivityPlanType_Formatted As String
            Get
                Dim lang As String = ""
                If UserGetFormattedValue("ProgressedFrom_ActivityPlanType", lang) = False Then
                    ' The code is a single character (MaxLength 1). Each known code maps to fixed
                    ' display text.
                    Select Case Me.ProgressedFrom_ActivityPlanType
                        ' Select Case compares strings with VB "=", where Nothing equals "". A
                        ' null code and an empty code both return "" here without reaching the
                        ' cases below.
                        Case Nothing
                            Return ""
                        ' Select Case string matching follows Option Compare. Under the default
                        ' binary setting a lowercase "c" is not matched and falls to Case Else.
                        Case "C"
                            ' The display texts are fixed English strings. Unlike the labels, they
                            ' do not go through the language lookup.
                            lang = "Classroom Lesson"
                        Case "G"
                            lang = "Group Lesson"
                        Case "I"
                            lang = "Individual Lesson"
                        Case "S"
                            lang = "Shared Lesson"
                        Case "U"
                            ' "U" is its own known code with display text "Undefined". It is
                            ' handled separately from codes that match no case, which give "".
                            lang = "Undefined"
                        ' An unlisted code yields an empty display value, not the raw code.
                        Case Else
                            lang = ""
                    End Select
                End If
                ' Reached only when the hook returned True with its own text, or after a
                ' non-Nothing code was mapped. The Case Nothing branch returns earlier.
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The caption falls back to "Activity Plan Type" under the language key
        ''' "ActivityPlanType".
        ''' </summary>
        ReadOnly Property ProgressedFrom_ActivityPlanType_Label As String
            Get
                Dim lang As String = ""
                If UserGetLabelDsc("ProgressedFrom_ActivityPlanType", lang) = False Then lang = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' The View-mode test uses the raw code, not the formatted text. An unmapped code such as
        ''' "X" is shown even though its formatted text is "".
        ''' </summary>
        ReadOnly Property ProgressedFrom_ActivityPlanType_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                ' A null code and an empty code both hide the type in View mode,
                                ' matching the "" the formatted property gives them.
                                If Me.ProgressedFrom_ActivityPlanType = "" Then Return False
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
    ''' Unlike the field-level rules, this option and the four below show under Notspecified in
    ''' every view mode. They do not depend on the current plan type value.
    ''' </summary>
    ReadOnly Property ProgressedFrom_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            ' Each option's hook key is the field key plus the option name, so user code can hide
            ' one option without affecting the others or the field itself.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_ClassroomLesson")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is not consulted, so under Notspecified the option shows in View
                    ' mode too.
                    Return True
                ' As with the field-level properties, a hook result outside Hide, Show and
                ' Notspecified hides the option.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the ClassroomLesson option, keyed by
    ''' "ProgressedFrom_ActivityPlanType_GroupLesson". It corresponds to code "G" in the formatted
    ''' mapping.
    ''' </summary>
    ReadOnly Property ProgressedFrom_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_GroupLesson")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by "ProgressedFrom_ActivityPlanType_IndividualLesson". It corresponds to
    ''' code "I".
    ''' </summary>
    ReadOnly Property ProgressedFrom_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_IndividualLesson")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by "ProgressedFrom_ActivityPlanType_SharedLesson". It corresponds to code
    ''' "S".
    ''' </summary>
    ReadOnly Property ProgressedFrom_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_SharedLesson")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule, keyed by "ProgressedFrom_ActivityPlanType_Undefined". It corresponds to the
    ''' explicit code "U", not to unmatched codes.
    ''' </summary>
    ReadOnly Property ProgressedFrom_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_Undefined")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "ChangeRequestDate"
        ''' <summary>
        ''' Same nullable-date pattern as the other dates. The design sample keeps it visible and
        ''' formatted in the designer.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
        Public ReadOnly Property ProgressedFrom_ChangeRequestDate As Date?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return CDate("01-Jan-2000")
                Else
                    ' A missing link and a null column both give Nothing, which yields "" from the
                    ' formatted property and hides the item in View mode.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.ChangeRequestDate
                End If
            End Get
        End Property
        ReadOnly Property ProgressedFrom_ChangeRequestDate_Formatted As String
            Get
                Dim lang As String = ""
                If UserGetFormattedValue("ProgressedFrom_ChangeRequestDate", lang) = False Then
                    ' Uses the same dd-MMM-yy pattern in CurrentUICulture as every other date
                    ' here, so changing one date's format needs the same edit in each.
                    If Me.ProgressedFrom_ChangeRequestDate IsNot Nothing Then lang = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.ProgressedFrom_ChangeRequestDate)
                End If
                Return lang
            End Get
        End Property
        ReadOnly Property ProgressedFrom_ChangeRequestDate_Label As String
            Get
                Dim lang As String = ""
                ' The caption falls back to "Change Request Date" under the language key
                ' "ChangeRequestDate".
                If UserGetLabelDsc("ProgressedFrom_ChangeRequestDate", lang) = False Then lang = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
                Return lang
            End Get
        End Property
        ''' <summary>
        ''' In View mode the item shows only when the date is not Nothing. Other modes show it
        ''' regardless.
        ''' </summary>
        ReadOnly Property ProgressedFrom_ChangeRequestDate_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ProgressedFrom_ChangeRequestDate")
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Select Case Me.ViewMode
                            Case Core.TortenixCoreEnums.ViewModeEnum.View
                                If Me.ProgressedFrom_ChangeRequestDate Is Nothing Then Return False
                                Return True
                            Case Else
                                Return True
                        End Select
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ChangeRequestInfo"
        ''' <summary>
        ''' MaxLength 1000 free text, read the same way as the other string items.
        ''' </summary>
        <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
        Public ReadOnly Property ProgressedFrom_ChangeRequestInfo As String
            Get
                If Bootstrapper.IsDesignMode Then
                    ' The design-time sample is a non-empty placeholder string built from the
                    ' column name.
                    Return "(ChangeRequestInfo Value)"
                Else
                    ' Returns Nothing when no lesson is linked. The text is otherwise passed
                    ' through without trimming or length checks.
                    Return Me.ProgressedFrom_TuitionApplicantLK?.ChangeRequestInfo
                End If
            End Get
        End Property
#End Region
#End Region

End Class
