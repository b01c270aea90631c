' Gives a view-model read-only display members for the fields of a previous study-member record,
' which is reached through PreviousStudyMember_StudyMemberLK. Each field has up to four members: a
' value property, a label, an optional formatted text and a visibility flag. The value property
' returns a fixed placeholder in design mode, Nothing when there is no lookup object, or otherwise
' the matching lookup property. Labels and formatted text first ask the user hooks UserGetLabelDsc
' or UserGetFormattedValue and fall back to built-in text only when the hook returns False.
' Visibility asks UserCodeCheckVisibility first and falls back to a ViewMode rule. No member
' stores state, so every getter recomputes its result on each read.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel
    Implements ITaskPanelViewModel

#Region " PreviousStudyMember_ViewModel "
#Region " PreviousStudyMember_Debtor "
    ''' <summary>
    ''' Decides whether the Debtor field is shown. No value property for it appears here; it is read
    ''' as a nullable through HasValue, so an empty debtor hides the field only when ViewMode is 0.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Debtor_Visible As Boolean
        Get
            ' The user hook gets the first say, using the field's name as its key. Hide and Show
            ' are final, and only Notspecified falls through to the data-driven rule below.
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When ViewMode is 0, an empty field is hidden. Any other ViewMode shows the
                    ' field even when it is empty.
                    If ViewMode = 0 Then
                        ' A debtor with no value gives HasValue False, so the field is hidden. Any
                        ' value, whatever it is, makes the field visible.
                        If Not PreviousStudyMember_Debtor.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' CheckVisibilityEnum member defaults to hidden until it is added here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region " PreviousStudyMember_ApplicationRef "
    ''' <summary>
    ''' The attribute ties this property to the ApplicationRef column of tblStudyMember and gives it
    ''' a MaxLength of 20. The property itself never checks the length.
    ''' </summary>
    <VSEditor("tblStudyMember", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property PreviousStudyMember_ApplicationRef As String
        Get
            ' In design mode a literal placeholder is returned, so the lookup is never touched at
            ' design time.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationRef Value)"
            Else
                ' The lookup is read into a local once, so the null test and the member read use
                ' the same instance within one call. Each call to the getter reads it again.
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                ' A missing lookup gives Nothing rather than an exception. The _Visible property
                ' below treats that as empty.
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.ApplicationRef
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the caption for ApplicationRef. The hook is handed result to fill, and the language
    ''' lookup runs only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_ApplicationRef_Label As String
        Get
            Dim result As String = ""
            ' When UserGetLabelDsc returns True, whatever it left in result is used as is,
            ' including an empty string. The built-in text is never mixed in.
            If Not UserGetLabelDsc("PreviousStudyMember_ApplicationRef", result) Then
                result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for ApplicationRef follows the shared pattern: hook first, then hidden only when
    ''' ViewMode is 0 and there is no text.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A VB string "=" treats Nothing as equal to "". Both a missing lookup and
                        ' an empty reference therefore hide the field when ViewMode is 0. A
                        ' reference of a single space is not equal to "" and stays visible.
                        If PreviousStudyMember_ApplicationRef = "" Then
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
#End Region

#Region " PreviousStudyMember_Status "
    ''' <summary>
    ''' Status is a one-character code, given a MaxLength of 1 by the attribute. The value
    ''' properties in this region return the raw code, and _Formatted turns it into text.
    ''' </summary>
    <VSEditor("tblStudyMember", "Status", MaxLength:=1)>
    Public ReadOnly Property PreviousStudyMember_Status As String
        Get
            ' The design-time placeholder is "A", one of the codes that _Formatted maps, so a
            ' designer shows real status text.
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.Status
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text unless the formatting hook supplies its own. For
    ''' example, "O" becomes "Offer Placed" and "R" becomes "Requested Cancellation".
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_Formatted As String
        Get
            Dim result As String = ""
            ' A True return from UserGetFormattedValue skips all the mapping below and keeps the
            ' hook's result.
            If Not UserGetFormattedValue("PreviousStudyMember_Status", result) Then
                ' A Nothing status, for instance with no lookup, gives an empty string instead of
                ' going into the Select Case.
                If PreviousStudyMember_Status Is Nothing Then
                    result = ""
                Else
                    ' Matching of the codes follows the project's Option Compare setting. Under
                    ' the default binary comparison, a lowercase "a" does not match "A".
                    Select Case PreviousStudyMember_Status
                        Case "A"
                            result = "Active"
                        Case "C"
                            result = "Cancelled"
                        Case "D"
                            result = "Offer Declined"
                        Case "E"
                            result = "Evaluating"
                        Case "M"
                            result = "Modification Requested"
                        Case "O"
                            result = "Offer Placed"
                        Case "P"
                            result = "Progressed"
                        Case "R"
                            result = "Requested Cancellation"
                        ' Any code not listed, such as an empty string or an unknown letter, shows
                        ' as blank rather than as the raw code.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Status_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_Status", result) Then
                result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The whole-field visibility for Status tests the raw code, not the formatted text. An unknown
    ''' code such as "X" is therefore still visible when ViewMode is 0, even though _Formatted shows
    ''' it as blank.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing counts as "" here, so a missing lookup hides Status when
                        ' ViewMode is 0.
                        If PreviousStudyMember_Status = "" Then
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
    ''' The per-status flags take no notice of ViewMode and of the current status. Each one asks
    ''' only its own hook key, and Notspecified means shown.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision, this status option is always visible, unlike the
                    ' field-level flags, which can hide when ViewMode is 0.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Active flag, keyed on "PreviousStudyMember_Status_Cancelled". Only the hook
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_Cancelled")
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
    ''' Keyed on "PreviousStudyMember_Status_OfferDeclined", which pairs with code "D". The key
    ''' string must match what the hook expects exactly.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_OfferDeclined")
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

    Public ReadOnly Property PreviousStudyMember_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_Evaluating")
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
    ''' Keyed on "PreviousStudyMember_Status_ModificationRequested", which pairs with code "M" in
    ''' _Formatted.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_ModificationRequested")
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

    Public ReadOnly Property PreviousStudyMember_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_OfferPlaced")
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
    ''' The hook key here uses ProgressedToNextStudy, while code "P" is shown as "Progressed". A
    ''' hook must use this exact key to control the flag.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_ProgressedToNextStudy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_ProgressedToNextStudy")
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
    ''' The last of the eight per-status flags. Only a Hide from the hook, or an unhandled enum
    ''' value, turns it off.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Status_RequestedCancellation")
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
#End Region

#Region " PreviousStudyMember_AuditionApplicant "
    ''' <summary>
    ''' AuditionApplicant is a nullable Guid read from the lookup. Its design-time placeholder is a
    ''' fixed Guid parsed from a literal.
    ''' </summary>
    <VSEditor("tblStudyMember", "AuditionApplicant")>
    Public ReadOnly Property PreviousStudyMember_AuditionApplicant As Guid?
        Get
            ' Guid.Parse runs on each design-mode read. The literal is well formed, so it parses
            ' without error.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' The lookup's nullable value is passed through unchanged, so a missing value
                    ' still has HasValue False for the visibility test.
                    Return lk.AuditionApplicant
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_AuditionApplicant_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_AuditionApplicant", result) Then
                result = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' For Guid fields the empty test is HasValue, so a missing lookup and a null column both hide
    ''' the field when ViewMode is 0.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not PreviousStudyMember_AuditionApplicant.HasValue Then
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
#End Region

#Region " PreviousStudyMember_Notes "
    ''' <summary>
    ''' Notes has a MaxLength of 250 in the attribute. It is returned from the lookup without
    ''' trimming or truncating.
    ''' </summary>
    <VSEditor("tblStudyMember", "Notes", MaxLength:=250)>
    Public ReadOnly Property PreviousStudyMember_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.Notes
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Notes_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_Notes", result) Then
                result = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing and "" both hide Notes when ViewMode is 0, but text made only of
                        ' whitespace is shown.
                        If PreviousStudyMember_Notes = "" Then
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
#End Region

#Region " PreviousStudyMember_LeaveRequestDate "
    ''' <summary>
    ''' LeaveRequestDate is a nullable Date. The design-time value comes from CDate on a literal,
    ''' and the result depends on the culture when parsed.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestDate")>
    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses using the current culture's rules, so the month name in the literal
                ' must be recognised by that culture for design mode to load.
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.LeaveRequestDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the leave request date as a two-digit day, an abbreviated month name and a two-digit
    ''' year, joined by hyphens. Day 7 shows as "07", and the month text comes from the UI culture.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Formatted As String
        Get
            Dim result As String = ""
            ' The hook can replace the date text entirely. Its result is kept even when the date
            ' itself is empty.
            If Not UserGetFormattedValue("PreviousStudyMember_LeaveRequestDate", result) Then
                ' Without a date the result stays "", so the view never shows a formatted
                ' placeholder for a missing date.
                If PreviousStudyMember_LeaveRequestDate.HasValue Then
                    ' The nullable is boxed to its underlying Date here, because HasValue is True,
                    ' and the custom format applies to it. CurrentUICulture, not CurrentCulture,
                    ' chooses the month abbreviation.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_LeaveRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveRequestDate", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A date field is hidden only when ViewMode is 0 and the date is missing. The date's value,
    ''' however early, has no effect.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If Not PreviousStudyMember_LeaveRequestDate.HasValue Then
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
#End Region

#Region " PreviousStudyMember_LeaveRequestInfo "
    ''' <summary>
    ''' LeaveRequestInfo allows up to 255 characters according to the attribute. It follows the same
    ''' string pattern as Notes.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.LeaveRequestInfo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveRequestInfo", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' Nothing counts as "", so a missing lookup or empty info hides this field
                        ' when ViewMode is 0.
                        If PreviousStudyMember_LeaveRequestInfo = "" Then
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
#End Region

#Region " PreviousStudyMember_LeaveReason "
    ''' <summary>
    ''' LeaveReason is held as a nullable Guid rather than as text. This region gives no formatted
    ''' text for it, only the raw value, a label and visibility.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReason")>
    Public ReadOnly Property PreviousStudyMember_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    ' The Guid? from the lookup is returned as is. A null reason stays null rather
                    ' than becoming an empty Guid.
                    Return lk.LeaveReason
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveReason", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A null reason hides the field when ViewMode is 0. Any Guid, including
                        ' the parsed placeholder, makes it visible.
                        If Not PreviousStudyMember_LeaveReason.HasValue Then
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
#End Region

#Region " PreviousStudyMember_LeaveReasonInfo "
    ''' <summary>
    ''' LeaveReasonInfo is free text of up to 255 characters. It sits beside the Guid-based
    ''' LeaveReason but is read and shown on its own.
    ''' </summary>
    <VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.LeaveReasonInfo
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_LeaveReasonInfo", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' String equality with "" covers both Nothing and an empty string here.
                        If PreviousStudyMember_LeaveReasonInfo = "" Then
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
#End Region

#Region " PreviousStudyMember_FinishDate "
    ''' <summary>
    ''' FinishDate uses the same nullable-date pattern as LeaveRequestDate. A missing lookup gives
    ''' Nothing, not a minimum date.
    ''' </summary>
    <VSEditor("tblStudyMember", "FinishDate")>
    Public ReadOnly Property PreviousStudyMember_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.FinishDate
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives the finish date in the same dd-MMM-yy form. Changing the format string here does not
    ''' affect the other date fields, which each have their own copy.
    ''' </summary>
    Public ReadOnly Property PreviousStudyMember_FinishDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_FinishDate", result) Then
                If PreviousStudyMember_FinishDate.HasValue Then
                    ' Formatting goes through the culture of the current thread, so the same date
                    ' can show different month text on threads with different UI cultures.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_FinishDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_FinishDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_FinishDate", result) Then
                result = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A missing finish date hides the field only when ViewMode is 0.
                        If Not PreviousStudyMember_FinishDate.HasValue Then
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
#End Region

#Region " PreviousStudyMember_InvoiceTransID "
    ''' <summary>
    ''' InvoiceTransID is a nullable Guid. Like the other Guid fields here, it has no formatted text
    ''' member.
    ''' </summary>
    <VSEditor("tblStudyMember", "InvoiceTransID")>
    Public ReadOnly Property PreviousStudyMember_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.InvoiceTransID
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_InvoiceTransID", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InvoiceTransID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' HasValue False, from a missing lookup or a null ID, hides the field when
                        ' ViewMode is 0.
                        If Not PreviousStudyMember_InvoiceTransID.HasValue Then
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
#End Region

#Region " PreviousStudyMember_OfferDate "
    ''' <summary>
    ''' OfferDate is read through the same lookup, so it is Nothing whenever
    ''' PreviousStudyMember_StudyMemberLK is Nothing.
    ''' </summary>
    <VSEditor("tblStudyMember", "OfferDate")>
    Public ReadOnly Property PreviousStudyMember_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.OfferDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_OfferDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_OfferDate", result) Then
                If PreviousStudyMember_OfferDate.HasValue Then
                    ' A date is only formatted when one exists. The two-digit year drops the
                    ' century, so two dates exactly a century apart give the same text.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_OfferDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_OfferDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_OfferDate", result) Then
                result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A missing offer date hides the field when ViewMode is 0. In any other
                        ' mode it is shown even when blank.
                        If Not PreviousStudyMember_OfferDate.HasValue Then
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
#End Region

#Region " PreviousStudyMember_InviteDate "
    ''' <summary>
    ''' InviteDate is the last field in the region and follows the nullable-date pattern:
    ''' placeholder, lookup value or Nothing.
    ''' </summary>
    <VSEditor("tblStudyMember", "InviteDate")>
    Public ReadOnly Property PreviousStudyMember_InviteDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lk As LKStudyMemberViewModel = PreviousStudyMember_StudyMemberLK
                If lk Is Nothing Then
                    Return Nothing
                Else
                    Return lk.InviteDate
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InviteDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("PreviousStudyMember_InviteDate", result) Then
                If PreviousStudyMember_InviteDate.HasValue Then
                    ' Uses the same dd-MMM-yy format and UI culture as the other date fields. With
                    ' an English UI culture, for example, the month shows as a three-letter
                    ' abbreviation.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PreviousStudyMember_InviteDate)
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InviteDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PreviousStudyMember_InviteDate", result) Then
                result = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PreviousStudyMember_InviteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PreviousStudyMember_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        ' A missing invite date hides the field when ViewMode is 0.
                        If Not PreviousStudyMember_InviteDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' As in every visibility getter here, an enum value the Select does not handle
                    ' hides the field.
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region
End Class
