' Exposes read-only display fields of the tuition applicant record returned by
' TuitionApplicant_TuitionApplicantLK. Each field is a value property paired with label and
' visibility companions, and amounts, dates and the plan type also get formatted-text companions.
' A value getter returns a fixed sample while Bootstrapper.IsDesignMode is set, and otherwise
' reads the linked record through a null-conditional access. Each companion first asks a user-code
' hook (UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility), keyed by NameOf the
' value property, and uses its built-in rule only when the hook declines or leaves visibility
' unspecified. Companions call their value getter again on every read, so nothing here is cached
' between bindings.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.LanguageHelper
Imports Tortenix.Xperios.Models

Public Partial Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Constraint - LKTuitionApplicantViewModel"


#Region "Model Calculated Value"

    ''' <summary>
    ''' The attribute ties this property to the tblTuitionApplicant table and its Bursary1Amt
    ''' column. The same pattern repeats for every value property below, and text columns add a
    ''' maximum length.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt As Decimal
        Get
            ' Returning 1D rather than zero here matters for visibility: the View-mode rule in
            ' TuitionApplicant_Bursary1Amt_Visible hides zero amounts, and a non-zero sample keeps
            ' the field shown while in design mode.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' The linked record is read again on every call. The formatted, label and
                ' visibility properties all go through this getter, so they reflect whatever
                ' record TuitionApplicant_TuitionApplicantLK returns at that moment.
                Return TuitionApplicant_TuitionApplicantLK?.Bursary1Amt
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency Bursary 1 Amt Format
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Formatted As String
        Get
            ' Result starts empty and is handed to the hook. When UserGetFormattedValue returns
            ' True, whatever Result then holds is returned unchanged and the currency fallback
            ' below is skipped.
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_Bursary1Amt), Result) = False Then
                ' The fallback uses the standard "c" currency format of the current culture. For
                ' example, 1234.5 becomes "£1,234.50" under en-GB or "$1,234.50" under en-US, and
                ' the design-mode 1D becomes "£1.00" under en-GB.
                Result = $"{TuitionApplicant_Bursary1Amt:c}"
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Bursary 1 Amt Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Label As String
        Get
            Dim dsc = ""
            ' The label hook is tried first under the value property's name. One override key
            ' therefore covers the label, the formatted text and the visibility of the same field.
            If UserGetLabelDsc(NameOf(TuitionApplicant_Bursary1Amt), dsc) = False Then
                ' Without an override, the text comes from the language lookup under key
                ' Bursary1Amt, with "Bursary 1 Amt" passed alongside as the fallback text.
                dsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Bursary 1 Amt Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Visible As Boolean
        Get
            ' Visibility resolves in a fixed order. An explicit Hide or Show from user code wins
            ' outright, only Notspecified reaches the built-in rule, and any other result hides
            ' the field.
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The built-in rule hides empty values only in View mode. In every other
                    ' ViewMode the field is returned as visible even when its value is empty.
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' Worked example in View mode: an amount of 0D hides the field and 250.00
                        ' shows it. A negative amount is not equal to zero, so it also shows.
                        If TuitionApplicant_Bursary1Amt = 0D Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value beyond the three handled ones falls here and hides
                ' the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bursary2 is a nullable Guid, not an amount. Its visibility therefore tests HasValue instead
    ''' of comparing with zero, and it has no formatted companion.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TuitionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode parses a fixed Guid literal. That gives the nullable a value, so
                ' TuitionApplicant_Bursary2_Visible stays true in View mode on a design surface.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When no linked record is loaded, the null-conditional access yields Nothing,
                ' which HasValue then reports as False.
                Return TuitionApplicant_TuitionApplicantLK?.Bursary2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Bursary 2 Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary2_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Bursary2), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Bursary 2 Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' In View mode a missing Guid hides the field. Any Guid that is present,
                        ' including the one produced in design mode, shows it.
                        If TuitionApplicant_Bursary2.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same non-zero design sample as Bursary1Amt keeps this amount visible in View
                ' mode while designing.
                Return 1D
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Bursary2Amt
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency Bursary 2 Amt Format
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_Bursary2Amt), Result) = False Then
                ' Each amount is formatted on its own. If Bursary1Amt is 0D and Bursary2Amt is
                ' 75.5, both formatted properties still produce text ("$0.00" and "$75.50" under
                ' en-US), but in View mode only the second field is visible.
                Result = $"{TuitionApplicant_Bursary2Amt:c}"
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Bursary 2 Amt Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Bursary2Amt), dsc) = False Then
                ' The key and the fallback text differ only by spacing. A language entry under
                ' Bursary2Amt replaces "Bursary 2 Amt" for every user of this label.
                dsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Bursary 2 Amt Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Bursary2Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' The amount test is independent of Bursary2. A bursary Guid can be
                        ' present while its amount is 0D, and in that case View mode shows
                        ' Bursary2 but hides Bursary2Amt.
                        If TuitionApplicant_Bursary2Amt = 0D Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Remission follows the Guid pattern of Bursary2: it has no formatted text, and emptiness is
    ''' judged only by HasValue.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TuitionApplicant_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing is returned both when the linked record is absent and when its Remission
                ' is unset; the visibility rule below treats the two cases the same.
                Return TuitionApplicant_TuitionApplicantLK?.Remission
            End If
        End Get
    End Property
    ''' <summary>
    ''' Remission Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Remission_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Remission), dsc) = False Then
                ' Key and fallback text are identical here, so an untranslated lookup still reads
                ' "Remission".
                dsc = XperiosLanguage.GetLanguageString("Remission", "Remission")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Remission Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Remission))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' Worked example in View mode: a Remission Guid present means visible, and
                        ' no Guid means hidden. In any other mode the field is visible either way.
                        If TuitionApplicant_Remission.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Subsidy uses the same nullable-Guid handling as Remission and Bursary2.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TuitionApplicant_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' No lookup from this Guid to a readable name happens here; the property returns
                ' the raw identifier from the linked record.
                Return TuitionApplicant_TuitionApplicantLK?.Subsidy
            End If
        End Get
    End Property
    ''' <summary>
    ''' Subsidy Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Subsidy_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Subsidy), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Subsidy Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Subsidy))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' Only the presence of a Guid is checked, so any Guid value at all keeps
                        ' the field visible in View mode.
                        If TuitionApplicant_Subsidy.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries a maxlength of 255 for this text column. The getter itself neither
    ''' trims nor checks length, so the linked record's text is returned as is.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", maxlength:=255)>
    Public ReadOnly Property TuitionApplicant_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-empty design sample keeps the text visible under the View-mode rule, which
                ' hides empty strings.
                Return "(DiscountDsc Value)"
            Else
                ' With no linked record this yields Nothing rather than an empty string; the
                ' comparison in the visibility rule treats both alike.
                Return TuitionApplicant_TuitionApplicantLK?.DiscountDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Discount Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_DiscountDsc), dsc) = False Then
                ' DiscountDsc and Discount both fall back to the label "Discount". Their keys
                ' differ, so a translation added for one does not change the other.
                dsc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Discount Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_DiscountDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' VB's = on strings treats Nothing as equal to "". Both a missing record
                        ' and an empty description therefore hide the field in View mode, while a
                        ' single space still shows it.
                        If TuitionApplicant_DiscountDsc = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the numeric discount, separate from the DiscountDsc text above. It follows the same
    ''' currency, label and zero-hides rules as the bursary amounts.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TuitionApplicant_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Discount
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency Discount Format
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Discount_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_Discount), Result) = False Then
                ' The currency fallback uses the current culture, so a discount of 10 reads
                ' "$10.00" under en-US and "£10.00" under en-GB unless the hook supplies its own
                ' text.
                Result = $"{TuitionApplicant_Discount:c}"
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Discount Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Discount_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Discount), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Discount", "Discount")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Discount Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Discount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' In View mode a 0D discount hides the field even if DiscountDsc has text.
                        ' Each of the two Discount fields decides its own visibility.
                        If TuitionApplicant_Discount = 0D Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Narrative is a 255-length text column and behaves like DiscountDsc: it has no formatted
    ''' companion, and an empty or missing value hides it in View mode.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", maxlength:=255)>
    Public ReadOnly Property TuitionApplicant_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Narrative
            End If
        End Get
    End Property
    ''' <summary>
    ''' Narrative Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Narrative_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Narrative), dsc) = False Then
                ' Without an override, the lookup key and the fallback text are both "Narrative".
                dsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Narrative Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Narrative))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' Whitespace-only narrative text is not equal to "", so it keeps the field
                        ' visible.
                        If TuitionApplicant_Narrative = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FinishDate is a nullable Date. Its formatted companion produces text only when a value
    ''' exists, and its visibility tests HasValue.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate converts the literal at run time, giving a fixed date with a value so the
                ' date fields stay visible and formatted in design mode.
                Return CDate("01-Jan-2000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.FinishDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Finish Date
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_FinishDate), Result) = False Then
                ' A missing date leaves Result empty, so the field shows no text rather than a
                ' default date.
                If TuitionApplicant_FinishDate.HasValue Then
                    ' Dates are formatted with CurrentUICulture, not the CurrentCulture used by
                    ' the currency fields, so month abbreviations follow the UI language. Under an
                    ' English UI culture the design-mode date renders as "01-Jan-00", with only
                    ' two year digits.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_FinishDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Finish Date label desc
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_FinishDate), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Finish Date Display Visible
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_FinishDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' In View mode only the presence of a date matters; any date, however old,
                        ' keeps the field visible.
                        If TuitionApplicant_FinishDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' All date properties share the same design sample, so their formatted texts look
                ' identical while designing.
                Return CDate("01-Jan-2000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Notification Date
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_LeaveRequestNotificationDate), Result) = False Then
                If TuitionApplicant_LeaveRequestNotificationDate.HasValue Then
                    ' The format is the same "dd-MMM-yy" pattern as FinishDate, so a maintainer
                    ' changing one date pattern must repeat the change in each formatted date
                    ' property.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestNotificationDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Notification Date label desc
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_LeaveRequestNotificationDate), dsc) = False Then
                ' The fallback label is the short "Notification" rather than the full field name,
                ' so this field's label differs noticeably from its key.
                dsc = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Notification Date Display Visible
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_LeaveRequestNotificationDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' The visibility rule depends on this date alone; LeaveRequestDate does
                        ' not affect whether this field is visible.
                        If TuitionApplicant_LeaveRequestNotificationDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional read returns Nothing for both an absent linked record and
                ' an unset date, and the formatted and visible companions treat both as no date.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Date
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_LeaveRequestDate), Result) = False Then
                If TuitionApplicant_LeaveRequestDate.HasValue Then
                    ' With no hook override and a date present, the text is two-digit day,
                    ' abbreviated month and two-digit year joined by hyphens, in the UI language.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Date label desc
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_LeaveRequestDate), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Date Display Visible
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_LeaveRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' In View mode a missing LeaveRequestDate hides the field; outside View
                        ' mode it is shown even when empty.
                        If TuitionApplicant_LeaveRequestDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VB named arguments are case-insensitive, so MaxLength here and maxlength on the earlier
    ''' attributes refer to the same attribute parameter; this column carries 1000.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                ' Long text is returned untouched; any wrapping or truncation for display is not
                ' done in this getter.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Info Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_LeaveRequestInfo), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Leave Request Info Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_LeaveRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' Nothing and "" are both treated as empty by VB's string comparison, so
                        ' in View mode the field hides when there is no linked record or no info
                        ' text.
                        If TuitionApplicant_LeaveRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LeaveReasonInfo is the free-text counterpart of the LeaveReason Guid further down, and each
    ''' has its own label and visibility.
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
    ''' Leave Reason Info Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_LeaveReasonInfo), dsc) = False Then
                ' Key "LeaveReasonInfo" is looked up with "Leave Reason Info" as the accompanying
                ' fallback text.
                dsc = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Leave Reason Info Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' This text field can be hidden in View mode while LeaveReason is shown,
                        ' since each tests only its own value.
                        If TuitionApplicant_LeaveReasonInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' LeaveReason is a nullable Guid like Bursary2, with no formatted text of its own.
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
    ''' Leave Reason Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveReason_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_LeaveReason), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Leave Reason Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' Presence of any Guid keeps the field visible in View mode; absence hides
                        ' it.
                        If TuitionApplicant_LeaveReason.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags is one text column with MaxLength 4000.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TuitionApplicant_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' The tags come back as a single string; nothing in this getter splits or
                ' normalises them.
                Return TuitionApplicant_TuitionApplicantLK?.Tags
            End If
        End Get
    End Property
    ''' <summary>
    ''' Tags Label Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Tags_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_Tags), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Tags", "Tags")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Tags Visibilty Form
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' An empty tag string hides the field in View mode, but a string holding
                        ' only separators is not equal to "" and stays visible.
                        If TuitionApplicant_Tags = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' OfferDate follows the same nullable-date pattern as FinishDate and the leave request dates.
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
    ''' Offer Date
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_OfferDate_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_OfferDate), Result) = False Then
                If TuitionApplicant_OfferDate.HasValue Then
                    ' CurrentUICulture is passed explicitly to String.Format, so the thread's
                    ' CurrentCulture does not affect this date text.
                    Result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_OfferDate)
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Offer Date label desc
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_OfferDate_Label As String
        Get
            Dim dsc = ""
            If UserGetLabelDsc(NameOf(TuitionApplicant_OfferDate), dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")

            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Offer Date Display Visible
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionApplicant_OfferDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ListModifyViewMode.View Then
                        ' In View mode the offer date field is hidden until a date exists; other
                        ' modes show it regardless.
                        If TuitionApplicant_OfferDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-character codes that the formatted companion translates
    ''' below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample "C" is one of the mapped codes, so the designer shows
                ' "Classroom Lesson" for the formatted text.
                Return "C"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanType
            End If
        End Get
    End Property
    ''' <summary>
    ''' Activity Plan Type Formatter
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Formatted As String
        Get
            Dim Result = ""
            If UserGetFormattedValue(NameOf(TuitionApplicant_ActivityPlanType), Result) = False Then
                ' Nothing produces empty text. An empty string is not Nothing, so it goes on to
                ' the Select, where Case Else also gives empty text.
                If TuitionApplicant_ActivityPlanType Is Nothing Then
                    Result = ""
                Else
                    ' Each recognised code returns its text directly from inside the Select,
                    ' skipping the final Return Result. These texts do not pass through
                    ' XperiosLanguage, so they stay in English whatever the UI language.
                    Select Case TuitionApplicant_ActivityPlanType
                        Case "C"
                            Return "Classroom Lesson"
                        Case "G"
                            Return "Group Lesson"
                        Case "I"
                            Return "Individual Lesson"
                        Case "S"
                            Return "Shared Lesson"
                        Case "U"
                            Return "Undefined"
                        ' Any other code, such as "X", yields empty text. Unless Option Compare
                        ' Text is in effect, a lowercase "c" also fails to match and gives empty
                        ' text.
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            ' This line is reached only when the hook supplied the text or the code was Nothing;
            ' every code that reaches the Select has already returned.
            Return Result
        End Get
    End Property

#End Region


#End Region

End Class
