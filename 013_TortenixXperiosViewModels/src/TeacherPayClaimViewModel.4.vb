' Exposes the activity plan year record linked to a teacher pay claim as read-only view-model
' properties. Every value getter reads it through ActivityPlanYear_ActivityPlanYearLK with null
' propagation, so a missing record gives Nothing, or 0 for integers. Fields usually come as a
' group: the raw value, an optional _Formatted string, a _Label caption and a _Visible flag. Coded
' fields also get one _Visible flag per allowed code. Label, formatting and visibility getters
' first ask the customisation hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, keyed by the property name, and use the built-in fallback only when the
' hook returns False or Notspecified.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports System.Threading
Imports Tortenix.Xperios.DataProxy
Imports SkiaSharp
Imports Tortenix.Xperios.Core

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Caption for the discount field. A user-defined label wins; otherwise the language table
    ''' supplies it, with the English text as the default when no translation exists.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Discount_Label As String
        Get
            ' Starts empty so the fallback path is taken unchanged if the hook declines. The
            ' hook's Boolean return, not this string, decides which path runs.
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Discount", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in two layers. An explicit Hide or Show from the customisation hook is
    ''' final. Notspecified falls through to the data-driven default, and any other enum value hides
    ''' the field.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Discount_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Discount")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' In list mode a zero discount is hidden so empty columns do not clutter rows. In
                ' any other view mode the field stays visible even at zero, so it can still be
                ' seen and compared.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Discount = 0 Then Return False
                    Return True
                ' Any enum value beyond the three handled ones hides the field, so new visibility
                ' states default to hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character code column; the known codes are N, P and V, as mapped in the _Formatted
    ''' getter below.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "DiscountType", MaxLength:=1)>
    Public Overloads ReadOnly Property ActivityPlanYear_DiscountType() As String

        Get
            ' In design mode a fixed sample code is returned without touching the lookup, so
            ' designers can render the field with no data loaded.
            If Bootstrapper.IsDesignMode Then Return "N"
            ' Null propagation returns Nothing when no plan year record is linked; callers must
            ' handle Nothing rather than an empty string.
            Return ActivityPlanYear_ActivityPlanYearLK?.DiscountType
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter discount code into display text. A user-supplied formatter takes
    ''' priority over the built-in mapping.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_DiscountType_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_DiscountType", Result) Then Return Result
            ' Explicit Nothing check: without it, Nothing would go into the Select Case below.
            ' Returning an empty string keeps the display blank when there is no linked record.
            If ActivityPlanYear_DiscountType Is Nothing Then
                Return ""
            End If
            ' Codes are matched exactly and case-sensitively. For example, "P" gives "Percentage
            ' Discount", but "p" or any unlisted letter falls through to the empty string below.
            Select Case ActivityPlanYear_DiscountType
                Case "N"
                    Return "None"
                Case "P"
                    Return "Percentage Discount"
                Case "V"
                    Return "Value Discount"
            End Select
            ' Unknown codes show as blank instead of echoing the raw letter.
            Return ""
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlanYear_DiscountType_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_DiscountType", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("DiscountType", "Discount Type")
        End Get
    End Property

    ''' <summary>
    ''' Same Hide/Show/Notspecified resolution as the discount flag, but the list-mode emptiness
    ''' test is on the code string.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_DiscountType_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_DiscountType")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, comparing a string to "" with = is also True when the
                    ' string is Nothing. A missing lookup record therefore hides the field in list
                    ' mode just as an empty code does.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_DiscountType = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option flag for the None choice. Unlike the field-level flags, Notspecified always shows
    ''' the option, because an option has no value of its own to test for emptiness.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_DiscountType_None_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_DiscountType_None")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No view-mode or data check here: only an explicit Hide from the hook removes
                    ' this option.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option flag for the percentage choice. The key passed to the hook is the field key plus
    ''' the option suffix, so customisation code can target each option separately.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_DiscountType_PercentageDiscount_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_DiscountType_PercentageDiscount")
            Select Case Result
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
    ''' Per-option flag for the value choice. It follows the same resolution as the other option
    ''' flags: hook Hide or Show is final, Notspecified shows, and anything else hides.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_DiscountType_ValueDiscount_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_DiscountType_ValueDiscount")
            Select Case Result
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
    ''' Single-character status code with four known values, C, D, P and S, mapped to text by the
    ''' _Formatted getter.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Status", MaxLength:=1)>
    Public Overloads ReadOnly Property ActivityPlanYear_Status() As String

        Get
            ' The design-mode sample is the confirmed code, so a designer preview shows the
            ' "Confirmed" text path.
            If Bootstrapper.IsDesignMode Then Return "C"
            ' Nothing when no plan year record is linked; the formatter and visibility getters
            ' both handle that case.
            Return ActivityPlanYear_ActivityPlanYearLK?.Status
        End Get
    End Property

    ''' <summary>
    ''' Display text for the status code. The customisation hook is asked first, then the fixed
    ''' four-way mapping.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Status_Formatted As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Status", Result) Then Return Result
            If ActivityPlanYear_Status Is Nothing Then
                Return ""
            End If
            ' Exact, case-sensitive matching. For example, "S" maps to "ScheduleRequired", which
            ' is returned as a single unspaced word, unlike the spaced discount texts.
            Select Case ActivityPlanYear_Status
                Case "C"
                    Return "Confirmed"
                Case "D"
                    Return "Draft"
                Case "P"
                    Return "Pending"
                Case "S"
                    Return "ScheduleRequired"
            End Select
            ' Any code outside the four mapped ones displays as blank.
            Return ""
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlanYear_Status_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Status", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

    ''' <summary>
    ''' Field-level status visibility. In list mode an empty or missing status hides the column
    ''' entry; elsewhere it shows unless the hook says Hide.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Status_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Status")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing = "" is True in Visual Basic, so this also covers a plan year lookup
                    ' that is not set.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Status = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Option flag for the confirmed status. It is shown unless the hook returns Hide or an
    ''' unhandled enum value.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Status_Confirmed_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Status_Confirmed")
            Select Case Result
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
    ''' Option flag for the draft status. Notspecified always shows it, with no dependence on the
    ''' current status or view mode.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Status_Draft_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Status_Draft")
            Select Case Result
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
    ''' Option flag for the pending status. It follows the same resolution as the other status
    ''' options.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Status_Pending_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Status_Pending")
            Select Case Result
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
    ''' Option flag for the schedule-required status. The hook key ends in ScheduleRequired to match
    ''' the option name used by the formatter.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Status_ScheduleRequired_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Status_ScheduleRequired")
            Select Case Result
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
    ''' Nullable date, so "no confirmation date" is distinct from any real date.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ConfirmedDate")>
    Public Overloads ReadOnly Property ActivityPlanYear_ConfirmedDate() As DateTime?

        Get
            ' The design-mode sample date is parsed from a fixed text, giving the date formatter
            ' something to show in previews.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when either the lookup is missing or the record's own date is unset; callers
            ' cannot tell the two apart.
            Return ActivityPlanYear_ActivityPlanYearLK?.ConfirmedDate
        End Get
    End Property

    ''' <summary>
    ''' Formats the confirmation date for display, unless the customisation hook supplies its own
    ''' text.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_ConfirmedDate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_ConfirmedDate", Result) Then Return Result
            ' An unset date must return early. Otherwise the nullable would be formatted as an
            ' empty argument rather than producing a deliberate blank.
            If ActivityPlanYear_ConfirmedDate.HasValue = False Then
                Return ""
            End If
            ' Short format: a two-digit day, the month abbreviation and a two-digit year, with the
            ' month name taken from the current UI culture. The same date therefore reads
            ' differently in different languages.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_ConfirmedDate)
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlanYear_ConfirmedDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_ConfirmedDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("ConfirmedDate", "Confirmed Date")
        End Get
    End Property

    ''' <summary>
    ''' Confirmation-date visibility. The list-mode emptiness test uses HasValue, since a date has
    ''' no zero or empty-string form.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_ConfirmedDate_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_ConfirmedDate")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only list mode hides an unset date; detail or edit modes still show the
                    ' empty field.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_ConfirmedDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer quantity; it has no _Formatted getter, so its raw value is what gets displayed.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Quantity")>
    Public Overloads ReadOnly Property ActivityPlanYear_Quantity() As Integer

        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The nullable result of ?.Quantity is collapsed to 0. A missing lookup and a stored
            ' quantity of 0 become indistinguishable to every caller.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Quantity, 0)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the quantity field, with user override first and a language-table fallback.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Quantity_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Quantity", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Quantity", "Quantity")
        End Get
    End Property

    ''' <summary>
    ''' Quantity visibility, with zero treated as empty for the list-mode default.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Quantity_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Quantity")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Because a missing lookup also yields 0, list mode hides the quantity both
                    ' when no record is linked and when the stored quantity is genuinely zero.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Quantity = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the first term. Terms 1 to 6 each have an identical group of value, formatted,
    ''' label and visibility members.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1StartDate")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term1StartDate() As DateTime?

        Get
            ' Design mode returns the fixed sample date for every term start, so previews show all
            ' six terms with the same date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing if the lookup is missing or this term has no start date.
            Return ActivityPlanYear_ActivityPlanYearLK?.Term1StartDate
        End Get
    End Property

    ''' <summary>
    ''' Display text for the term 1 start. The hook override comes first, then a blank for an unset
    ''' date, then the culture-aware short date.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term1StartDate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term1StartDate", Result) Then Return Result
            If ActivityPlanYear_Term1StartDate.HasValue = False Then
                Return ""
            End If
            ' CurrentUICulture is read at call time, so the output follows the thread's language
            ' at the moment of binding, not at construction.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term1StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 1 start. The language key omits the ActivityPlanYear prefix, so
    ''' identically named fields elsewhere share one translation.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term1StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term1StartDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term1StartDate", "Term 1 Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Term 1 start visibility. An explicit hook result wins; otherwise an unset date is hidden
    ''' only in list mode.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term1StartDate_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term1StartDate")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The HasValue test also catches a missing lookup, because the value getter
                    ' propagates Nothing.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term1StartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the second term, read the same way as term 1.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2StartDate")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term2StartDate() As DateTime?

        Get
            ' Same fixed sample date as the other terms while in design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term2StartDate
        End Get
    End Property

    ''' <summary>
    ''' Term 2 start display. The hook override comes first, and an unset date gives a blank string.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term2StartDate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term2StartDate", Result) Then Return Result
            If ActivityPlanYear_Term2StartDate.HasValue = False Then
                Return ""
            End If
            ' Uses the same short format and UI culture as the other date fields, so all term
            ' dates line up visually in a list.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term2StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 2 start, user label first, then the language table.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term2StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term2StartDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term2StartDate", "Term 2 Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Term 2 start visibility: hook result first, then list mode hides an unset date.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term2StartDate_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term2StartDate")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term2StartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the third term; Nothing when unset or when no plan year record is linked.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3StartDate")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term3StartDate() As DateTime?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term3StartDate
        End Get
    End Property

    ''' <summary>
    ''' Term 3 start display, with the same override-then-format sequence as the earlier term dates.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term3StartDate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term3StartDate", Result) Then Return Result
            If ActivityPlanYear_Term3StartDate.HasValue = False Then
                Return ""
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term3StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 3 start.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term3StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term3StartDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term3StartDate", "Term 3 Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Term 3 start visibility, resolved the same way as the other term dates.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term3StartDate_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term3StartDate")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term3StartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the fourth term.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4StartDate")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term4StartDate() As DateTime?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term4StartDate
        End Get
    End Property

    ''' <summary>
    ''' Term 4 start display. A blank is returned when unset so the cell renders empty rather than
    ''' failing on a missing value.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term4StartDate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term4StartDate", Result) Then Return Result
            If ActivityPlanYear_Term4StartDate.HasValue = False Then
                Return ""
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term4StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 4 start, with a user override before the language-table lookup.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term4StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term4StartDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term4StartDate", "Term 4 Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Term 4 start visibility. Show from the hook forces it on even in list mode with no date set.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term4StartDate_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term4StartDate")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term4StartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the fifth term.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term5StartDate")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term5StartDate() As DateTime?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term5StartDate
        End Get
    End Property

    ''' <summary>
    ''' Term 5 start display, with a user formatter first and the built-in short date otherwise.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term5StartDate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term5StartDate", Result) Then Return Result
            If ActivityPlanYear_Term5StartDate.HasValue = False Then
                Return ""
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term5StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 5 start.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term5StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term5StartDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term5StartDate", "Term 5 Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Term 5 start visibility. Hide from the hook removes it in every view mode, whether or not a
    ''' date is set.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term5StartDate_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term5StartDate")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term5StartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Start date of the sixth and last term in this group.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term6StartDate")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term6StartDate() As DateTime?

        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return ActivityPlanYear_ActivityPlanYearLK?.Term6StartDate
        End Get
    End Property

    ''' <summary>
    ''' Term 6 start display, formatted identically to the other five terms.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term6StartDate_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("ActivityPlanYear_Term6StartDate", Result) Then Return Result
            If ActivityPlanYear_Term6StartDate.HasValue = False Then
                Return ""
            End If
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlanYear_Term6StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 6 start.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term6StartDate_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term6StartDate", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term6StartDate", "Term 6 Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Term 6 start visibility, resolved the same way as the other term dates.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term6StartDate_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term6StartDate")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term6StartDate.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Session count for term 1. Integer counts use 0 as the empty value, like Quantity.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term1Sessions")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term1Sessions() As Integer

        Get
            ' The design-mode sample of 1 is non-zero, so the list-mode hiding rule does not hide
            ' the field in previews.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup collapses to 0 here, so callers see no sessions rather than an
            ' error.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term1Sessions, 0)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 1 session count, user label first.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term1Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term1Sessions", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term1Sessions", "Term 1 Sessions")
        End Get
    End Property

    ''' <summary>
    ''' Term 1 sessions visibility: hook result first, then zero sessions are hidden in list mode
    ''' only.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term1Sessions_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term1Sessions")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A count of 0 and an unlinked plan year both hide the field in list mode,
                    ' since the value getter maps both to 0.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term1Sessions = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Session count for term 2, read and defaulted the same way as term 1.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Sessions")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term2Sessions() As Integer

        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Falls back to 0 when the plan year record is not linked.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term2Sessions, 0)
        End Get
    End Property

    Public Overloads ReadOnly Property ActivityPlanYear_Term2Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term2Sessions", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
        End Get
    End Property

    ''' <summary>
    ''' Term 2 sessions visibility, with zero treated as empty in list mode.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term2Sessions_Visible As Boolean
        Get
            Dim Result As TortenixCoreEnums.CheckVisibilityEnum = Me.UserCodeCheckVisibility("ActivityPlanYear_Term2Sessions")
            Select Case Result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As for term 1, a genuine zero and a missing record cannot be told apart
                    ' here.
                    If Me.ViewMode = TortenixEnums.ViewModeEnum.List AndAlso Me.ActivityPlanYear_Term2Sessions = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Session count for term 3. Its label is defined in this file but no visibility getter is.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Sessions")>
    Public Overloads ReadOnly Property ActivityPlanYear_Term3Sessions() As Integer

        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' 0 when no plan year record is linked.
            Return If(ActivityPlanYear_ActivityPlanYearLK?.Term3Sessions, 0)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the term 3 session count. The returned text comes from the customisation hook
    ''' when it returns True, otherwise from the language table.
    ''' </summary>
    Public Overloads ReadOnly Property ActivityPlanYear_Term3Sessions_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ActivityPlanYear_Term3Sessions", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
        End Get
    End Property

End Class
