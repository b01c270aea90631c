' Exposes fields of the event linked to this delegate as read-only properties of
' EventDelegateViewModel, each backed by the LKEventViewModel returned from EventID_EventLK. Each
' field has a value getter, a Label, usually a Visible, and for coded or date fields a Formatted
' companion. Value getters return a fixed value in design mode, fall back to Nothing or the type's
' default when no event is linked, and otherwise pass the event's value through. Formatted, Label
' and Visible first ask a user-code hook (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) and only use the built-in rule when the hook declines. No state is
' stored here, so every get re-reads EventID_EventLK.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.eActivityBookings


Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Over Capacity Option
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Formatted As String
        Get
            ' output starts empty and is only meaningful if the hook returns True. In that case
            ' the hook's text is returned unchanged and the built-in code table below is skipped.
            Dim output As String = ""
            If UserGetFormattedValue("EventID_OverCapacityOption", output) = False Then
                ' The built-in table maps the stored integer to fixed English text. For example, 3
                ' gives "Add to waiting list" and 1 gives "Dont Allow".
                Select Case Me.EventID_OverCapacityOption
                    Case 1
                        Return "Dont Allow"
                    Case 2
                        Return "Allow"
                    Case 3
                        Return "Add to waiting list"
                End Select
                ' Codes outside 1 to 3, such as 0 or 4, produce an empty string rather than an
                ' error, so a new code shows blank until this table is extended.
                Return ""
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_OverCapacityOption_Label As String
        Get
            Dim output As String = ""
            ' A True result from UserGetLabelDsc means output already holds an overriding caption.
            ' Only on False is the localised string fetched.
            If UserGetLabelDsc("EventID_OverCapacityOption", output) = False Then
                ' The override key carries the EventID_ prefix, but the language key is the bare
                ' column name, with the English text as the fallback passed to GetLanguageString.
                output = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_OverCapacityOption_Visible As Boolean
        Get
            ' The hook's answer wins outright: Hide gives False and Show gives True. Only
            ' Notspecified reaches the default rule, and any other enum value falls through to the
            ' final Return False.
            Select Case Me.UserCodeCheckVisibility("EventID_OverCapacityOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only Case Else, so under Notspecified the field is
                    ' visible in every view mode. It has no List-mode hiding of empty values like
                    ' the nullable and date fields below.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_OverCapacityOption_DontAllow_Visible As Boolean
        Get
            ' Each option of the over-capacity choice has its own visibility key, formed by
            ' appending the option name to the field key. This lets user code hide a single
            ' choice. Unless the hook says Hide, the option defaults to visible.
            Select Case Me.UserCodeCheckVisibility("EventID_OverCapacityOption_DontAllow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_OverCapacityOption_Allow_Visible As Boolean
        Get
            ' Same rule as the other option keys. It does not consult
            ' EventID_OverCapacityOption_Visible, so hiding the whole field does not change this
            ' value.
            Select Case Me.UserCodeCheckVisibility("EventID_OverCapacityOption_Allow")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            ' The key suffix here is AddToWaitingList, which matches code 3 in the Formatted table
            ' above.
            Select Case Me.UserCodeCheckVisibility("EventID_OverCapacityOption_AddToWaitingList")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Ledger Code
    ''' </summary>
    <VSEditor("tblEvent", "LedgerCode")>
    Public ReadOnly Property EventID_LedgerCode As System.Guid
        Get
            ' In design mode a fixed Guid is returned before EventID_EventLK is read, so no linked
            ' event is needed.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The linked event is fetched on every get. Nothing is cached in this file, so the
            ' value follows whatever EventID_EventLK currently returns.
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                ' LedgerCode is a non-nullable Guid, so a missing event yields the default Guid
                ' rather than Nothing. Callers cannot tell "no event" apart from a stored default
                ' value.
                Return New System.Guid()
            End If
            Return item.LedgerCode
        End Get
    End Property
    Public ReadOnly Property EventID_LedgerCode_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_LedgerCode", output) = False Then
                output = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_LedgerCode_Visible As Boolean
        Get
            ' Unlike the nullable Guid fields, LedgerCode has no List-mode rule. Under
            ' Notspecified it is shown in every view mode, even when no event is linked.
            Select Case Me.UserCodeCheckVisibility("EventID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Event Status
    ''' </summary>
    <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
    Public ReadOnly Property EventID_EventStatus As String
        Get
            ' The MaxLength of 1 in the attribute matches the single-letter codes decoded by
            ' EventID_EventStatus_Formatted. The design-mode value "C" decodes there as
            ' "Cancelled".
            If Bootstrapper.IsDesignMode Then
                Return "C"
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                ' A missing event gives Nothing, not an empty string. The Formatted and Visible
                ' properties below handle both.
                Return Nothing
            End If
            Return item.EventStatus
        End Get
    End Property
    Public ReadOnly Property EventID_EventStatus_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("EventID_EventStatus", output) = False Then
                ' Nothing is turned into an empty string before the code table is consulted, so no
                ' event shows as blank text.
                If (Me.EventID_EventStatus Is Nothing) Then
                    Return ""
                End If
                ' Each stored letter maps to a word: "L" gives "Live" and "P" gives "Pending". Any
                ' other letter, or an empty string, falls through to the empty result below.
                Select Case Me.EventID_EventStatus
                    Case "C"
                        Return "Cancelled"
                    Case "L"
                        Return "Live"
                    Case "P"
                        Return "Pending"
                End Select
                Return ""
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_EventStatus_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_EventStatus", output) = False Then
                output = XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_EventStatus_Visible As Boolean
        Get
            ' Only in List mode does the value decide visibility. Edit and other modes show the
            ' field even when it is empty.
            Select Case Me.UserCodeCheckVisibility("EventID_EventStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.eViewMode.List
                            ' Under Visual Basic string comparison, Nothing equals "". A status of
                            ' Nothing from a missing event is therefore hidden in List mode, just
                            ' like an empty status.
                            If Me.EventID_EventStatus = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_EventStatus_Cancelled_Visible As Boolean
        Get
            ' Visibility for the single "Cancelled" choice of the status field. It defaults to
            ' visible unless the hook returns Hide.
            Select Case Me.UserCodeCheckVisibility("EventID_EventStatus_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_EventStatus_Live_Visible As Boolean
        Get
            ' Same per-option pattern for the "Live" status choice. The key suffix matches the
            ' word returned for code "L".
            Select Case Me.UserCodeCheckVisibility("EventID_EventStatus_Live")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_EventStatus_Pending_Visible As Boolean
        Get
            ' Same per-option pattern for the "Pending" status choice, matching code "P".
            Select Case Me.UserCodeCheckVisibility("EventID_EventStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Activity Cancel Reason
    ''' </summary>
    <VSEditor("tblEvent", "ActivityCancelReason")>
    Public ReadOnly Property EventID_ActivityCancelReason As System.Nullable(Of System.Guid)
        Get
            ' The design-mode value is a Guid with HasValue set, so in design mode the List-mode
            ' rule in EventID_ActivityCancelReason_Visible does not hide this field.
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                ' Returning Nothing from a Nullable(Of Guid) property yields a value with HasValue
                ' False. That is what the Is Nothing test in the matching Visible property
                ' detects.
                Return Nothing
            End If
            ' The event's nullable value is passed through as is, so an event with no cancel
            ' reason also reads as Nothing.
            Return item.ActivityCancelReason
        End Get
    End Property
    Public ReadOnly Property EventID_ActivityCancelReason_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_ActivityCancelReason", output) = False Then
                output = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_ActivityCancelReason_Visible As Boolean
        Get
            ' Same hook-first rule as the other Visible properties. Only Notspecified falls
            ' through to the view-mode check.
            Select Case Me.UserCodeCheckVisibility("EventID_ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        ' Select Case True picks the first Case whose expression is True. Here
                        ' that means List mode is tested first and every other mode goes to Case
                        ' Else.
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' Is Nothing on a Nullable(Of Guid) is True when it has no value. In
                            ' List mode the field is hidden both when no event is linked and when
                            ' the event has no cancel reason.
                            If Me.EventID_ActivityCancelReason Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Created By
    ''' </summary>
    <VSEditor("tblEvent", "CreatedBy")>
    Public ReadOnly Property EventID_CreatedBy As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same fetch-and-fallback as the other value getters. A missing event yields Nothing
            ' here because the type is nullable.
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return Nothing
            End If
            ' The event's nullable value is passed through unchanged.
            Return item.CreatedBy
        End Get
    End Property
    Public ReadOnly Property EventID_CreatedBy_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_CreatedBy", output) = False Then
                output = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_CreatedBy_Visible As Boolean
        Get
            ' In List mode CreatedBy is hidden when it has no value. In all other modes it is
            ' shown, subject to the hook.
            Select Case Me.UserCodeCheckVisibility("EventID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' A missing event and an event with no creator both make this test
                            ' True.
                            If Me.EventID_CreatedBy Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Approved By
    ''' </summary>
    <VSEditor("tblEvent", "ApprovedBy")>
    Public ReadOnly Property EventID_ApprovedBy As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same fetch pattern as CreatedBy. A missing event gives Nothing.
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return Nothing
            End If
            ' An event not yet approved passes its empty nullable value straight through.
            Return item.ApprovedBy
        End Get
    End Property
    Public ReadOnly Property EventID_ApprovedBy_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_ApprovedBy", output) = False Then
                output = XperiosLanguage.GetLanguageString("ApprovedBy", "Approved By")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_ApprovedBy_Visible As Boolean
        Get
            ' Mirrors EventID_CreatedBy_Visible: the hook wins, then List mode hides a field with
            ' no value.
            Select Case Me.UserCodeCheckVisibility("EventID_ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' In List mode this hides rows where ApprovedBy has no value, whether
                            ' or not an event is linked.
                            If Me.EventID_ApprovedBy Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VAT Code
    ''' </summary>
    <VSEditor("tblEvent", "VATCode")>
    Public ReadOnly Property EventID_VATCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' VATCode is a non-nullable Guid, so like LedgerCode it falls back to the default Guid
            ' when no event is linked.
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                ' The fallback is the default Guid, not Nothing, which the declared type cannot
                ' hold.
                Return New System.Guid()
            End If
            Return item.VATCode
        End Get
    End Property
    Public ReadOnly Property EventID_VATCode_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_VATCode", output) = False Then
                ' The fallback English text is passed to GetLanguageString exactly as written
                ' here.
                output = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_VATCode_Visible As Boolean
        Get
            ' Like LedgerCode, VATCode has no List-mode rule. Under Notspecified it is shown in
            ' every view mode.
            Select Case Me.UserCodeCheckVisibility("EventID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Applicants Require Approval
    ''' </summary>
    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public ReadOnly Property EventID_ApplicantsRequireApproval As System.Boolean
        Get
            ' Both design mode and a missing event give False, so callers cannot tell them apart
            ' from an event that genuinely does not require approval.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return False
            End If
            ' For a linked event, the stored flag is returned unchanged.
            Return item.ApplicantsRequireApproval
        End Get
    End Property
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_ApplicantsRequireApproval", output) = False Then
                output = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible As Boolean
        Get
            ' Boolean fields have no List-mode emptiness test. Under Notspecified they are shown
            ' in every view mode, even when the value is False.
            Select Case Me.UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Evidence Required
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceRequired")>
    Public ReadOnly Property EventID_EvidenceRequired As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                ' New Integer() is 0, the same value that EventID_EvidenceRequired_Formatted
                ' decodes as "Not Required". A missing event therefore reads as not required.
                Return New Integer()
            End If
            Return item.EvidenceRequired
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceRequired_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("EventID_EvidenceRequired", output) = False Then
                ' Decoding example: 1 gives "With Application" and 2 gives "After Application".
                ' Any other integer falls through to an empty string.
                Select Case Me.EventID_EvidenceRequired
                    Case 0
                        Return "Not Required"
                    Case 1
                        Return "With Application"
                    Case 2
                        Return "After Application"
                End Select
                ' Codes other than 0, 1 and 2 return empty text, not an error.
                Return ""
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceRequired_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_EvidenceRequired", output) = False Then
                output = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' In List mode the value 0 hides the field. That covers both a missing
                            ' event and an event whose evidence is "Not Required", which is
                            ' therefore never shown in a list.
                            If Me.EventID_EvidenceRequired = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceRequired_No_Visible As Boolean
        Get
            ' The option key suffix here is _No, while the decoded text for code 0 is "Not
            ' Required". User code must use the _No key to target that choice.
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired_No")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            ' Per-option visibility for code 1. It defaults to visible unless the hook returns
            ' Hide.
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired_WithApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceRequired_AfterApplication_Visible As Boolean
        Get
            ' Per-option visibility for code 2, with the same default-visible rule.
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired_AfterApplication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Evidence
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_EvidenceDsc As String
        Get
            ' In design mode this returns a fixed text and never reads EventID_EventLK.
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                ' A missing event gives Nothing. EventID_EvidenceDsc_Visible treats that the same
                ' as empty text.
                Return Nothing
            End If
            ' The text is passed through as stored. The attribute's MaxLength of 10000 is not
            ' enforced by this getter.
            Return item.EvidenceDsc
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceDsc_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_EvidenceDsc", output) = False Then
                output = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_EvidenceDsc_Visible As Boolean
        Get
            ' Hook first, then in List mode the description's content decides visibility.
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' Under Visual Basic string comparison, Nothing = "" is True. In List
                            ' mode, both a missing event and an empty description hide the field.
                            If Me.EventID_EvidenceDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Primary Teacher ID
    ''' </summary>
    <VSEditor("tblEvent", "PrimaryTeacherID")>
    Public ReadOnly Property EventID_PrimaryTeacherID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Same nullable fetch pattern. A missing event yields a Guid with no value.
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return Nothing
            End If
            ' An event without a primary teacher passes its empty nullable value through.
            Return item.PrimaryTeacherID
        End Get
    End Property
    Public ReadOnly Property EventID_PrimaryTeacherID_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_PrimaryTeacherID", output) = False Then
                output = XperiosLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_PrimaryTeacherID_Visible As Boolean
        Get
            ' Hook first, then in List mode the field is hidden when PrimaryTeacherID has no
            ' value.
            Select Case Me.UserCodeCheckVisibility("EventID_PrimaryTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' True both when no event is linked and when the event has no primary
                            ' teacher.
                            If Me.EventID_PrimaryTeacherID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Open Date
    ''' </summary>
    <VSEditor("tblEvent", "OpenDate")>
    Public ReadOnly Property EventID_OpenDate As System.DateTime
        Get
            ' The design-mode date is parsed from text by CDate, which reads it under the current
            ' culture's date rules.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                ' New Date() equals Date.MinValue. This is why the matching Visible property
                ' compares against Date.MinValue to detect a missing event in List mode.
                Return New Date()
            End If
            Return item.OpenDate
        End Get
    End Property
    Public ReadOnly Property EventID_OpenDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("EventID_OpenDate", output) = False Then
                ' The built-in format gives a two-digit day, the month's abbreviated name in
                ' CurrentUICulture, and a two-digit year. With no event linked, the Date.MinValue
                ' date is formatted as text rather than left blank.
                output = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_OpenDate)
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_OpenDate_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_OpenDate", output) = False Then
                output = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_OpenDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' In List mode a Date.MinValue open date, which is what a missing
                            ' event gives, hides the field. Other modes still show it with its
                            ' formatted minimum date.
                            If Me.EventID_OpenDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Close Date
    ''' </summary>
    <VSEditor("tblEvent", "CloseDate")>
    Public ReadOnly Property EventID_CloseDate As System.DateTime
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            ' Same fallback as EventID_OpenDate: a missing event gives New Date(), which equals
            ' Date.MinValue.
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return New Date()
            End If
            Return item.CloseDate
        End Get
    End Property
    Public ReadOnly Property EventID_CloseDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("EventID_CloseDate", output) = False Then
                ' Same dd-MMM-yy pattern and UI culture as the open date, so both dates render
                ' alike.
                output = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_CloseDate)
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_CloseDate_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_CloseDate", output) = False Then
                output = XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_CloseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' In List mode the close date is hidden when it equals Date.MinValue,
                            ' matching the missing-event fallback above.
                            If Me.EventID_CloseDate = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Offer Installments
    ''' </summary>
    <VSEditor("tblEvent", "OfferInstallments")>
    Public ReadOnly Property EventID_OfferInstallments As System.Boolean
        Get
            ' Design mode and a missing event both give False, the same as an event that does not
            ' offer installments.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return False
            End If
            ' For a linked event, the stored flag is returned unchanged.
            Return item.OfferInstallments
        End Get
    End Property
    Public ReadOnly Property EventID_OfferInstallments_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_OfferInstallments", output) = False Then
                output = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_OfferInstallments_Visible As Boolean
        Get
            ' No List-mode rule applies to this Boolean. Under Notspecified it is shown in every
            ' view mode.
            Select Case Me.UserCodeCheckVisibility("EventID_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Payment Due By
    ''' </summary>
    <VSEditor("tblEvent", "PaymentDueBy")>
    Public ReadOnly Property EventID_PaymentDueBy As System.DateTime
        Get
            ' Same date fallback as the open and close dates. The Visible property relies on New
            ' Date() equaling Date.MinValue.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return New Date()
            End If
            ' For a linked event, the stored due date is returned without adjustment.
            Return item.PaymentDueBy
        End Get
    End Property
    Public ReadOnly Property EventID_PaymentDueBy_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("EventID_PaymentDueBy", output) = False Then
                ' The due date uses the same dd-MMM-yy pattern and CurrentUICulture as the other
                ' dates in this file.
                output = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_PaymentDueBy)
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_PaymentDueBy_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_PaymentDueBy", output) = False Then
                output = XperiosLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_PaymentDueBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Select Case True
                        Case vActionMode = TortenixCoreEnums.eViewMode.List
                            ' In List mode a Date.MinValue due date is hidden, which covers a
                            ' missing event.
                            If Me.EventID_PaymentDueBy = Date.MinValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Request Experience
    ''' </summary>
    <VSEditor("tblEvent", "RequestExperience")>
    Public ReadOnly Property EventID_RequestExperience As System.Boolean
        Get
            ' Design mode and a missing event both read as False.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return False
            End If
            ' For a linked event, the stored flag is returned unchanged.
            Return item.RequestExperience
        End Get
    End Property
    Public ReadOnly Property EventID_RequestExperience_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("EventID_RequestExperience", output) = False Then
                output = XperiosLanguage.GetLanguageString("RequestExperience", "Request Experience")
            End If
            Return output
        End Get
    End Property
    Public ReadOnly Property EventID_RequestExperience_Visible As Boolean
        Get
            ' Boolean field with no List-mode rule. Under Notspecified it is shown in every view
            ' mode.
            Select Case Me.UserCodeCheckVisibility("EventID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim vActionMode As TortenixCoreEnums.eViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Request Reason
    ''' </summary>
    <VSEditor("tblEvent", "RequestReason")>
    Public ReadOnly Property EventID_RequestReason As System.Boolean
        Get
            ' Same Boolean fallback: False in design mode and when no event is linked.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim item As LKEventViewModel = Me.EventID_EventLK

            If (item Is Nothing) Then
                Return False
            End If
            ' For a linked event, the stored flag is returned unchanged.
            Return item.RequestReason
        End Get
    End Property
    Public ReadOnly Property EventID_RequestReason_Label As String
        Get
            Dim output As String = ""
            ' The label follows the same hook-then-language-string order as the other Label
            ' properties, with the bare column name as the language key.
            If UserGetLabelDsc("EventID_RequestReason", output) = False Then
                output = XperiosLanguage.GetLanguageString("RequestReason", "Request Reason")
            End If
            Return output
        End Get
    End Property

End Class
