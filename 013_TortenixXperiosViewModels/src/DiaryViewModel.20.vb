' Exposes the fields of the linked group member lookup, GroupMemberID_GroupMemberLK, as read-only
' view properties, each with a label and a visibility flag, and some with formatted text. Every
' getter recomputes its answer on each read, and none of them stores state, so the result depends
' on the lookup, Bootstrapper.IsDesignMode, ViewMode and the user hooks at the moment of access.
' The Label getters go through UserGetLabelDsc and then XperiosLanguage. The Formatted getters go
' through UserGetFormattedValue and then a built-in format. The Visible getters go through
' UserCodeCheckVisibility and then a table-view emptiness test on the value getter, so one binding
' pass reads the lookup several times. No call order is required beyond the lookup being assigned
' before values are wanted.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models.HTTPResponseResults
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel


#Region "Fields GroupMemberID"
    ''' <summary>
    ''' Each field below follows the same pattern: a read-only value taken from the linked group
    ''' member lookup, then a label, optional formatted text and a visibility rule. The
    ''' attribute ties the value to its tblGroupMember column and, where given, its length
    ''' limit.
    ''' </summary>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_MemberNo As String
        Get
            ' Design mode returns a placeholder, so the designer has text to show without a
            ' loaded group member.
            If Bootstrapper.IsDesignMode Then Return $"(MemberNo Value)"
            ' The null-conditional access returns Nothing when no group member lookup is
            ' loaded.
            Return GroupMemberID_GroupMemberLK?.MemberNo
        End Get
    End Property

    ''' <summary>
    ''' The label is rebuilt on every read, and nothing in these getters raises a change
    ''' notification. A language switch or new user label therefore appears only when the view reads
    ''' the property again.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_MemberNo_Label As String
        Get
            ' Seeding with the empty string means that if UserGetLabelDsc returns True without
            ' placing text in result, the label shown is blank rather than the translated or
            ' English fallback text.
            Dim result As String = ""
            ' A user-defined label wins over the translation when UserGetLabelDsc reports one.
            ' The user key is the prefixed property name, while the translation key is the
            ' bare column name with the English text as fallback.
            If UserGetLabelDsc("GroupMemberID_MemberNo", result) = False Then result = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            ' The same two-step lookup, user hook first and then the language table, is used by
            ' every Label getter in this region; only the keys and English fallback differ.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This visibility rule is repeated for every field in this region. An explicit user Hide
    ''' or Show always wins. When nothing is specified, the field always shows outside table
    ''' view, and in table view only when it holds a value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_MemberNo_Visible As Boolean
        Get
            ' The user setting and the field value are read on every access; nothing here is
            ' cached between reads.
            Select Case UserCodeCheckVisibility("GroupMemberID_MemberNo")
                ' UserCodeCheckVisibility is called once per read with the prefixed property name
                ' as key. That key must match the one the user code expects, or the field falls to
                ' the default rule.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read at access time, so a switch between table and other views
                    ' changes the answer only when the binding re-reads this property.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' In Visual Basic, comparing a Nothing string with "" gives True. So
                        ' both a missing group member and an empty MemberNo hide the field in
                        ' table view.
                        If GroupMemberID_MemberNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Outside table view an empty field still shows, so form layouts keep a
                        ' stable set of fields while table view drops columns that have no data.
                        Return True
                    End If
            End Select
            ' Any CheckVisibilityEnum value other than the three handled above ends here and
            ' hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The 255 limit lives only in the attribute; this getter neither checks nor trims length and
    ''' returns the lookup's text exactly as stored.
    ''' </summary>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Notes As String
        Get
            ' The interpolated string has no holes, so it is plain literal text, and the
            ' parentheses set it apart from real data in the designer.
            If Bootstrapper.IsDesignMode Then Return $"(Notes Value)"
            ' Nothing comes back both when the lookup is absent and when the lookup's Notes is
            ' Nothing; callers and the visibility rule cannot tell these two cases apart.
            Return GroupMemberID_GroupMemberLK?.Notes
        End Get
    End Property

    ''' <summary>
    ''' The user key "GroupMemberID_Notes" and the translation key "Notes" differ, so a user label
    ''' for this field does not affect other screens that translate the plain column name.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Notes_Label As String
        Get
            Dim result As String = ""
            ' Here the translation key and the English fallback are both "Notes". With no user
            ' label and no translation, the label therefore reads the same as the column name.
            If UserGetLabelDsc("GroupMemberID_Notes", result) = False Then result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The emptiness test uses string equality, so Notes holding only spaces, for example "   ", is
    ''' not equal to "" and keeps the column visible in table view.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' The test runs against the value getter, so in the designer the
                        ' placeholder "(Notes Value)" is non-empty and the column shows.
                        If GroupMemberID_Notes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Guid column takes no MaxLength in the attribute, unlike the text columns in this region.
    ''' </summary>
    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property GroupMemberID_Booker As System.Nullable(Of System.Guid)
        Get
            ' The design-mode placeholder is Guid.Empty rather than Nothing. In the designer
            ' the table-view rule therefore treats the field as filled and shows it.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' The null-conditional access on a Nullable(Of Guid) member yields Nothing both with
            ' no lookup and with a lookup whose Booker is unset.
            Return GroupMemberID_GroupMemberLK?.Booker
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Booker_Label As String
        Get
            Dim result As String = ""
            ' The English fallback and the translation key are both "Booker", so an untranslated
            ' label shows the column name as is.
            If UserGetLabelDsc("GroupMemberID_Booker", result) = False Then result = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Booker_Visible As Boolean
        Get
            ' The value getter is read only in the Notspecified branch under table view; Hide,
            ' Show and non-table views return without touching the lookup.
            Select Case UserCodeCheckVisibility("GroupMemberID_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' Guid fields count as empty only when Nothing. Guid.Empty is a value
                        ' and keeps the field visible.
                        If GroupMemberID_Booker Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is set because the column is a date.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate As System.Nullable(Of System.DateTime)
        Get
            ' The design-mode date is a fixed non-null value, so the table-view rule shows
            ' this field in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing here covers both an absent lookup and an unset date, so the formatted text
            ' and the visibility rule treat them the same.
            Return GroupMemberID_GroupMemberLK?.LeaveRequestNotificationDate
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when the date is absent, so the view gets a blank rather than a
    ''' formatted default.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Formatted As String
        Get
            ' The empty seed is also what comes back when a user format hook returns True without
            ' supplying text.
            Dim result As String = ""
            ' A user-supplied format wins. The built-in date format applies only when
            ' UserGetFormattedValue reports none.
            If UserGetFormattedValue("GroupMemberID_LeaveRequestNotificationDate", result) = False Then
                ' The date is formatted only when present; otherwise the result stays an empty
                ' string. Month names follow CurrentUICulture, so 1 January 2000 reads
                ' "01-Jan-00" under an English UI culture.
                If GroupMemberID_LeaveRequestNotificationDate Is Nothing = False Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestNotificationDate)
            End If
            ' The result is culture-dependent text, not a date, so it should not be parsed back
            ' for comparisons or sorting.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The user key still uses the full property name, even though the default text is the shorter
    ''' "Notification".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Label As String
        Get
            Dim result As String = ""
            ' The English fallback is "Notification", which differs from the column name; the
            ' translation key is still the column name.
            If UserGetLabelDsc("GroupMemberID_LeaveRequestNotificationDate", result) = False Then result = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            ' This has the same hook order as the other Visible getters: user decision first, then
            ' the table-view emptiness rule.
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' Emptiness is tested on the raw Nullable date, not on the Formatted text.
                        ' A user format that yields an empty string still leaves the column
                        ' visible when a date exists.
                        If GroupMemberID_LeaveRequestNotificationDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Like the notification date, this column is a nullable date with no length limit.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate As System.Nullable(Of System.DateTime)
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A lookup that is present but has no request date gives Nothing, just as a missing
            ' lookup does.
            Return GroupMemberID_GroupMemberLK?.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Formatted As String
        Get
            Dim result As String = ""
            ' Same rule as the notification date: an absent date gives an empty string, with
            ' no MinValue fallback as in the application date.
            If UserGetFormattedValue("GroupMemberID_LeaveRequestDate", result) = False Then
                ' Is and = share precedence and bind left to right, so this reads (date Is
                ' Nothing) = False, a not-null test. For example, 5 March 2024 becomes "05-Mar-24"
                ' under an English UI culture.
                If GroupMemberID_LeaveRequestDate Is Nothing = False Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestDate)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Label As String
        Get
            Dim result As String = ""
            ' The English fallback "Leave Request Date" is the column name with spaces; the
            ' translation key remains the unspaced column name.
            If UserGetLabelDsc("GroupMemberID_LeaveRequestDate", result) = False Then result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Visible As Boolean
        Get
            ' The user hook key here must match "GroupMemberID_LeaveRequestDate" exactly. The
            ' label and formatted getters use the same key for their own hooks.
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' Only Nothing hides the column; any real date, however early, keeps it
                        ' visible, unlike the MinValue rule used for the application date.
                        If GroupMemberID_LeaveRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The 1000-character limit sits only in the attribute and is not applied by this getter.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"(LeaveRequestInfo Value)"
            ' Nothing is returned when either the lookup or its LeaveRequestInfo is absent.
            Return GroupMemberID_GroupMemberLK?.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Label As String
        Get
            Dim result As String = ""
            ' The label falls back to "Leave Request Info" under the translation key
            ' "LeaveRequestInfo".
            If UserGetLabelDsc("GroupMemberID_LeaveRequestInfo", result) = False Then result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' As with Notes, whitespace-only text is not equal to "" and keeps the
                        ' column in table view; only Nothing or a zero-length string hides it.
                        If GroupMemberID_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This has the same 1000-character attribute limit as LeaveRequestInfo, and the getter applies
    ''' no trimming here either.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"(LeaveReasonInfo Value)"
            ' The text passes through unchanged from the lookup, and a missing lookup gives
            ' Nothing.
            Return GroupMemberID_GroupMemberLK?.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "LeaveReasonInfo" with "Leave Reason Info" as the
            ' English text.
            If UserGetLabelDsc("GroupMemberID_LeaveReasonInfo", result) = False Then result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' This has the same string-equality emptiness test as the other text
                        ' fields in this region.
                        If GroupMemberID_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LeaveReason is held as a Guid reference rather than text, so its value here is an
    ''' identifier, not a readable reason.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property GroupMemberID_LeaveReason As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' With no lookup, or an unset reason, the property is Nothing and the table-view rule
            ' hides it.
            Return GroupMemberID_GroupMemberLK?.LeaveReason
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveReason_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "LeaveReason" with the English fallback "Leave
            ' Reason".
            If UserGetLabelDsc("GroupMemberID_LeaveReason", result) = False Then result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' This is a Nothing test only, consistent with the other Guid fields here.
                        If GroupMemberID_LeaveReason Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This is the only date in this region typed as a non-nullable DateTime, which is why its
    ''' getters use MinValue instead of Nothing checks.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime As System.DateTime
        Get
            ' The designer sample 1 January 2000 differs from MinValue, so in the designer the
            ' table-view rule shows this column.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' ApplicationDateTime is not nullable, so when there is no group member lookup it
            ' falls back to DateTime.MinValue. That value is this property's only "empty"
            ' marker, and the table-view visibility check below compares against it.
            Return If(GroupMemberID_GroupMemberLK?.ApplicationDateTime, System.DateTime.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' This getter has the same user-hook-first order as the other Formatted getters, with the
    ''' dd-MMM-yy pattern under CurrentUICulture as the default.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted As String
        Get
            Dim result As String = ""
            ' Unlike the nullable dates, there is no null guard here. With no group member
            ' this formats DateTime.MinValue, which reads "01-Jan-01" under an English UI
            ' culture rather than an empty string.
            If UserGetFormattedValue("GroupMemberID_ApplicationDateTime", result) = False Then result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ApplicationDateTime)
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label As String
        Get
            Dim result As String = ""
            ' The English fallback "Application Date Time" keeps "Time" even though the default
            ' format shows only the date part.
            If UserGetLabelDsc("GroupMemberID_ApplicationDateTime", result) = False Then result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible As Boolean
        Get
            ' The hidden test below depends on the value getter's MinValue fallback; changing that
            ' fallback would also change this visibility result.
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' MinValue means "no value" here because the property above cannot
                        ' return Nothing. A real application date of 1 January 0001 would be
                        ' hidden in the same way.
                        If GroupMemberID_ApplicationDateTime = System.DateTime.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This text column is limited to 20 characters in the attribute, matching MemberNo; the getter
    ''' does not enforce it.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return $"(ApplicationRef Value)"
            ' Nothing comes back when the lookup or its ApplicationRef is missing.
            Return GroupMemberID_GroupMemberLK?.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationRef_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "ApplicationRef" with the fallback "Application
            ' Ref".
            If UserGetLabelDsc("GroupMemberID_ApplicationRef", result) = False Then result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' A Nothing or zero-length reference hides the column in table view;
                        ' whitespace does not.
                        If GroupMemberID_ApplicationRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This Guid field holds a reference to a form; the form's content is carried separately by
    ''' AdditionalInformationXML below.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' As with the other Guid fields, a missing lookup and an unset reference both give
            ' Nothing.
            Return GroupMemberID_GroupMemberLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "AdditionalInformationForm" with the fallback
            ' "Additional Information Form".
            If UserGetLabelDsc("GroupMemberID_AdditionalInformationForm", result) = False Then result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        If GroupMemberID_AdditionalInformationForm Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' At 10000 characters this is the largest limit in the region, and it too sits only in the
    ''' attribute.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML As String
        Get
            ' In the designer, the Formatted getter passes this non-XML placeholder text to
            ' CoreFunctions.FormatXMLContent.
            If Bootstrapper.IsDesignMode Then Return $"(AdditionalInformationXML Value)"
            Return GroupMemberID_GroupMemberLK?.AdditionalInformationXML
        End Get
    End Property

    ''' <summary>
    ''' With no lookup, the value getter returns Nothing, and that Nothing is what gets passed to
    ''' CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted As String
        Get
            Dim result As String = ""
            ' A user format takes precedence. Otherwise the raw XML goes through
            ' CoreFunctions.FormatXMLContent.
            If UserGetFormattedValue("GroupMemberID_AdditionalInformationXML", result) = False Then result = CoreFunctions.FormatXMLContent(GroupMemberID_AdditionalInformationXML)
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "AdditionalInformationXML" with the fallback
            ' "Additional Information XML".
            If UserGetLabelDsc("GroupMemberID_AdditionalInformationXML", result) = False Then result = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        ' Emptiness is judged on the raw XML string, not on the text produced
                        ' by CoreFunctions.FormatXMLContent or a user format.
                        If GroupMemberID_AdditionalInformationXML = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AuditionApplicant is another Guid reference, following the same Nothing-based rules as
    ''' Booker.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' The value is Nothing when the lookup or its AuditionApplicant is missing.
            Return GroupMemberID_GroupMemberLK?.AuditionApplicant
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "AuditionApplicant" with the fallback "Audition
            ' Applicant".
            If UserGetLabelDsc("GroupMemberID_AuditionApplicant", result) = False Then result = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        If GroupMemberID_AuditionApplicant Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Debtor is another Guid reference, following the same Nothing-based rules as Booker.
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' The value is Nothing when the lookup or its Debtor is missing.
            Return GroupMemberID_GroupMemberLK?.Debtor
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Debtor_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "Debtor" with the English fallback "Debtor".
            If UserGetLabelDsc("GroupMemberID_Debtor", result) = False Then result = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        If GroupMemberID_Debtor Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ActivityRate is held as a Guid reference, not a number, so any rate value itself lies
    ''' elsewhere.
    ''' </summary>
    <VSEditor("tblGroupMember", "ActivityRate")>
    Public ReadOnly Property GroupMemberID_ActivityRate As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' The value is Nothing when the lookup or its ActivityRate is missing.
            Return GroupMemberID_GroupMemberLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ActivityRate_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "ActivityRate" with the fallback "Activity Rate".
            If UserGetLabelDsc("GroupMemberID_ActivityRate", result) = False Then result = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        If GroupMemberID_ActivityRate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 and Bursary2 are separate Guid references with identical handling; Bursary1Amt
    ''' below carries a numeric amount.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property GroupMemberID_Bursary1 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' The value is Nothing when the lookup or its Bursary1 is missing.
            Return GroupMemberID_GroupMemberLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary1_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "Bursary1" with the fallback "Bursary 1".
            If UserGetLabelDsc("GroupMemberID_Bursary1", result) = False Then result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        If GroupMemberID_Bursary1 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bursary2 mirrors Bursary1 field for field, differing only in its keys and column.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property GroupMemberID_Bursary2 As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse($"00000000-0000-0000-0000-000000000000")
            ' The value is Nothing when the lookup or its Bursary2 is missing.
            Return GroupMemberID_GroupMemberLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary2_Label As String
        Get
            Dim result As String = ""
            ' The label uses the translation key "Bursary2" with the fallback "Bursary 2".
            If UserGetLabelDsc("GroupMemberID_Bursary2", result) = False Then result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return result
        End Get
    End Property

    Public ReadOnly Property GroupMemberID_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupMemberID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Table Then
                        If GroupMemberID_Bursary2 Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The amount is a non-nullable Decimal, so the getter always returns a number and never
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property GroupMemberID_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1, giving the currency format a non-zero sample.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup yields 0D, so callers cannot tell a zero amount from an absent
            ' group member.
            Return If(GroupMemberID_GroupMemberLK?.Bursary1Amt, 0D)
        End Get
    End Property

    ''' <summary>
    ''' There is no null guard because the value getter never returns Nothing. With no lookup this
    ''' formats 0D, giving "$0.00" under en-US rather than a blank.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Formatted As String
        Get
            Dim result As String = ""
            ' No format provider is passed, so the currency symbol and separators come from
            ' the thread's CurrentCulture, not the CurrentUICulture used by the date formats.
            ' For example, 1234.5 shows as "$1,234.50" under en-US and "1.234,50 €" under
            ' de-DE.
            If UserGetFormattedValue("GroupMemberID_Bursary1Amt", result) = False Then result = String.Format("{0:c}", GroupMemberID_Bursary1Amt)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The user key "GroupMemberID_Bursary1Amt" is shared with the Formatted getter's hook key, so
    ''' the same name identifies this field for both hooks.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Label As String
        Get
            Dim result As String = ""
            ' The English fallback "Bursary 1 Amt" keeps the abbreviation from the column name.
            If UserGetLabelDsc("GroupMemberID_Bursary1Amt", result) = False Then result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return result
        End Get
    End Property

#End Region


End Class
