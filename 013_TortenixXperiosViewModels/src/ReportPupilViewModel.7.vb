' Exposes fields of the record held in EventDelegate_EventDelegateLK as read-only view-model
' properties, each paired with Label and Visible companions, and some with a Formatted one. Every
' value property reads the record through a null-conditional access, so it yields Nothing
' (Date.MinValue for the application time) when no record is loaded, and returns a fixed value
' while Bootstrapper.IsDesignMode is True. Label and Formatted properties ask the UserGetLabelDsc
' or UserGetFormattedValue hook first and use built-in text only when the hook returns False.
' Visible properties ask UserCodeCheckVisibility first; only on Notspecified does this code
' decide, usually hiding empty values in List view mode. Everything is computed on each read, so
' results follow the current record, ViewMode and UI culture at that moment.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports SkiaSharp
Imports VelneNor.SDK
Imports Tortenix.Xperios.Core.DAO

Partial Public Class ReportPupilViewModel

#Region "VMProperties"

    ''' <summary>
    ''' Field visibility for the pupil ID: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins; with Notspecified, List mode shows it only when EventDelegate_PupilID has a value and
    ''' every other mode shows it; any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property EventDelegate_PupilID_Visible As Boolean
        Get
            ' The key is a literal, not derived from the property name, so renaming the property
            ' does not change the key sent to UserCodeCheckVisibility.
            Select Case UserCodeCheckVisibility("EventDelegate_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode only matters when user code leaves the decision open; a Show or
                    ' Hide from the hook overrides it in every mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_PupilID.HasValue
                        Case Else
                            Return True
                    End Select
                ' An enum value outside the three handled ones hides the field rather than raising
                ' an error.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor value from the loaded record; Nothing when EventDelegate_EventDelegateLK is Nothing,
    ''' and a fixed Guid in design mode without touching the record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Debtor")>
    Public ReadOnly Property EventDelegate_Debtor As Guid?
        Get
            ' The design-mode check runs before the record is read, so in the designer this getter
            ' never evaluates EventDelegate_EventDelegateLK.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. makes a missing record yield Nothing instead of throwing a
            ' NullReferenceException; a loaded record with no Debtor also yields Nothing, and the
            ' two cases cannot be told apart here.
            Return Me.EventDelegate_EventDelegateLK?.Debtor
        End Get
    End Property

    ''' <summary>
    ''' Label text: if UserGetLabelDsc returns True, ls is returned as that call left it; otherwise
    ''' XperiosLanguage.GetLanguageString is asked with "Debtor" as both arguments.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Debtor_Label As String
        Get
            ' ls starts empty, so a True result from the hook that leaves ls untouched yields an
            ' empty label.
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_Debtor", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' Same decision as the pupil ID visibility; in List mode Debtor must have a value, so a
    ''' missing record hides it.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            ' In design mode the fixed Guid is a non-Nothing Guid?, so HasValue is
                            ' True and List mode shows the field there.
                            Return EventDelegate_Debtor.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Booker value read from the record the same way as Debtor, with the same fixed Guid in design
    ''' mode.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Booker")>
    Public ReadOnly Property EventDelegate_Booker As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.EventDelegate_EventDelegateLK?.Booker
        End Get
    End Property

    ''' <summary>
    ''' Label for Booker, from the hook or from XperiosLanguage with "Booker" as both arguments.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Booker_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_Booker", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' Booker visibility; List mode needs a non-Nothing Guid, other modes show it unless the hook
    ''' says Hide.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Booker")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_Booker.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-letter status code from the record; MaxLength 1 in VSEditor fits the single-letter codes
    ''' that EventDelegate_Status_Formatted decodes. Design mode returns "A", which formats as
    ''' "Active".
    ''' </summary>
    <VSEditor("tblEventDelegate", "Status", MaxLength:=1)>
    Public ReadOnly Property EventDelegate_Status As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "A"
            End If
            Return Me.EventDelegate_EventDelegateLK?.Status
        End Get
    End Property


    ''' <summary>
    ''' Turns the status code into display text unless UserGetFormattedValue supplies it; these
    ''' texts are returned as literals, not looked up through XperiosLanguage as the labels are.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Formatted As String
        Get
            Dim ls As String = ""

            ' A True result returns ls as the hook left it, skipping the code table entirely.
            If UserGetFormattedValue("EventDelegate_Status", ls) = False Then
                Select Case EventDelegate_Status
                    ' VB string comparison treats Nothing and "" as equal, so both a missing
                    ' record and an empty code land here and reach the final Return with an empty
                    ' string.
                    Case Nothing : ls = ""
                    ' Each matched code returns at once; for example "C" returns "Cancelled"
                    ' without reaching the Return below.
                    Case "A" : Return "Active"
                    Case "C" : Return "Cancelled"
                    Case "D" : Return "Offer Declined"
                    Case "E" : Return "Evaluation Required"
                    Case "I" : Return "Invited from Waiting List"
                    Case "M" : Return "Modification Requested"
                    Case "O" : Return "OfferedPlace"
                    Case "P" : Return "Rejected - Pending Cancellation"
                    Case "R" : Return "RequestedCancellation"
                    Case "U" : Return "Upload Evidense"
                    Case "W" : Return "Waiting List"
                    ' Any code not listed gives an empty string, so an unknown letter shows as
                    ' blank text.
                    Case Else : Return ""
                End Select
            End If
            ' Reached only when the hook supplied ls or the code was Nothing or empty, since every
            ' matched code has already returned.
            Return ls

        End Get
    End Property

    ''' <summary>
    ''' Status label, hook first, then XperiosLanguage with "Status" as both arguments.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_Status", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' Status field visibility; List mode tests the string with a comparison instead of HasValue.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            ' VB compares Nothing as "", so Nothing > "" is False, while any
                            ' non-empty code such as "A" is greater than "" and gives True; the
                            ' field is hidden in List mode when no status is set.
                            Return EventDelegate_Status > ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the Active status entry: Hide and Show from the hook decide it, and
    ''' Notspecified gives True in every view mode, unlike the field-level Visible properties that
    ''' depend on ViewMode. This and the ten properties after it share this form with different
    ''' keys, eleven in all, the same count as the codes decoded in EventDelegate_Status_Formatted.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No value test applies here, so a missing record does not hide this entry.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Cancelled entry; same three-way decision as Active, keyed "EventDelegate_Status_Cancelled".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Cancelled")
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
    ''' Offer-declined entry; only an explicit Hide, or an enum value outside the three handled,
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferDeclined")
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
    ''' Evaluation-required entry, shown by default in all view modes.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_EvaluationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_EvaluationRequired")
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
    ''' Invited entry; its key ends in "Invited", shorter than the wording of the formatted text.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Invited_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Invited")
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
    ''' Modification-requested entry, same three-way decision with a default of True.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_ModificationRequested")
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
    ''' Offered-place entry; visible unless the hook answers Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_OfferedPlace_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_OfferedPlace")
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
    ''' Rejected-pending-cancellation entry, keyed
    ''' "EventDelegate_Status_RejectedPendingCancellation".
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_RejectedPendingCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_RejectedPendingCancellation")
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
    ''' Requested-cancellation entry; its key differs from the Cancelled entry's, so the hook can
    ''' answer for each separately.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_RequestedCancellation")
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
    ''' Upload-evidence entry, defaulting to visible when user code gives no answer.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_UploadEvidence_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_UploadEvidence")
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
    ''' Waiting entry; its key ends in "Waiting", shorter than the "Waiting List" text.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_Status_Waiting")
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
    ''' Start date from the record as Date?; Nothing when no record is loaded, and a fixed date in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblEventDelegate", "StartDate")>
    Public ReadOnly Property EventDelegate_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.EventDelegate_EventDelegateLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Formats the start date with the pattern dd-MMM-yy: two-digit day, the culture's abbreviated
    ''' month name, two-digit year, joined by literal hyphens; Nothing yields an empty string.
    ''' </summary>
    Public ReadOnly Property EventDelegate_StartDate_Formatted As String
        Get
            Dim ls As String = ""

            If UserGetFormattedValue("EventDelegate_StartDate", ls) = False Then
                If EventDelegate_StartDate.HasValue Then
                    ' The culture is passed explicitly, so the month abbreviation follows
                    ' CurrentUICulture rather than the thread's CurrentCulture.
                    ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventDelegate_StartDate)
                End If
            End If
            Return ls

        End Get
    End Property


    ''' <summary>
    ''' Start date label via the hook or XperiosLanguage key "StartDate" with "Start Date".
    ''' </summary>
    Public ReadOnly Property EventDelegate_StartDate_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_StartDate", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' List mode shows the start date only when it has a value; other modes show it unless the hook
    ''' says Hide.
    ''' </summary>
    Public ReadOnly Property EventDelegate_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_StartDate.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finish date, read like the start date with the same design-mode value.
    ''' </summary>
    <VSEditor("tblEventDelegate", "FinishDate")>
    Public ReadOnly Property EventDelegate_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.EventDelegate_EventDelegateLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' Same format and culture rules as the start date; an empty string when FinishDate is Nothing
    ''' and the hook returns False.
    ''' </summary>
    Public ReadOnly Property EventDelegate_FinishDate_Formatted As String
        Get
            Dim ls As String = ""

            If UserGetFormattedValue("EventDelegate_FinishDate", ls) = False Then
                If EventDelegate_FinishDate.HasValue Then
                    ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventDelegate_FinishDate)
                End If
            End If
            Return ls

        End Get
    End Property


    ''' <summary>
    ''' Label via key "FinishDate" with "Finish Date".
    ''' </summary>
    Public ReadOnly Property EventDelegate_FinishDate_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_FinishDate", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' Finish date visibility; List mode needs HasValue.
    ''' </summary>
    Public ReadOnly Property EventDelegate_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_FinishDate.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Leave request date from the record, Nothing if no record is loaded.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveRequestDate")>
    Public ReadOnly Property EventDelegate_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            Return Me.EventDelegate_EventDelegateLK?.LeaveRequestDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted like the other dates: hook first, then dd-MMM-yy only when a value exists.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Formatted As String
        Get
            Dim ls As String = ""

            If UserGetFormattedValue("EventDelegate_LeaveRequestDate", ls) = False Then
                If EventDelegate_LeaveRequestDate.HasValue Then
                    ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventDelegate_LeaveRequestDate)
                End If
            End If
            Return ls

        End Get
    End Property


    ''' <summary>
    ''' Label via key "LeaveRequestDate" with "Leave Request Date".
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveRequestDate", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' List-mode visibility requires a value.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_LeaveRequestDate.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text info limited to 1000 characters in VSEditor; design mode returns a literal naming
    ''' the column.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveRequestInfo Value)"
            End If
            Return Me.EventDelegate_EventDelegateLK?.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' Label via key "LeaveRequestInfo" with "Leave Request Info".
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveRequestInfo", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' Text visibility uses &gt; "" like Status, so Nothing or an empty string hides it in List
    ''' mode.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            ' Whitespace-only text such as " " compares greater than "", so it
                            ' still counts as present.
                            Return EventDelegate_LeaveRequestInfo > ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Leave reason text, same shape as LeaveRequestInfo with its own 1000-character limit.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonInfo Value)"
            End If
            Return Me.EventDelegate_EventDelegateLK?.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' Label via key "LeaveReasonInfo" with "Leave Reason Info".
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveReasonInfo", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' Hidden in List mode when the text is Nothing or empty.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_LeaveReasonInfo > ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Leave reason as Guid? from the record, separate from the LeaveReasonInfo text.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveReason")>
    Public ReadOnly Property EventDelegate_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.EventDelegate_EventDelegateLK?.LeaveReason
        End Get
    End Property

    ''' <summary>
    ''' Label via key "LeaveReason" with "Leave Reason".
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveReason_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_LeaveReason", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' List mode needs a Guid value; Nothing hides the field.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_LeaveReason.HasValue
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other dates this one is a non-nullable Date, so it cannot report a missing value
    ''' through HasValue.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ApplicationDateTime")>
    Public ReadOnly Property EventDelegate_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If
            ' If no record is loaded, ?. gives Nothing, which reads as Date.MinValue,
            ' 01-Jan-0001 00:00, not an empty value.
            Return If(Me.EventDelegate_EventDelegateLK?.ApplicationDateTime, Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Without a HasValue check, the fallback formats Date.MinValue like any other date when no
    ''' record is loaded, instead of giving an empty string; dd-MMM-yy also drops the time of day.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Formatted As String
        Get
            Dim ls As String = ""

            If UserGetFormattedValue("EventDelegate_ApplicationDateTime", ls) = False Then
                ls = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventDelegate_ApplicationDateTime)
            End If
            Return ls

        End Get
    End Property


    Public ReadOnly Property EventDelegate_ApplicationDateTime_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_ApplicationDateTime", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If

            Return ls
        End Get
    End Property


    Public ReadOnly Property EventDelegate_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            ' Nothing converts to Date.MinValue for this comparison, so the result
                            ' is True for any other date and False when no record is loaded; a
                            ' stored value equal to Date.MinValue would hide the field as well.
                            Return EventDelegate_ApplicationDateTime <> Nothing
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Application reference limited to 20 characters in VSEditor; Nothing when no record is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property EventDelegate_ApplicationRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ApplicationRef Value)"
            End If
            Return Me.EventDelegate_EventDelegateLK?.ApplicationRef
        End Get
    End Property

    ''' <summary>
    ''' Label via key "ApplicationRef" with "Application Ref".
    ''' </summary>
    Public ReadOnly Property EventDelegate_ApplicationRef_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_ApplicationRef", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If

            Return ls
        End Get
    End Property


    ''' <summary>
    ''' Hidden in List mode when the reference is Nothing or empty, by the same &gt; "" test as the
    ''' other strings.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.List
                            Return EventDelegate_ApplicationRef > ""
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount code Guid? from the record, with the same fixed Guid in design mode as the other
    ''' Guid values.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DiscountCodeID")>
    Public ReadOnly Property EventDelegate_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.EventDelegate_EventDelegateLK?.DiscountCodeID
        End Get
    End Property

    ''' <summary>
    ''' Label via the hook, or XperiosLanguage key "DiscountCodeID" with "Discount Code ID".
    ''' </summary>
    Public ReadOnly Property EventDelegate_DiscountCodeID_Label As String
        Get
            Dim ls As String = ""
            If UserGetLabelDsc("EventDelegate_DiscountCodeID", ls) = False Then
                ls = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If

            Return ls
        End Get
    End Property


#End Region
End Class
