' Exposes columns of the group member linked to this equipment order as read-only bindable
' properties, giving each column a raw value, a label and (for all but the last) a visibility
' flag, plus a formatted string for amounts and dates. Each raw getter returns a placeholder in
' design mode; otherwise it reads the record from GroupMemberID_GroupMemberLK and yields Nothing,
' or the type's default, when no record is linked. The formatted, label and visible getters first
' ask a user-code hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and use
' their own rule only when that hook declines. Visibility reads the raw value, so it follows the
' linked record and the view mode. Nothing is cached; every getter recomputes on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupEquipmentOrderViewModel

#Region "Field GroupMemberID_Bursary2Amt"
    ''' <summary>
    ''' Gets the Bursary 2 Amt
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2Amt")>
    Public ReadOnly Property GroupMemberID_Bursary2Amt As Decimal
        Get
            ' The designer check comes first so design surfaces get a sample value without
            ' touching the lookup; because the sample is non-zero, the Form-mode test in
            ' GroupMemberID_Bursary2Amt_Visible does not hide the field at design time.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup property is read once into a local, so the null test and the member
            ' access below both use the same object.
            Dim LK = Me.GroupMemberID_GroupMemberLK
            ' Nothing converted to Decimal is 0, so a missing group member reads as a zero amount
            ' here and cannot be told apart from a stored zero.
            If LK Is Nothing Then Return Nothing
            Return LK.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' Gets the Formatted Bursary 2 Amt
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Formatted As String
        Get
            Dim result As String = ""
            ' A True return means user code has put the text in result, and the built-in currency
            ' format is skipped.
            If UserGetFormattedValue("GroupMemberID_Bursary2Amt", result) Then Return result
            ' The c specifier uses the thread's current culture: 1234.5 under an English (US)
            ' culture gives $1,234.50. With no linked member, the value is 0 and shows as a zero
            ' amount rather than blank.
            Return String.Format("{0:c}", GroupMemberID_Bursary2Amt)
        End Get
    End Property


    ''' <summary>
    ''' Gets the Bursary 2 Amt label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Label As String
        Get
            Dim result As String = ""
            ' User code may replace the caption; otherwise the language table is looked up by
            ' column name, with the English caption passed as the default text.
            If UserGetLabelDsc("GroupMemberID_Bursary2Amt", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in order: an explicit Hide or Show from user code wins; Notspecified
    ''' hides an empty value only in Form view; any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2Amt_Visible As Boolean
        Get
            ' All three hooks for this field receive the same name string, so a user-code rule
            ' keyed on it can govern the formatted text, the caption and the visibility together.
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' Zero counts as empty, so in Form view the field is hidden both when the
                        ' bursary amount is zero and when no member is linked; every other view
                        ' mode shows it.
                        If Me.GroupMemberID_Bursary2Amt = 0 Then Return False
                    End If
                    Return True
                ' An enum value outside the three handled ones hides the field rather than showing
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Remission"
    ''' <summary>
    ''' Gets the Remission
    ''' </summary>
    <VSEditor("tblGroupMember", "Remission")>
    Public ReadOnly Property GroupMemberID_Remission As System.Nullable(Of System.Guid)
        Get
            ' The design-mode placeholder is a Nullable holding a value, so
            ' GroupMemberID_Remission_Visible does not treat it as empty.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            ' For a Nullable(Of Guid), Nothing means no value, and the matching Visible property
            ' treats that as empty.
            If LK Is Nothing Then Return Nothing
            Return LK.Remission
        End Get
    End Property

    ''' <summary>
    ''' Gets the Remission label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Label As String
        Get
            Dim result As String = ""
            ' A True return from the hook means result already holds the caption to show.
            If UserGetLabelDsc("GroupMemberID_Remission", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property

    ''' <summary>
    ''' Resolution order matches the amount fields, but emptiness here is a Nullable with no value
    ''' rather than a zero.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' Is Nothing on a Nullable is true only when HasValue is false, so in Form
                        ' view any stored Guid shows the field.
                        If Me.GroupMemberID_Remission Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_DiscountDsc"
    ''' <summary>
    ''' Gets the Discount
    ''' </summary>
    <VSEditor("tblGroupMember", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_DiscountDsc As String
        Get
            ' The placeholder text is non-empty, so the Form-mode check in
            ' GroupMemberID_DiscountDsc_Visible keeps the field visible at design time.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Dim LK = Me.GroupMemberID_GroupMemberLK
            ' Unlike the Decimal fields, a String getter returns a real Nothing when no member is
            ' linked.
            If LK Is Nothing Then Return Nothing
            Return LK.DiscountDsc
        End Get
    End Property


    ''' <summary>
    ''' Gets the Discount label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_DiscountDsc_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_DiscountDsc", result) Then Return result
            ' The fallback caption is Discount, the same default text used by the numeric
            ' GroupMemberID_Discount label. The language keys differ (DiscountDsc and Discount),
            ' so only the language table or user code can give the two fields distinct captions.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' VB's = treats Nothing and an empty string as equal, so this one test
                        ' hides the field in Form view both for a blank description and for a
                        ' missing member.
                        If Me.GroupMemberID_DiscountDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Discount"
    ''' <summary>
    ''' Gets the Discount
    ''' </summary>
    <VSEditor("tblGroupMember", "Discount")>
    Public ReadOnly Property GroupMemberID_Discount As Decimal
        Get
            ' The non-zero sample keeps the field visible at design time under the Form-mode zero
            ' test.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim LK = Me.GroupMemberID_GroupMemberLK
            ' As with the bursary amount, Nothing becomes 0 for Decimal, so a missing member reads
            ' as no discount.
            If LK Is Nothing Then Return Nothing
            Return LK.Discount
        End Get
    End Property

    ''' <summary>
    ''' Gets the Formatted Discount
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("GroupMemberID_Discount", result) Then Return result
            ' Negative amounts follow the current culture's negative currency pattern, so -5 may
            ' appear as ($5.00) or -$5.00 depending on the culture in use.
            Return String.Format("{0:c}", GroupMemberID_Discount)
        End Get
    End Property


    ''' <summary>
    ''' Gets the Discount label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Discount_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Discount", result) Then Return result
            ' The language key Discount differs from the DiscountDsc key even though the default
            ' captions match.
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' Only an exact zero is hidden in Form view; any positive or negative
                        ' discount shows.
                        If Me.GroupMemberID_Discount = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Narrative"
    ''' <summary>
    ''' Gets the Narrative
    ''' </summary>
    <VSEditor("tblGroupMember", "Narrative", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Narrative As String
        Get
            ' The placeholder is non-empty, so design-time visibility is not suppressed by the
            ' Form-mode blank test.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' Returned as stored; the MaxLength in the attribute is metadata and is not applied by
            ' this getter.
            Return LK.Narrative
        End Get
    End Property


    ''' <summary>
    ''' Gets the Narrative label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Narrative_Label As String
        Get
            Dim result As String = ""
            ' A user-code caption, when supplied, bypasses the language table entirely.
            If UserGetLabelDsc("GroupMemberID_Narrative", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' A narrative of spaces only is not equal to "", so it still shows in Form
                        ' view; only Nothing or a zero-length string hides it.
                        If Me.GroupMemberID_Narrative = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Experience"
    ''' <summary>
    ''' Gets the Experience
    ''' </summary>
    <VSEditor("tblGroupMember", "Experience", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Experience As String
        Get
            ' The sample text stands in for a column whose attribute allows up to 4000 characters.
            If Bootstrapper.IsDesignMode Then Return "(Experience Value)"
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' Nothing is returned when no member is linked, and the Visible check then treats that
            ' as blank.
            Return LK.Experience
        End Get
    End Property


    ''' <summary>
    ''' Gets the Experience label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Experience_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Experience", result) Then Return result
            ' The key and the default caption are the same word, so an absent language entry still
            ' shows a readable caption.
            Return XperiosLanguage.GetLanguageString("Experience", "Experience")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' In any view mode other than Form, an empty experience text is still
                        ' shown, so a blank area can appear there.
                        If Me.GroupMemberID_Experience = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Reason"
    ''' <summary>
    ''' Gets the Reason
    ''' </summary>
    <VSEditor("tblGroupMember", "Reason", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Reason As String
        Get
            ' The design-time placeholder keeps GroupMemberID_Reason_Visible true under the
            ' Form-mode blank test.
            If Bootstrapper.IsDesignMode Then Return "(Reason Value)"
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' The Reason text comes straight from the linked record, with no trimming or length
            ' handling here.
            Return LK.Reason
        End Get
    End Property


    ''' <summary>
    ''' Gets the Reason label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Reason_Label As String
        Get
            Dim result As String = ""
            ' The hook receives the property name, not the column name Reason that is used for the
            ' language lookup.
            If UserGetLabelDsc("GroupMemberID_Reason", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Reason", "Reason")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' Nothing and "" are equal under VB string =, so a missing member and an
                        ' empty reason both hide the field in Form view.
                        If Me.GroupMemberID_Reason = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_InviteAuditionSent"
    ''' <summary>
    ''' Gets the Invite Audition Sent
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionSent")>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent As System.Nullable(Of System.DateTime)
        Get
            ' CDate parses the literal under the current culture's date rules; the result is boxed
            ' into the Nullable return type as a value.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            ' Nothing here is a Nullable with no value, which the Formatted and Visible properties
            ' both treat as absent.
            If LK Is Nothing Then Return Nothing
            Return LK.InviteAuditionSent
        End Get
    End Property

    ''' <summary>
    ''' Gets the Formatted Invite Audition Sent
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Formatted As String
        Get
            Dim result As String = ""
            If UserGetFormattedValue("GroupMemberID_InviteAuditionSent", result) Then Return result
            ' Without a date the getter returns result, so whatever the hook left there on a False
            ' return is what the caller sees.
            If GroupMemberID_InviteAuditionSent IsNot Nothing Then
                ' Passing the Nullable boxes its DateTime, so the custom pattern applies: a
                ' two-digit day, the abbreviated month name of the current UI culture and a
                ' two-digit year. The currency fields use the thread's current culture instead.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_InviteAuditionSent)
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Gets the Invite Audition Sent label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_InviteAuditionSent", result) Then Return result
            ' Falls back to the language table keyed by column name when user code gives no
            ' caption.
            Return XperiosLanguage.GetLanguageString("InviteAuditionSent", "Invite Audition Sent")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionSent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionSent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' In Form view the field appears only once a sent date is recorded.
                        If Me.GroupMemberID_InviteAuditionSent Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_InviteAuditionApplicant"
    ''' <summary>
    ''' Gets the Invite Audition Applicant
    ''' </summary>
    <VSEditor("tblGroupMember", "InviteAuditionApplicant")>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant As System.Nullable(Of System.Guid)
        Get
            ' The placeholder Nullable has a value, so the Form-mode test in
            ' GroupMemberID_InviteAuditionApplicant_Visible passes at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' The Guid is returned as stored; with no linked member the result has no value.
            Return LK.InviteAuditionApplicant
        End Get
    End Property

    ''' <summary>
    ''' Gets the Invite Audition Applicant label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_InviteAuditionApplicant", result) Then Return result
            ' A True return from UserGetLabelDsc means result holds the caption and the language
            ' lookup is skipped.
            Return XperiosLanguage.GetLanguageString("InviteAuditionApplicant", "Invite Audition Applicant")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_InviteAuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_InviteAuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' Only the presence of a value is tested, not what the Guid holds, so any
                        ' stored Guid makes the field visible.
                        If Me.GroupMemberID_InviteAuditionApplicant Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_AuditionApprovedDate"
    ''' <summary>
    ''' Gets the Audition Approved Date
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApprovedDate")>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate As System.Nullable(Of System.DateTime)
        Get
            ' The design sample gives both the Formatted and the Visible properties a value to
            ' work with.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' A missing member and a member with no approval date both come back as a Nullable
            ' without a value.
            Return LK.AuditionApprovedDate
        End Get
    End Property

    ''' <summary>
    ''' Gets the Formatted Audition Approved Date
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Formatted As String
        Get
            Dim result As String = ""
            ' User-code formatting wins even when no date is stored, since the hook runs before
            ' the null test.
            If UserGetFormattedValue("GroupMemberID_AuditionApprovedDate", result) Then Return result
            If GroupMemberID_AuditionApprovedDate IsNot Nothing Then
                ' The UI culture decides the month abbreviation, so the same approval date can
                ' render differently across language settings.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_AuditionApprovedDate)
            End If
            ' With no date, this gives the empty caption that result was initialised to, unless
            ' the hook changed it.
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Gets the Audition Approved Date label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_AuditionApprovedDate", result) Then Return result
            ' The default caption is spaced for display, while the language key keeps the column
            ' name.
            Return XperiosLanguage.GetLanguageString("AuditionApprovedDate", "Audition Approved Date")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApprovedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApprovedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' In Form view the approval date shows only once one is recorded; other
                        ' view modes always show it.
                        If Me.GroupMemberID_AuditionApprovedDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Tags"
    ''' <summary>
    ''' Gets the Tags
    ''' </summary>
    <VSEditor("tblGroupMember", "Tags", MaxLength:=4000)>
    Public ReadOnly Property GroupMemberID_Tags As String
        Get
            ' The placeholder is a plain string; no parsing of tag content happens anywhere in
            ' these getters.
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' The Tags text is returned exactly as stored, up to the 4000 characters allowed by
            ' the attribute metadata.
            Return LK.Tags
        End Get
    End Property


    ''' <summary>
    ''' Gets the Tags label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Tags_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Tags", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' Nothing and "" both hide the field in Form view, because VB's = treats
                        ' them as equal.
                        If Me.GroupMemberID_Tags = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_AcademicYear"
    ''' <summary>
    ''' Gets the Academic Year
    ''' </summary>
    <VSEditor("tblGroupMember", "AcademicYear")>
    Public ReadOnly Property GroupMemberID_AcademicYear As System.Nullable(Of System.Guid)
        Get
            ' The design placeholder has a value, so the Form-mode check does not hide the
            ' academic year at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' Only the linked key is exposed here; any display text for the year is not resolved
            ' by this getter.
            Return LK.AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' Gets the Academic Year label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AcademicYear_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_AcademicYear", result) Then Return result
            ' The language lookup uses the column name AcademicYear as its key.
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' A Nullable with no value, from either a missing member or an unset year,
                        ' hides the field in Form view.
                        If Me.GroupMemberID_AcademicYear Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_OfferDate"
    ''' <summary>
    ''' Gets the Offer Date
    ''' </summary>
    <VSEditor("tblGroupMember", "OfferDate")>
    Public ReadOnly Property GroupMemberID_OfferDate As System.Nullable(Of System.DateTime)
        Get
            ' The sample date has a value, keeping GroupMemberID_OfferDate_Visible true at design
            ' time.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' The Nullable is passed through unchanged, so callers see no value when the offer
            ' date is unset.
            Return LK.OfferDate
        End Get
    End Property

    ''' <summary>
    ''' Gets the Formatted Offer Date
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Formatted As String
        Get
            Dim result As String = ""
            ' The hook is asked first, so user code can show text even when no offer date exists.
            If UserGetFormattedValue("GroupMemberID_OfferDate", result) Then Return result
            If GroupMemberID_OfferDate IsNot Nothing Then
                ' The pattern yields a two-digit day, the month abbreviation of the current UI
                ' culture and a two-digit year.
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_OfferDate)
            End If
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Gets the Offer Date label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_OfferDate_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_OfferDate", result) Then Return result
            ' When neither user code nor the language table supplies a caption, Offer Date is
            ' shown.
            Return XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' In Form view an unset offer date hides the field; other view modes show
                        ' an empty value.
                        If Me.GroupMemberID_OfferDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Term1InvoiceLineID"
    ''' <summary>
    ''' Gets the Term 1 Invoice Line ID
    ''' </summary>
    <VSEditor("tblGroupMember", "Term1InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            ' A placeholder with a value lets the designer lay out the field without a linked
            ' member.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' Each of the term invoice line keys is read separately from the linked record, with
            ' no check that they differ.
            Return LK.Term1InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Gets the Term 1 Invoice Line ID label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Term1InvoiceLineID", result) Then Return result
            ' The caption default keeps the term number, so the five term fields stay distinct
            ' without language entries.
            Return XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term1InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' The Term 1 line field is visible in Form view only when a value is
                        ' stored.
                        If Me.GroupMemberID_Term1InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Term2InvoiceLineID"
    ''' <summary>
    ''' Gets the Term 2 Invoice Line ID
    ''' </summary>
    <VSEditor("tblGroupMember", "Term2InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' As with Term 1, a missing member gives a Nullable with no value.
            Return LK.Term2InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Gets the Term 2 Invoice Line ID label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Term2InvoiceLineID", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term2InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' Any stored Guid counts as present; only a missing value hides the field
                        ' in Form view.
                        If Me.GroupMemberID_Term2InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Term3InvoiceLineID"
    ''' <summary>
    ''' Gets the Term 3 Invoice Line ID
    ''' </summary>
    <VSEditor("tblGroupMember", "Term3InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' Returned as stored; no lookup of the referenced invoice line is done here.
            Return LK.Term3InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Gets the Term 3 Invoice Line ID label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Term3InvoiceLineID", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term3InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' The Term 3 field is shown in Form view only when a line is recorded.
                        If Me.GroupMemberID_Term3InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Term4InvoiceLineID"
    ''' <summary>
    ''' Gets the Term 4 Invoice Line ID
    ''' </summary>
    <VSEditor("tblGroupMember", "Term4InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' The Term 4 key comes from the same linked record as the other term lines.
            Return LK.Term4InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Gets the Term 4 Invoice Line ID label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Term4InvoiceLineID", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Term4InvoiceLineID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form) Then
                        ' A Nullable without a value hides the Term 4 field in Form view; other
                        ' view modes always show it.
                        If Me.GroupMemberID_Term4InvoiceLineID Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region
#Region "Field GroupMemberID_Term5InvoiceLineID"
    ''' <summary>
    ''' Gets the Term 5 Invoice Line ID
    ''' </summary>
    <VSEditor("tblGroupMember", "Term5InvoiceLineID")>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.GroupMemberID_GroupMemberLK
            If LK Is Nothing Then Return Nothing
            ' With no linked member, the Term 5 key has no value.
            Return LK.Term5InvoiceLineID
        End Get
    End Property

    ''' <summary>
    ''' Gets the Term 5 Invoice Line ID label
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Term5InvoiceLineID_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("GroupMemberID_Term5InvoiceLineID", result) Then Return result
            ' The caption falls back to the language table, then to the spaced default, when user
            ' code declines.
            Return XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
        End Get
    End Property

#End Region
End Class
