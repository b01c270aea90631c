' Exposes read-only display properties for fields of the group-member record linked to this exam
' record, each read through GroupMemberID_GroupMemberLK with null-propagation. Most fields get a
' value property, a Label property and a Visible property, and the date and status fields also get
' a Formatted property. The Formatted, Label and Visible getters each ask a user hook first
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility), keyed by the field's name as
' a string, and fall back to built-in defaults only when the hook declines. Nothing is cached:
' every getter recomputes from the linked record on each read, so values follow whatever the link
' currently points at.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModel


    ''' <summary>
    ''' The status code is read two links deep, first the group-member lookup and then its
    ''' LKGroupMemberModel. The Formatted and Visible getters below are built on this value, so any
    ''' change to where it comes from also changes what they show.
    ''' </summary>
    Public ReadOnly Property GroupMemberID_Status As String
        Get
            ' Design mode returns fixed placeholder text, so a designer surface can render the
            ' field without any loaded data.
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            End If
            ' If either link is Nothing, the whole expression is Nothing. The Formatted and
            ' Visible getters treat that the same as an empty code.
            Return Me.GroupMemberID_GroupMemberLK?.LKGroupMemberModel?.Status
        End Get
    End Property

    ''' <summary>
    ''' Gets the formatted value of GroupMemberID_Status
    ''' </summary>
    ''' <value>GroupMemberID_Status</value>
    Public ReadOnly Property GroupMemberID_Status_Formatted As String
        Get
            ' retval starts empty. Whatever it holds after the hook call is the value returned,
            ' unless the fallback table below overwrites it.
            Dim retval As String = ""
            ' The string key is the only link between this getter and the hook, so it must stay in
            ' step with the name the hook expects. The code table below runs only when the hook
            ' returns False.
            If Not UserGetFormattedValue("GroupMemberID_Status", retval) Then
                ' Maps the one-letter status code to fixed English display text. For example, "W"
                ' gives "Waiting List" and "Z" gives "Progressing". Unlike the label, this text is
                ' not passed through XperiosLanguage.
                Select Case Me.GroupMemberID_Status
                    ' A Case test on a String uses VB string equality, under which Nothing equals
                    ' "". Both a missing status and an empty code land here and give "".
                    Case Nothing
                        retval = ""
                    Case "A"
                        retval = "Active"
                    Case "C"
                        retval = "Cancelled Application"
                    Case "D"
                        retval = "Offer Declined"
                    Case "E"
                        retval = "Evaluating"
                    Case "L"
                        retval = "Considering"
                    Case "M"
                        retval = "Modification Requested"
                    Case "O"
                        retval = "Offered"
                    Case "R"
                        retval = "Requested Cancellation"
                    Case "S"
                        retval = "Submitted For Audition"
                    Case "V"
                        retval = "Validation Required"
                    Case "W"
                        retval = "Waiting List"
                    Case "Z"
                        retval = "Progressing"
                    ' Any code outside the twelve letters listed above, for example "X", yields ""
                    ' rather than the raw code, so an unrecognised status shows as blank.
                    Case Else
                        retval = ""
                End Select
            End If
            ' Returns either the hook's value or the table's text, never the raw status code.
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_Status
    ''' </summary>
    ''' <value>GroupMemberID_Status</value>
    Public ReadOnly Property GroupMemberID_Status_Label As String
        Get
            ' The label follows the same hook-first pattern as the formatted value, keyed by the
            ' same field name.
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Status", retval) Then
                ' GetLanguageString is called with a lookup key and an English text. Other labels
                ' in this file pair key "LeaveRequestNotificationDate" with text "Notification",
                ' so the key and the text need not match.
                retval = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_Status</value>
    Public ReadOnly Property GroupMemberID_Status_Visible As Boolean
        Get
            Dim retval As Boolean
            ' The visibility hook answers with a CheckVisibilityEnum value. Hide and Show are
            ' final, and only Notspecified falls through to the built-in rule.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                ' Built-in rule: only in Create view mode does an empty field get hidden. In every
                ' other view mode the field is shown even when blank.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' The `= ""` comparison is also True when the status is Nothing. So on a
                        ' new record with no linked group member, the status is hidden until a
                        ' value exists.
                        If (Me.GroupMemberID_Status = "") Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_Active
    ''' </summary>
    ''' <value>GroupMemberID_Status_Active</value>
    Public ReadOnly Property GroupMemberID_Status_Active_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Visibility for the Active status option. Unlike the field-level Visible getters,
            ' Notspecified here shows the option without looking at the current status or the view
            ' mode.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Active")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only the hook can hide this option; by default it is always visible.
                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_Cancelled
    ''' </summary>
    ''' <value>GroupMemberID_Status_Cancelled</value>
    Public ReadOnly Property GroupMemberID_Status_Cancelled_Visible As Boolean
        Get
            Dim retval As Boolean
            ' The key suffix "Cancelled" lines up with the text for code "C" above. Hiding it
            ' takes a Hide answer from the hook for this exact string.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Cancelled")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_OfferDeclined
    ''' </summary>
    ''' <value>GroupMemberID_Status_OfferDeclined</value>
    Public ReadOnly Property GroupMemberID_Status_OfferDeclined_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Same rule as the other option getters: Show or Notspecified give True. The key uses
            ' "OfferDeclined", written without the space used in the display text.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_OfferDeclined")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_Evaluating
    ''' </summary>
    ''' <value>GroupMemberID_Status_Evaluating</value>
    Public ReadOnly Property GroupMemberID_Status_Evaluating_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Visibility for the "Evaluating" option, which matches code "E". Defaults to visible.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Evaluating")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_Considering
    ''' </summary>
    ''' <value>GroupMemberID_Status_Considering</value>
    Public ReadOnly Property GroupMemberID_Status_Considering_Visible As Boolean
        Get
            Dim retval As Boolean
            ' The key says "Considering", which is the text for code "L". The letter and the word
            ' differ, so the key follows the text, not the code.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Considering")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_ModificationRequested
    ''' </summary>
    ''' <value>GroupMemberID_Status_ModificationRequested</value>
    Public ReadOnly Property GroupMemberID_Status_ModificationRequested_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Visibility for "Modification Requested" (code "M"). Notspecified shows it, and any
            ' unexpected enum value hides it.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ModificationRequested")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_Offered
    ''' </summary>
    ''' <value>GroupMemberID_Status_Offered</value>
    Public ReadOnly Property GroupMemberID_Status_Offered_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Visibility for "Offered" (code "O"). No view-mode check applies to these option
            ' getters.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Offered")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_RequestedCancellation
    ''' </summary>
    ''' <value>GroupMemberID_Status_RequestedCancellation</value>
    Public ReadOnly Property GroupMemberID_Status_RequestedCancellation_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Visibility for "Requested Cancellation" (code "R"). The key,
            ' "RequestedCancellation", must match the hook's key exactly.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_RequestedCancellation")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_SubmittedAudition
    ''' </summary>
    ''' <value>GroupMemberID_Status_SubmittedAudition</value>
    Public ReadOnly Property GroupMemberID_Status_SubmittedAudition_Visible As Boolean
        Get
            Dim retval As Boolean
            ' The key is "SubmittedAudition", while the display text is "Submitted For Audition".
            ' Hooks must use the key form, not the display text.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_SubmittedAudition")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_ValidationRequired
    ''' </summary>
    ''' <value>GroupMemberID_Status_ValidationRequired</value>
    Public ReadOnly Property GroupMemberID_Status_ValidationRequired_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Visibility for "Validation Required" (code "V"). Defaults to visible.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_ValidationRequired")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_Waiting
    ''' </summary>
    ''' <value>GroupMemberID_Status_Waiting</value>
    Public ReadOnly Property GroupMemberID_Status_Waiting_Visible As Boolean
        Get
            Dim retval As Boolean
            ' The key ends in "Waiting", while the display text for code "W" is "Waiting List". As
            ' above, the key is what the hook sees.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Waiting")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the visibility of GroupMemberID_Status_Progressing
    ''' </summary>
    ''' <value>GroupMemberID_Status_Progressing</value>
    Public ReadOnly Property GroupMemberID_Status_Progressing_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Visibility for "Progressing" (code "Z"), the last option. It follows the same
            ' Hide/Show/Notspecified rule as the others.
            Select Case UserCodeCheckVisibility("GroupMemberID_Status_Progressing")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    retval = True

                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property


    ''' <summary>
    ''' Gets the value of GroupMemberID_StartDate
    ''' </summary>
    ''' <value>GroupMemberID_StartDate</value>
    <VSEditor("tblGroupMember", "StartDate")>
    Public ReadOnly Property GroupMemberID_StartDate As Date?
        Get
            ' Design mode returns a fixed date parsed from text, so the designer can show a
            ' formatted sample.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returns Nothing when no group member is linked, and the Formatted getter then
                ' yields "".
                Return Me.GroupMemberID_GroupMemberLK?.StartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the formatted value of GroupMemberID_StartDate
    ''' </summary>
    ''' <value>GroupMemberID_StartDate</value>
    Public ReadOnly Property GroupMemberID_StartDate_Formatted As String
        Get
            Dim retval As String = ""
            ' Hook first. If it declines and the date is missing, retval stays "" and the field
            ' shows blank.
            If Not UserGetFormattedValue("GroupMemberID_StartDate", retval) Then
                If Me.GroupMemberID_StartDate.HasValue Then
                    ' Formats with the current UI culture, so the month abbreviation follows that
                    ' culture. For example, 5 March 2024 in an English culture gives "05-Mar-24".
                    ' The nullable is formatted only after the HasValue check above.
                    retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_StartDate)
                End If
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_StartDate
    ''' </summary>
    ''' <value>GroupMemberID_StartDate</value>
    Public ReadOnly Property GroupMemberID_StartDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_StartDate", retval) Then
                ' Falls back to the language lookup with key "StartDate" and text "Start Date".
                retval = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_StartDate</value>
    Public ReadOnly Property GroupMemberID_StartDate_Visible As Boolean
        Get
            Dim retval As Boolean
            ' Same visibility pattern as the status field, but emptiness here is tested with
            ' HasValue instead of a comparison with "".
            Select Case UserCodeCheckVisibility("GroupMemberID_StartDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' In Create mode a missing start date hides the field. Any stored date,
                        ' even one far in the past, shows it.
                        If Not Me.GroupMemberID_StartDate.HasValue Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_FinishDate
    ''' </summary>
    ''' <value>GroupMemberID_FinishDate</value>
    <VSEditor("tblGroupMember", "FinishDate")>
    Public ReadOnly Property GroupMemberID_FinishDate As Date?
        Get
            ' Same fixed placeholder date as the start date, so both look alike in the designer.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Read through the same lookup link as the other fields; Nothing when the link is
                ' missing.
                Return Me.GroupMemberID_GroupMemberLK?.FinishDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the formatted value of GroupMemberID_FinishDate
    ''' </summary>
    ''' <value>GroupMemberID_FinishDate</value>
    Public ReadOnly Property GroupMemberID_FinishDate_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("GroupMemberID_FinishDate", retval) Then
                If Me.GroupMemberID_FinishDate.HasValue Then
                    ' Uses the same "dd-MMM-yy" pattern and UI culture as the start date, so the
                    ' two dates print in a matching style.
                    retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_FinishDate)
                End If
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_FinishDate
    ''' </summary>
    ''' <value>GroupMemberID_FinishDate</value>
    Public ReadOnly Property GroupMemberID_FinishDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_FinishDate", retval) Then
                ' Key "FinishDate" with text "Finish Date".
                retval = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_FinishDate</value>
    Public ReadOnly Property GroupMemberID_FinishDate_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_FinishDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' Hidden only when creating and the finish date has no value. Outside
                        ' Create mode it shows even when empty.
                        If Not Me.GroupMemberID_FinishDate.HasValue Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_Subject
    ''' </summary>
    ''' <value>GroupMemberID_Subject</value>
    <VSEditor("tblGroupMember", "Subject")>
    Public ReadOnly Property GroupMemberID_Subject As Guid?
        Get
            ' The Subject field is a nullable Guid and has no Formatted getter here. Design mode
            ' returns a fixed parsed Guid as its placeholder.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Passes the linked record's Subject through unchanged; Nothing when the link is
                ' missing.
                Return Me.GroupMemberID_GroupMemberLK?.Subject
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_Subject
    ''' </summary>
    ''' <value>GroupMemberID_Subject</value>
    Public ReadOnly Property GroupMemberID_Subject_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Subject", retval) Then
                ' Key and text are both "Subject".
                retval = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_Subject</value>
    Public ReadOnly Property GroupMemberID_Subject_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_Subject")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' HasValue is the only test. Any Guid counts as present, and only a null
                        ' one hides the field in Create mode.
                        If Not Me.GroupMemberID_Subject.HasValue Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_Part
    ''' </summary>
    ''' <value>GroupMemberID_Part</value>
    <VSEditor("tblGroupMember", "Part", MaxLength:=50)>
    Public ReadOnly Property GroupMemberID_Part As String
        Get
            ' The VSEditor attribute names table tblGroupMember, column Part and MaxLength 50.
            ' Nothing in these getters enforces that length.
            If Bootstrapper.IsDesignMode Then
                Return "(Part Value)"
            Else
                ' Returns the linked Part text as stored, or Nothing when there is no link.
                Return Me.GroupMemberID_GroupMemberLK?.Part
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_Part
    ''' </summary>
    ''' <value>GroupMemberID_Part</value>
    Public ReadOnly Property GroupMemberID_Part_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Part", retval) Then
                ' Key and text are both "Part".
                retval = XperiosLanguage.GetLanguageString("Part", "Part")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_Part</value>
    Public ReadOnly Property GroupMemberID_Part_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_Part")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' The comparison with "" is True for both Nothing and an empty string, so
                        ' either hides Part in Create mode.
                        If (Me.GroupMemberID_Part = "") Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_MemberNo
    ''' </summary>
    ''' <value>GroupMemberID_MemberNo</value>
    <VSEditor("tblGroupMember", "MemberNo", MaxLength:=20)>
    Public ReadOnly Property GroupMemberID_MemberNo As String
        Get
            ' MaxLength on the attribute is 20 for MemberNo. The design-mode placeholder text is
            ' longer than that but is only shown in the designer.
            If Bootstrapper.IsDesignMode Then
                Return "(MemberNo Value)"
            Else
                ' Null-propagated read of MemberNo from the linked record.
                Return Me.GroupMemberID_GroupMemberLK?.MemberNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_MemberNo
    ''' </summary>
    ''' <value>GroupMemberID_MemberNo</value>
    Public ReadOnly Property GroupMemberID_MemberNo_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_MemberNo", retval) Then
                ' Key "MemberNo" with text "Member No".
                retval = XperiosLanguage.GetLanguageString("MemberNo", "Member No")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_MemberNo</value>
    Public ReadOnly Property GroupMemberID_MemberNo_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_MemberNo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' Same emptiness rule as Part: in Create mode, Nothing or "" hides the
                        ' member number.
                        If (Me.GroupMemberID_MemberNo = "") Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_Notes
    ''' </summary>
    ''' <value>GroupMemberID_Notes</value>
    <VSEditor("tblGroupMember", "Notes", MaxLength:=255)>
    Public ReadOnly Property GroupMemberID_Notes As String
        Get
            ' Notes allows up to 255 characters per the attribute. The getter returns the stored
            ' text without trimming or truncating it.
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' Nothing when no group member is linked.
                Return Me.GroupMemberID_GroupMemberLK?.Notes
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_Notes
    ''' </summary>
    ''' <value>GroupMemberID_Notes</value>
    Public ReadOnly Property GroupMemberID_Notes_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Notes", retval) Then
                ' Key and text are both "Notes".
                retval = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_Notes</value>
    Public ReadOnly Property GroupMemberID_Notes_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_Notes")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' In Create mode blank notes are hidden. In other modes the notes show
                        ' even if blank.
                        If (Me.GroupMemberID_Notes = "") Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_Booker
    ''' </summary>
    ''' <value>GroupMemberID_Booker</value>
    <VSEditor("tblGroupMember", "Booker")>
    Public ReadOnly Property GroupMemberID_Booker As Guid?
        Get
            ' Booker is a nullable Guid like Subject, with the same kind of fixed parsed
            ' placeholder in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns the linked Booker value or Nothing.
                Return Me.GroupMemberID_GroupMemberLK?.Booker
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_Booker
    ''' </summary>
    ''' <value>GroupMemberID_Booker</value>
    Public ReadOnly Property GroupMemberID_Booker_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_Booker", retval) Then
                ' Key and text are both "Booker".
                retval = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_Booker</value>
    Public ReadOnly Property GroupMemberID_Booker_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_Booker")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' Only a null Booker hides the field, and only in Create mode.
                        If Not Me.GroupMemberID_Booker.HasValue Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_LeaveRequestNotificationDate
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestNotificationDate</value>
    <VSEditor("tblGroupMember", "LeaveRequestNotificationDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate As Date?
        Get
            ' Design mode returns the same fixed sample date used by the other date fields.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Read from the linked record; Nothing when there is no link.
                Return Me.GroupMemberID_GroupMemberLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the formatted value of GroupMemberID_LeaveRequestNotificationDate
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestNotificationDate</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("GroupMemberID_LeaveRequestNotificationDate", retval) Then
                If Me.GroupMemberID_LeaveRequestNotificationDate.HasValue Then
                    ' Same culture-dependent "dd-MMM-yy" formatting as the other dates. An empty
                    ' value leaves the result "".
                    retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_LeaveRequestNotificationDate)
                End If
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_LeaveRequestNotificationDate
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestNotificationDate</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveRequestNotificationDate", retval) Then
                ' The key is the full field name, but the fallback text is the shorter
                ' "Notification". This shows that the label text need not echo the key.
                retval = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestNotificationDate</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestNotificationDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' Hidden in Create mode while no notification date is set.
                        If Not Me.GroupMemberID_LeaveRequestNotificationDate.HasValue Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_LeaveRequestDate
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestDate</value>
    <VSEditor("tblGroupMember", "LeaveRequestDate")>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate As Date?
        Get
            ' Fixed placeholder date, used only when running in design mode.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Read from the linked record; Nothing when there is no link.
                Return Me.GroupMemberID_GroupMemberLK?.LeaveRequestDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the formatted value of GroupMemberID_LeaveRequestDate
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestDate</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Formatted As String
        Get
            Dim retval As String = ""
            If Not UserGetFormattedValue("GroupMemberID_LeaveRequestDate", retval) Then
                If Me.GroupMemberID_LeaveRequestDate.HasValue Then
                    ' Formatted like the other dates, using the current UI culture and a two-digit
                    ' year. For example, 31 December 1999 gives "31-Dec-99".
                    retval = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.GroupMemberID_LeaveRequestDate)
                End If
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_LeaveRequestDate
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestDate</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveRequestDate", retval) Then
                ' Key "LeaveRequestDate" with text "Leave Request Date".
                retval = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestDate</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestDate_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' Hidden in Create mode while no leave request date is set; other modes
                        ' show it even when empty.
                        If Not Me.GroupMemberID_LeaveRequestDate.HasValue Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_LeaveRequestInfo
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestInfo</value>
    <VSEditor("tblGroupMember", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo As String
        Get
            ' LeaveRequestInfo allows up to 1000 characters per the attribute. In design mode it
            ' returns placeholder text.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                ' Returns the linked text unchanged, or Nothing when there is no link.
                Return Me.GroupMemberID_GroupMemberLK?.LeaveRequestInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_LeaveRequestInfo
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestInfo</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveRequestInfo", retval) Then
                ' Key "LeaveRequestInfo" with text "Leave Request Info".
                retval = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets whether property is visible or not
    ''' </summary>
    ''' <value>GroupMemberID_LeaveRequestInfo</value>
    Public ReadOnly Property GroupMemberID_LeaveRequestInfo_Visible As Boolean
        Get
            Dim retval As Boolean
            Select Case UserCodeCheckVisibility("GroupMemberID_LeaveRequestInfo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    retval = False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    retval = True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode() = ViewModeEnum.Create) Then
                        ' Nothing and "" both count as empty here, so an unset info field is
                        ' hidden when creating.
                        If (Me.GroupMemberID_LeaveRequestInfo = "") Then
                            retval = False
                        Else
                            retval = True
                        End If
                    Else
                        retval = True
                    End If
                Case Else
                    retval = False
            End Select
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Gets the value of GroupMemberID_LeaveReasonInfo
    ''' </summary>
    ''' <value>GroupMemberID_LeaveReasonInfo</value>
    <VSEditor("tblGroupMember", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo As String
        Get
            ' LeaveReasonInfo has the same 1000-character attribute and the same placeholder
            ' pattern as LeaveRequestInfo.
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                ' Null-propagated read of LeaveReasonInfo from the linked group-member record.
                Return Me.GroupMemberID_GroupMemberLK?.LeaveReasonInfo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets the labeldsc of GroupMemberID_LeaveReasonInfo
    ''' </summary>
    ''' <value>GroupMemberID_LeaveReasonInfo</value>
    Public ReadOnly Property GroupMemberID_LeaveReasonInfo_Label As String
        Get
            Dim retval As String = ""
            If Not UserGetLabelDsc("GroupMemberID_LeaveReasonInfo", retval) Then
                ' Key "LeaveReasonInfo" with text "Leave Reason Info", used only when the label
                ' hook returns False.
                retval = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return retval
        End Get
    End Property

End Class
