' Read-only display properties for the group member linked to a remission evidence record. Each
' field value is read from GroupMemberID_GroupMemberLK on every access, and nothing is stored
' here. Each value has companion properties: a _Label that prefers UserGetLabelDsc and otherwise
' uses XperiosLanguage, a _Visible that prefers UserCodeCheckVisibility and otherwise applies a
' view-mode rule, and, for the decimal and date fields, a _Formatted that prefers
' UserGetFormattedValue. A _Visible or _Formatted getter calls its value getter again, so it
' always reflects the current lookup and ViewMode.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Threading

Imports Tortenix.Xperios.Core
Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Getter and Setter Properties for [GroupMemberID]"

    ''' <summary>
    ''' Resolves visibility in three steps: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins; Notspecified falls through to the view-mode rule; any other enum value hides the
    ''' field. The value itself, GroupMemberID_Remission, is tested only with HasValue here, so it
    ''' must stay a nullable type for this getter to compile.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Visible() As Boolean
        Get
            ' The key passed is the property-name prefix for this field. Each getter in this
            ' region uses its own key in the same way, so renaming a property without renaming its
            ' key string separates the two.
            Select Case UserCodeCheckVisibility("GroupMemberID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode depends on the data. For example, in View mode a Remission of
                    ' Nothing hides the field, and any value, including zero, shows it.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Remission.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Any ViewMode other than View shows the field whether or not it has a
                        ' value.
                        Return True
                    End If
                ' Covers enum values other than Hide, Show and Notspecified, so a newly added
                ' member hides the field until it is handled above.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblGroupMember, column DiscountDsc and a maximum length of 255.
    ''' The String properties below use the same attribute shape, with 4000 for the longer text
    ''' columns.
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_DiscountDsc() As String
        Get
            ' In design mode, a fixed sample string is returned before the lookup is touched, so
            ' the designer never evaluates GroupMemberID_GroupMemberLK.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' When the lookup is Nothing, the null-conditional operator yields Nothing instead of
            ' throwing, so callers must accept a Nothing string.
            Return GroupMemberID_GroupMemberLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' Labels are resolved on every read. A True result from UserGetLabelDsc means its text is
    ''' used, and False falls back to the language lookup, whose second argument is the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Label() As String
        Get
            Dim str As String = ""
            ' When this call returns True, whatever str then holds is returned unchanged,
            ' including an empty string.
            If Not UserGetLabelDsc("GroupMemberID_DiscountDsc", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            ' Always non-Nothing unless UserGetLabelDsc or GetLanguageString supplies Nothing.
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same decision order as the Remission rule, but emptiness is a string comparison instead of
    ''' HasValue.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_DiscountDsc = "" Then
                            ' VB string equality treats Nothing as equal to "", so this branch
                            ' hides the field both for an empty description and for a missing
                            ' lookup, where the value getter returned Nothing.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside View mode, the description field shows even when empty or when
                        ' no group member is linked.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the nullable fields, this returns a plain Decimal, so "no lookup" and "discount of
    ''' zero" cannot be told apart by callers.
    ''' </summary>
    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property GroupMemberID_Discount() As Decimal
        Get
            ' The design-mode sample is 1 instead of 0, so the designer's View-mode rule would
            ' show the field.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local so the null test and the field read use the
            ' same object.
            Dim lk As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            ' A missing lookup gives 0, not an exception.
            If lk Is Nothing Then Return 0
            Return lk.Discount
        End Get
    End Property

    ''' <summary>
    ''' The formatted text is built on each read. UserGetFormattedValue gets the first chance, and
    ''' otherwise a currency string is produced.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Formatted() As String
        Get
            Dim str As String = ""
            ' A True result means str is returned as set by that call, and the currency format
            ' below is skipped.
            If Not UserGetFormattedValue("GroupMemberID_Discount", str) Then
                ' String.Format without a provider uses the thread's CurrentCulture, unlike the
                ' date fields below, which pass CurrentUICulture. For example, a discount of 12.5
                ' under en-US becomes "$12.50", and a missing lookup formats 0 as "$0.00".
                str = String.Format("{0:c}", GroupMemberID_Discount)
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same label fallback as the other fields, with "Discount" as both the key and the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Discount", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the decimal discount compares against zero instead of testing for a missing
    ''' value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Discount = 0 Then
                            ' In View mode, both a real zero discount and a missing lookup land
                            ' here, because the value getter returns 0 for both.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In other view modes, the discount shows even when it is 0.
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Text column with a maximum length of 255, read through the lookup like DiscountDsc.
    ''' </summary>
    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Narrative() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' Nothing when no group member lookup is available.
            Return GroupMemberID_GroupMemberLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' The default text passed to the language lookup is "Narrative".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Narrative", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same visibility rule as DiscountDsc: in View mode an empty or Nothing narrative hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Narrative = "" Then
                            ' Reached for "" and for Nothing alike, because of VB string equality.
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
    ''' Longer text column with a maximum length of 4000. Nothing here truncates or checks the
    ''' length, because the property is read-only.
    ''' </summary>
    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Experience() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Experience Value)"
            ' Passes through the lookup's value, or Nothing when the lookup is absent.
            Return GroupMemberID_GroupMemberLK?.Experience
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Experience_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Experience", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' In View mode, visibility depends on the Experience text being non-empty.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Experience_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Experience = "" Then
                            ' Hidden in View mode when the text is "" or Nothing.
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
    ''' Text column with a maximum length of 4000, exposed read-only from the lookup.
    ''' </summary>
    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Reason() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            ' Nothing when there is no lookup.
            Return GroupMemberID_GroupMemberLK?.Reason
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Reason_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Reason", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same string-emptiness rule as the other text fields.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Reason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Reason = "" Then
                            ' A missing lookup also hides the field here in View mode.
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
    ''' A nullable date, so "not set" and "no lookup" both surface as Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent() As Date?
        Get
            ' A fixed sample date for the designer, returned without touching the lookup.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The null-conditional operator keeps the result as Date? with no value when the
            ' lookup is Nothing.
            Return GroupMemberID_GroupMemberLK?.InviteAuditionSent
        End Get
    End Property

    ''' <summary>
    ''' The formatted date is an empty string when there is no value, unless UserGetFormattedValue
    ''' supplies text first.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("GroupMemberID_InviteAuditionSent", str) Then
                ' Without this check, String.Format would receive a null Date? and would not
                ' produce a date string. The check makes the empty-string result explicit.
                If GroupMemberID_InviteAuditionSent.HasValue Then
                    ' The pattern gives a two-digit day, the month abbreviation from the UI
                    ' culture, and a two-digit year joined by hyphens. The month name follows
                    ' CurrentUICulture rather than CurrentCulture.
                    str = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_InviteAuditionSent)
                End If
            End If

            ' str is still "" when neither the override nor a value applied.
            Return str
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InviteAuditionSent", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' For the nullable date, View mode hides the field when HasValue is False, whether the date
    ''' was never set or the lookup is missing.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_InviteAuditionSent.HasValue = False Then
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
    ''' A nullable Guid read from the lookup. No formatted text is built for it here.
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant() As Guid?
        Get
            ' The design-mode branch returns a parsed constant Guid instead of reading the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields a Guid? with no value when the lookup is Nothing.
            Return GroupMemberID_GroupMemberLK?.InviteAuditionApplicant
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_InviteAuditionApplicant", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' In View mode, visibility follows HasValue on the applicant id.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_InviteAuditionApplicant.HasValue = False Then
                            ' Hidden in View mode for both an unset id and a missing lookup.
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
    ''' A nullable date from the lookup, handled like InviteAuditionSent.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate() As Date?
        Get
            ' A fixed sample date in design mode.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value when the lookup is absent.
            Return GroupMemberID_GroupMemberLK?.AuditionApprovedDate
        End Get
    End Property

    ''' <summary>
    ''' Returns "" for a missing date. Otherwise it uses the same dd-MMM-yy pattern under the UI
    ''' culture.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("GroupMemberID_AuditionApprovedDate", str) Then
                ' This guard keeps an absent date as an empty string instead of passing Nothing to
                ' String.Format.
                If GroupMemberID_AuditionApprovedDate.HasValue Then
                    ' The format is applied to the Date? argument, which carries a value at this
                    ' point.
                    str = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_AuditionApprovedDate)
                End If
            End If

            Return str
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AuditionApprovedDate", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' A date-based View-mode rule: shown only when the date has a value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_AuditionApprovedDate.HasValue = False Then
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
    ''' Tags are a single text column of up to 4000 characters, exposed as one string without
    ''' splitting.
    ''' </summary>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Nothing when the lookup is absent.
            Return GroupMemberID_GroupMemberLK?.Tags
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Tags_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Tags", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' In View mode, the tags field hides when the string is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Tags = "" Then
                            ' The Nothing case arrives here through VB's treatment of Nothing as
                            ' "".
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
    ''' A nullable Guid id taken directly from the lookup, with no formatting or label text beyond
    ''' the caption.
    ''' </summary>
    <VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property GroupMemberID_AcademicYear() As Guid?
        Get
            ' The design-mode value is a parsed constant, not a read from the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A Guid? without a value when there is no lookup.
            Return GroupMemberID_GroupMemberLK?.AcademicYear
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AcademicYear_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_AcademicYear", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' In View mode, visibility follows HasValue, like the other nullable ids.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_AcademicYear.HasValue = False Then
                            ' Hidden in View mode when no academic year id is present.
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
    ''' A nullable offer date, formatted and shown by the same rules as the other dates.
    ''' </summary>
    <VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property GroupMemberID_OfferDate() As Date?
        Get
            ' A design-mode sample date.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' No value when the lookup is Nothing.
            Return GroupMemberID_GroupMemberLK?.OfferDate
        End Get
    End Property

    ''' <summary>
    ''' The override comes first. Otherwise an absent date gives "" and a present one gives the
    ''' dd-MMM-yy text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("GroupMemberID_OfferDate", str) Then
                If GroupMemberID_OfferDate.HasValue Then
                    ' Uses CurrentUICulture, so the month abbreviation follows the UI language.
                    str = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_OfferDate)
                End If
            End If

            Return str
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_OfferDate_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_OfferDate", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' In View mode, the offer date is shown only when it has a value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_OfferDate.HasValue = False Then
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
    ''' The six Term invoice line ids that follow share one shape: a nullable Guid from the lookup,
    ''' a label whose default text reads "Term N Invoice Line ID", and HasValue-based View-mode
    ''' visibility.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A Guid? with no value when the lookup is absent.
            Return GroupMemberID_GroupMemberLK?.Term1InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term1InvoiceLineID", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Uses the key "GroupMemberID_Term1InvoiceLineID". In View mode, an unset id hides the field.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Term1InvoiceLineID.HasValue = False Then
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
    ''' Second term invoice line id, same pattern as Term1.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No value when there is no lookup.
            Return GroupMemberID_GroupMemberLK?.Term2InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term2InvoiceLineID", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' In View mode, visible only when the Term2 id is present.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Term2InvoiceLineID.HasValue = False Then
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
    ''' Third term invoice line id, nullable like the others.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup gives a Guid? without a value.
            Return GroupMemberID_GroupMemberLK?.Term3InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term3InvoiceLineID", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' View-mode visibility follows HasValue on the Term3 id.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Term3InvoiceLineID.HasValue = False Then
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
    ''' Fourth term invoice line id.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Passes through the lookup's nullable id.
            Return GroupMemberID_GroupMemberLK?.Term4InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term4InvoiceLineID", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Hidden in View mode when the Term4 id is unset.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Term4InvoiceLineID.HasValue = False Then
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
    ''' Fifth term invoice line id.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term5InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No value when the lookup is absent.
            Return GroupMemberID_GroupMemberLK?.Term5InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term5InvoiceLineID", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Uses its own key, "GroupMemberID_Term5InvoiceLineID", for the user-code override.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Term5InvoiceLineID.HasValue = False Then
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
    ''' Sixth term invoice line id.
    ''' </summary>
    <VSEditor("tblGroupMember", "Term6InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No value when the lookup is Nothing.
            Return GroupMemberID_GroupMemberLK?.Term6InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Label() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Term6InvoiceLineID", str) Then
                'Fall back to the default value
                str = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            End If

            Return str
        End Get
    End Property

    ''' <summary>
    ''' Same three-step visibility rule as the other five term ids.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term6InvoiceLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term6InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        'NOTE: First visible if there is a value, else hidden.
                        If GroupMemberID_Term6InvoiceLineID.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' An unrecognised CheckVisibilityEnum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-nullable Guid, unlike the other ids here, so callers always receive a Guid and cannot
    ''' test HasValue.
    ''' </summary>
    <VSEditor("tblGroupMember", "VATCode")>
    Public ReadOnly Property GroupMemberID_VATCode() As Guid
        Get
            ' In design mode, a parsed constant is returned before the lookup is consulted.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The lookup is read once into a local so the null test and the read use the same
            ' instance.
            Dim lk As LKGroupMemberViewModel = GroupMemberID_GroupMemberLK
            ' A missing lookup maps to Guid.Empty instead of throwing. That result matches what
            ' the lookup might itself return, so callers cannot tell the two apart.
            If lk Is Nothing Then Return Guid.Empty
            Return lk.VATCode
        End Get
    End Property


#End Region

End Class
