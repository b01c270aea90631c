' Builds read-only display properties for the fields of the group member linked to a group
' equipment order: for each field a value, a label and a visibility flag, and for the dates,
' amount and XML a formatted string. Each value getter reads from GroupMemberID_GroupMemberLK, or
' returns a fixed sample while Bootstrapper.IsDesignMode is True. The _Label, _Visible and
' _Formatted getters pass the field's property name through NameOf to the UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue hooks, and use a built-in default only when
' the hook declines. Nothing is cached, so every read recomputes from the linked member, ViewMode
' and design mode. Option Strict Off permits the implicit conversions used in these getters.
Option Strict Off

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core.CoreEnums

Partial Public Class GroupEquipmentOrderViewModel

    ''' <summary>
    ''' A label set through UserGetLabelDsc takes priority. Only when it returns False is the
    ''' language string used, with the second argument as the default text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_MemberNo_Label As String
        Get
            ' _label starts as "". When UserGetLabelDsc returns True, nothing else here assigns
            ' it, so any override text has to come back through that argument. Otherwise the
            ' result stays "".
            Dim _label As String = ""
            ' The language key "MemberNo" and the fallback "Member No" differ only by the space.
            ' Changing the key alone leaves the English fallback in place wherever no translation
            ' exists under the new key.
            If Not UserGetLabelDsc(NameOf(GroupMemberID_MemberNo), _label) Then _label = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The visibility rule runs in a fixed order. An explicit Hide or Show from
    ''' UserCodeCheckVisibility always wins. Only Notspecified falls back to the mode-based rule,
    ''' and any other enum value hides the field. Every *_Visible property below follows this same
    ''' shape.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_MemberNo_Visible As Boolean
        Get
            ' Every Case branch below assigns _v. A Boolean that was never assigned would also
            ' read as False, which matches the Case Else result.
            Dim _v As Boolean
            ' NameOf passes the property name as the lookup key. Renaming the property changes the
            ' key that visibility, label and format overrides are looked up under.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_MemberNo))
                ' Hide is checked before ViewMode or the field value is looked at, so an override
                ' hides the field even when a member number is present.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                ' Show also skips the emptiness test, so an empty member number can still be shown
                ' in edit mode when the hook asks for it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In edit mode an empty field is hidden. In any mode other than VM_EDIT the
                    ' field is shown even when it has no value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_MemberNo = "" Then
                            ' VB string equality treats Nothing as equal to "". A member number
                            ' that is Nothing hides the field just like an empty one.
                            _v = False
                        Else
                            ' Any non-empty text, including text made only of spaces, reaches this
                            ' branch and shows the field.
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                ' Values beyond Hide, Show and Notspecified land here and hide the field rather
                ' than show it.
                Case Else
                    _v = False
            End Select
            ' The result is worked out again on every read, so a change to ViewMode or to the
            ' linked member shows up the next time the binding asks for it.
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 is attached only as metadata on this read-only property. The getter itself
    ''' does not shorten or check what the linked member holds.
    ''' </summary>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Notes As String
        Get
            ' In design mode a fixed sample value is returned instead of reading the linked
            ' member. Because the sample is never empty, the field stays visible in the designer
            ' in either mode.
            If Bootstrapper.IsDesignMode = True Then
                ' The sample text is returned as it is, so in the designer the label, visibility
                ' and value of this field can be seen without a linked member.
                Return "(Notes Value)"
            Else
                ' When no group member is linked, ?. yields Nothing, so the field reads as empty
                ' and is hidden in edit mode.
                Return GroupMemberID_GroupMemberLK?.Notes
            End If
        End Get
    End Property
    ''' <summary>
    ''' Here the language key and the fallback text are the same word, so an English UI with no
    ''' translation entry reads "Notes".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Notes_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_Notes), _label) Then _label = XperiosLanguage.GetLanguageString("Notes", "Notes")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Notes follows the string form of the rule. Emptiness is judged on the text returned by
    ''' GroupMemberID_Notes, and that property is read once per evaluation.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Notes_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The lookup key is "GroupMemberID_Notes", the value property's name. It is not the
            ' name of this _Visible property.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Notes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only VM_EDIT counts as edit mode. Every other ViewModeEnum value takes the
                    ' view branch and shows the field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_Notes = "" Then
                            ' A Notes value that is Nothing or "" counts as empty here, because VB
                            ' string equality treats Nothing as "".
                            _v = False
                        Else
                            ' A Notes value of a single space is not equal to "" and so keeps the
                            ' field visible in edit mode.
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                ' A hook result outside the three named members ends here, so the field is hidden
                ' whatever its value or the view mode.
                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' Booker is a Guid?, so emptiness is judged by HasValue rather than by text. No formatted form
    ''' is offered for it.
    ''' </summary>
    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property GroupMemberID_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Guid.Parse returns a Guid, which widens to a Guid? that has a value. In design
                ' mode HasValue is therefore True and the field stays visible.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' When no member is linked, ?. yields a Guid? without a value, so HasValue is
                ' False and the field is hidden in edit mode.
                Return GroupMemberID_GroupMemberLK?.Booker
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label comes from the "Booker" language key with "Booker" as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Booker_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_Booker), _label) Then _label = XperiosLanguage.GetLanguageString("Booker", "Booker")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' As with every Guid? field in this class, the edit-mode test reads
    ''' GroupMemberID_Booker.HasValue and never compares the Guid's contents.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Booker_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook is asked under the name "GroupMemberID_Booker". The result of that call
            ' alone decides which of the three rules applies.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Booker))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_Booker.HasValue Then
                            ' For Guid? fields only a missing value counts as empty. Any Guid that
                            ' is present, whatever its value, makes the field visible in edit
                            ' mode.
                            _v = False
                        Else
                            ' A linked member whose Booker holds any Guid reaches this branch and
                            ' shows the field in edit mode.
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' This date is a Date?, so a missing value stays distinct from any real date. The formatter
    ''' and the visibility rule both test HasValue.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses the sample date string at run time. This happens only in design
                ' mode, so the parse never runs against real member data.
                Return CDate("01-Jan-2000")
            Else
                Return GroupMemberID_GroupMemberLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatting follows the same override-first order as the labels. The format hook is asked
    ''' under the value property's name before any default pattern is applied.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Formatted As String
        Get
            ' _formatted starts as "". If the hook declines and the date has no value, that "" is
            ' what the binding receives.
            Dim _formatted As String = ""
            ' A formatted value supplied through UserGetFormattedValue replaces the built-in date
            ' format entirely.
            If Not UserGetFormattedValue(NameOf(GroupMemberID_LeaveRequestNotificationDate), _formatted) Then
                ' Without an override, the date uses the "dd-MMM-yy" pattern with the UI culture:
                ' a two-digit day, the culture's abbreviated month name, and a two-digit year. A
                ' date without a value leaves the result as "".
                If GroupMemberID_LeaveRequestNotificationDate.HasValue Then _formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestNotificationDate)
            End If
            ' The formatted text is never fed back into visibility. A format override that returns
            ' "" can still leave the field visible when the date has a value.
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, this label falls back to the "LeaveRequestNotificationDate" language
    ''' key.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Label As String
        Get
            Dim _label As String = ""
            ' The language key and the default text differ here. The default label is
            ' "Notification", not the property name.
            If Not UserGetLabelDsc(NameOf(GroupMemberID_LeaveRequestNotificationDate), _label) Then _label = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Visibility tests the raw Date? value, not the formatted string, so the format hook has no
    ''' effect on whether the field is shown.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook is asked under "GroupMemberID_LeaveRequestNotificationDate", the same key
            ' used for the label and format overrides.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_LeaveRequestNotificationDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only VM_EDIT applies the HasValue test. Every other view mode shows the
                    ' field even when the date is missing.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_LeaveRequestNotificationDate.HasValue Then
                            _v = False
                        Else
                            ' Any date that has a value, however early or late, shows the field
                            ' here.
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' LeaveRequestDate repeats the nullable-date pattern of the notification date and differs only
    ''' in the member field it reads.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate turns the sample string into a Date using the current culture's date
                ' rules, and that Date widens to a Date? with a value. Formatted with "dd-MMM-yy"
                ' under en-US it reads "01-Jan-00".
                Return CDate("01-Jan-2000")
            Else
                ' The result is passed on as a Date?, so a linked member with no leave request
                ' date gives a value with HasValue False.
                Return GroupMemberID_GroupMemberLK?.LeaveRequestDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted value is rebuilt on each read, so it follows the linked member and the UI
    ''' culture as they are at that moment.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Formatted As String
        Get
            ' _formatted starts as "", which is also the result when the hook declines and the
            ' date is missing.
            Dim _formatted As String = ""
            If Not UserGetFormattedValue(NameOf(GroupMemberID_LeaveRequestDate), _formatted) Then
                ' Same rule as the notification date: the format override wins first, and a
                ' missing date gives "".
                If GroupMemberID_LeaveRequestDate.HasValue Then _formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_LeaveRequestDate)
            End If
            ' A date with a value and no override is shown in the UI culture's short month form.
            ' Under en-US the design-mode sample reads "01-Jan-00".
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "LeaveRequestDate" language key, with
    ''' "Leave Request Date" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_LeaveRequestDate), _label) Then _label = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The edit-mode rule tests GroupMemberID_LeaveRequestDate.HasValue directly. It does not look
    ''' at the formatted string.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The visibility key matches the label and format keys, so one name set in the hook
            ' drives all three.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_LeaveRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_LeaveRequestDate.HasValue Then
                            ' A missing leave request date hides the field only in VM_EDIT. A Hide
                            ' or Show result from the hook has already returned before this point.
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1000 is metadata only. The getter passes the linked member's text through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The sample text is non-empty, so this field is visible in the designer in either
                ' mode.
                Return "(LeaveRequestInfo Value)"
            Else
                ' With no linked member this yields Nothing, which the string comparison in the
                ' visibility rule treats as "".
                Return GroupMemberID_GroupMemberLK?.LeaveRequestInfo
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "LeaveRequestInfo" language key.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_LeaveRequestInfo), _label) Then _label = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' This visibility rule is the string form of the pattern. Emptiness is judged by comparing
    ''' GroupMemberID_LeaveRequestInfo with "".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_LeaveRequestInfo". A Hide or Show returned for it
            ' overrides the emptiness test.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_LeaveRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only VM_EDIT applies the emptiness test. Every other view mode shows the
                    ' field.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_LeaveRequestInfo = "" Then
                            ' Text made only of spaces or line breaks is not equal to "", so it
                            ' does not reach this branch and the field stays visible.
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' LeaveReasonInfo repeats the free-text pattern with MaxLength:=1000. No _Formatted property
    ''' exists for it, so the raw text is what gets bound.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The non-empty sample keeps the field visible in the designer.
                Return "(LeaveReasonInfo Value)"
            Else
                ' A missing linked member makes this Nothing rather than "". Both count as empty
                ' in the visibility rule.
                Return GroupMemberID_GroupMemberLK?.LeaveReasonInfo
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "LeaveReasonInfo" language key, with
    ''' "Leave Reason Info" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_LeaveReasonInfo), _label) Then _label = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Edit-mode emptiness is judged on the raw text. There is no trimming, so whitespace counts as
    ''' content.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_LeaveReasonInfo". An unrecognised enum value from the
            ' hook hides the field.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_LeaveReasonInfo = "" Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' LeaveReason is a Guid? and is exposed as the raw value with no formatted form.
    ''' </summary>
    <VSEditor("tblGroupMember", "LeaveReason")>
    Public ReadOnly Property GroupMemberID_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The parsed Guid has a value, so HasValue is True and the field stays visible in
                ' the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing linked member or a missing LeaveReason both give a Guid? without a
                ' value, and the two cases cannot be told apart here.
                Return GroupMemberID_GroupMemberLK?.LeaveReason
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "LeaveReason" language key, with "Leave
    ''' Reason" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReason_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_LeaveReason), _label) Then _label = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The edit-mode test reads GroupMemberID_LeaveReason.HasValue and does not compare the Guid
    ''' itself.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_LeaveReason_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_LeaveReason". Its result is checked before the view
            ' mode.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_LeaveReason.HasValue Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' Unlike the other dates, this property is a plain Date, so "missing" can only be expressed as
    ''' a sentinel value, not through HasValue.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationDateTime")>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The sample Date is not the default Date, so the field stays visible in the
                ' designer in edit mode.
                Return CDate("01-Jan-2000")
            Else
                ' The ?. expression is a Date?, while the property returns a plain Date. A missing
                ' value falls back to the default Date.
                Return If(GroupMemberID_GroupMemberLK?.ApplicationDateTime, Date.MinValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Date.MinValue is the same value as a Date set to Nothing. A missing ApplicationDateTime is
    ''' therefore hidden in edit mode but still gets a formatted string here.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Formatted As String
        Get
            ' _formatted starts as "", but the default branch below runs whenever the hook
            ' declines, so "" comes back only through the hook.
            Dim _formatted As String = ""
            ' Unlike the nullable dates, this value is always formatted. With no override, a
            ' default Date still yields a formatted string and never "".
            If Not UserGetFormattedValue(NameOf(GroupMemberID_ApplicationDateTime), _formatted) Then _formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GroupMemberID_ApplicationDateTime)
            ' With no override, a missing value shows as the formatted Date.MinValue. Under en-US
            ' "dd-MMM-yy" turns it into "01-Jan-01".
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "ApplicationDateTime" language key, with
    ''' "Application Date Time" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_ApplicationDateTime), _label) Then _label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' This is the only date here whose emptiness is tested by comparing with Nothing rather than
    ''' with HasValue.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationDateTime_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_ApplicationDateTime". A Show result displays even the
            ' Date.MinValue fallback.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_ApplicationDateTime))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_ApplicationDateTime = Nothing Then
                            ' Comparing a Date with Nothing tests against the default Date value.
                            ' Only that default counts as empty in edit mode.
                            _v = False
                        Else
                            ' Any date other than Date.MinValue shows the field in edit mode. A
                            ' linked member that really stores Date.MinValue is hidden just as a
                            ' missing one is.
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=20 is metadata on the property. The getter returns the linked member's text as it
    ''' is, whatever its length.
    ''' </summary>
    <VSEditor("tblGroupMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The sample text is non-empty, so the field shows in the designer in edit mode.
                Return "(ApplicationRef Value)"
            Else
                ' A missing linked member gives Nothing, which the visibility rule treats the same
                ' as "".
                Return GroupMemberID_GroupMemberLK?.ApplicationRef
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "ApplicationRef" language key, with
    ''' "Application Ref" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationRef_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_ApplicationRef), _label) Then _label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The edit-mode test compares the raw reference with "". Whitespace-only references count as
    ''' present.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ApplicationRef_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_ApplicationRef". A Hide result hides even a present
            ' reference.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_ApplicationRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_ApplicationRef = "" Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' AdditionalInformationForm is a Guid? with no formatted form. Visibility depends only on
    ''' whether it has a value.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationForm")>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The parsed Guid widens to a Guid? with a value, so the field shows in the
                ' designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return GroupMemberID_GroupMemberLK?.AdditionalInformationForm
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "AdditionalInformationForm" language
    ''' key, with "Additional Information Form" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_AdditionalInformationForm), _label) Then _label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The edit-mode rule is independent of the XML field that follows. A form Guid can be visible
    ''' while the XML text is hidden, and the other way round.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationForm_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_AdditionalInformationForm".
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AdditionalInformationForm))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_AdditionalInformationForm.HasValue Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=10000 is the largest limit in this class. It is metadata only, and the getter
    ''' does not check it.
    ''' </summary>
    <VSEditor("tblGroupMember", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode sample text is non-empty, so the XML field is visible in the
                ' designer, and the formatter receives a string rather than Nothing.
                Return "(AdditionalInformationXML Value)"
            Else
                ' The raw XML from the linked member is returned unchanged. Any reformatting
                ' happens only in the _Formatted property.
                Return GroupMemberID_GroupMemberLK?.AdditionalInformationXML
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatter receives whatever the value property returns, so when no member is linked,
    ''' Nothing is passed to CoreFunctions.FormatXMLContent.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Formatted As String
        Get
            ' _formatted starts as "", but it is overwritten whenever the hook declines, so ""
            ' survives only through the hook.
            Dim _formatted As String = ""
            ' Without an override, the raw XML is passed through CoreFunctions.FormatXMLContent
            ' for display.
            If Not UserGetFormattedValue(NameOf(GroupMemberID_AdditionalInformationXML), _formatted) Then _formatted = CoreFunctions.FormatXMLContent(GroupMemberID_AdditionalInformationXML)
            ' The value is reformatted on every read, so large XML is processed again each time a
            ' binding reads it.
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "AdditionalInformationXML" language key,
    ''' with "Additional Information XML" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_AdditionalInformationXML), _label) Then _label = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Visibility tests the raw XML text rather than the formatted output, so the formatter's
    ''' result never hides or shows the field.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AdditionalInformationXML_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_AdditionalInformationXML", the same key used by the
            ' format override.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AdditionalInformationXML))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_AdditionalInformationXML = "" Then
                            ' Only Nothing or "" hides the XML field in edit mode. Any other raw
                            ' text keeps it visible.
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' AuditionApplicant is another Guid? field, and its visibility depends only on HasValue.
    ''' </summary>
    <VSEditor("tblGroupMember", "AuditionApplicant")>
    Public ReadOnly Property GroupMemberID_AuditionApplicant As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The parsed Guid has a value, which keeps this field visible in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return GroupMemberID_GroupMemberLK?.AuditionApplicant
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "AuditionApplicant" language key, with
    ''' "Audition Applicant" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_AuditionApplicant), _label) Then _label = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The hook key is "GroupMemberID_AuditionApplicant". The edit-mode rule only checks whether
    ''' the Guid? has a value.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_AuditionApplicant_Visible As Boolean
        Get
            Dim _v As Boolean
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_AuditionApplicant))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_AuditionApplicant.HasValue Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' Debtor is a Guid? exposed without a formatted form.
    ''' </summary>
    <VSEditor("tblGroupMember", "Debtor")>
    Public ReadOnly Property GroupMemberID_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing linked member and a member with no Debtor both give a Guid? without a
                ' value.
                Return GroupMemberID_GroupMemberLK?.Debtor
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "Debtor" language key, with "Debtor" as
    ''' the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Debtor_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_Debtor), _label) Then _label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The hook key is "GroupMemberID_Debtor". In VM_EDIT a Debtor without a value is hidden.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Debtor_Visible As Boolean
        Get
            Dim _v As Boolean
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Debtor))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_Debtor.HasValue Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' ActivityRate is a Guid?. Edit-mode visibility depends only on whether it has a value.
    ''' </summary>
    <VSEditor("tblGroupMember", "ActivityRate")>
    Public ReadOnly Property GroupMemberID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The value comes straight from the linked member. No other data is read.
                Return GroupMemberID_GroupMemberLK?.ActivityRate
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "ActivityRate" language key, with
    ''' "Activity Rate" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ActivityRate_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_ActivityRate), _label) Then _label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The hook key is "GroupMemberID_ActivityRate".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_ActivityRate_Visible As Boolean
        Get
            Dim _v As Boolean
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_ActivityRate.HasValue Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' Bursary1 is a Guid?. Its amount is exposed separately as GroupMemberID_Bursary1Amt, and the
    ''' two are shown or hidden independently.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1")>
    Public ReadOnly Property GroupMemberID_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A Guid? without a value here does not affect the amount property, which falls
                ' back to 0 on its own.
                Return GroupMemberID_GroupMemberLK?.Bursary1
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "Bursary1" language key, with "Bursary
    ''' 1" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_Bursary1), _label) Then _label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The hook key is "GroupMemberID_Bursary1". It is separate from the amount's key, so the hook
    ''' can show one and hide the other.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1_Visible As Boolean
        Get
            Dim _v As Boolean
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_Bursary1.HasValue Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property

    ''' <summary>
    ''' Bursary2 is a Guid? like Bursary1. No amount property for it appears in this class.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary2")>
    Public ReadOnly Property GroupMemberID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A Guid? without a value hides the field in VM_EDIT unless the hook returns Show.
                Return GroupMemberID_GroupMemberLK?.Bursary2
            End If
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "Bursary2" language key, with "Bursary
    ''' 2" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_Bursary2), _label) Then _label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The hook key is "GroupMemberID_Bursary2".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary2_Visible As Boolean
        Get
            Dim _v As Boolean
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If Not GroupMemberID_Bursary2.HasValue Then
                            _v = False
                        Else
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            Return _v

        End Get
    End Property


    ''' <summary>
    ''' The amount is a plain Decimal, so a missing value cannot be told apart from a real zero in
    ''' this property or its visibility rule.
    ''' </summary>
    <VSEditor("tblGroupMember", "Bursary1Amt")>
    Public ReadOnly Property GroupMemberID_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' The design-mode sample amount is 1. Being nonzero, it keeps the field visible in
                ' the designer's edit mode.
                Return 1
            Else
                ' The ?. expression is a Decimal?, while the property returns a plain Decimal. A
                ' missing value falls back to 0.
                Return If(GroupMemberID_GroupMemberLK?.Bursary1Amt, 0D)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted amount does not depend on visibility. A zero that is hidden in edit mode still
    ''' formats as "$0.00" under en-US, and the design sample 1 as "$1.00".
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Formatted As String
        Get
            ' _formatted starts as "", but any read where the hook declines replaces it with the
            ' currency text.
            Dim _formatted As String = ""
            ' String.Format is called here without a culture, so "{0:c}" uses the current culture,
            ' not the UI culture used for the dates. For example, 1250.5 becomes "$1,250.50" under
            ' en-US.
            If Not UserGetFormattedValue(NameOf(GroupMemberID_Bursary1Amt), _formatted) Then _formatted = String.Format("{0:c}", GroupMemberID_Bursary1Amt)
            ' The returned text has the culture's currency symbol and decimal places built in, so
            ' it is for display only and not for parsing back into an amount.
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the label falls back to the "Bursary1Amt" language key, with
    ''' "Bursary 1 Amt" as the fallback text.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Label As String
        Get
            Dim _label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupMemberID_Bursary1Amt), _label) Then _label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' The edit-mode test compares the Decimal with Nothing, which for a Decimal means 0D. A
    ''' missing member and a zero amount both hide the field.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Bursary1Amt_Visible As Boolean
        Get
            Dim _v As Boolean
            ' The hook key is "GroupMemberID_Bursary1Amt". A Show result is the only way to
            ' display a zero amount in VM_EDIT.
            Select Case UserCodeCheckVisibility(NameOf(GroupMemberID_Bursary1Amt))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    _v = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    _v = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.VM_EDIT Then
                        'EDIT MODE !
                        If GroupMemberID_Bursary1Amt = Nothing Then
                            ' For a Decimal, comparing with Nothing tests against 0. A zero
                            ' bursary amount is treated as empty and hidden in edit mode, even
                            ' when zero is a real value.
                            _v = False
                        Else
                            ' Any nonzero amount, negative ones included, shows the field in edit
                            ' mode.
                            _v = True
                        End If
                    Else
                        'VIEW MODE!
                        _v = True
                    End If

                Case Else
                    _v = False
            End Select
            ' As with every field in this class, the flag is recomputed on each read from the
            ' hook, ViewMode and the linked member's current amount.
            Return _v

        End Get
    End Property

End Class
