' Exposes read-only fields of the event linked to a consultation event service type, each taken
' from the lookup object returned by EventID_EventLK, together with display helpers for every
' field. Each field forms a group: a value getter, a _Label getter, sometimes a _Formatted getter,
' and a _Visible getter, plus per-choice visibility getters for coded fields. The value getter
' returns a fixed value in designer mode, a type default when the lookup is absent, and the
' lookup's own value otherwise. Label, formatted and visibility getters first consult the hooks
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility with a string key, and fall
' back to built-in text or rules only when the hook returns False or Notspecified. Nothing is
' cached here, so each read recomputes from the lookup, and the formatted and visible getters call
' the value getter again each time.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client.Forms
Imports Tortenix.Xperios.Client.Forms.Attributes
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ConsultationEventServiceTypeViewModel

#Region "Entity Framework:"
#Region "EventID "
#Region "Virtual Properties:"

    ''' <summary>
    ''' Currency text for the lead delegate cost. When UserGetFormattedValue returns True, strValue
    ''' is returned as it stands after that call. Otherwise the "c" specifier formats the value with
    ''' the current thread's CurrentCulture, unlike the date fields below, which pass
    ''' CurrentUICulture explicitly. For example, 12.5 becomes "£12.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property [EventID_LeadDelegateCost_Formatted] As String
        Get
            Dim strValue As String
            ' strValue starts empty, so a hook that returns True without writing a value makes the
            ' property return an empty string.
            strValue = ""
            If UserGetFormattedValue("EventID_LeadDelegateCost", strValue) = False Then
                strValue = String.Format("{0:c}", EventID_LeadDelegateCost)
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the lead delegate cost. The hook key carries the EventID_ prefix but the
    ''' language key does not, so renaming the field means updating both strings. When the hook
    ''' returns False, the localized text for "LeadDelegateCost" is used, with "Lead Delegate Cost"
    ''' as the default passed to GetLanguageString.
    ''' </summary>
    Public ReadOnly Property [EventID_LeadDelegateCost_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_LeadDelegateCost", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("LeadDelegateCost", "Lead Delegate Cost")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows a fixed precedence. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins, Notspecified falls through to the built-in rule, and any other enum value hides the
    ''' field. The built-in rule shows the field in every view mode except Selection, where a cost
    ''' of 0 hides it. So an event priced at 0 shows no cost in a selection list but does show it
    ''' elsewhere.
    ''' </summary>
    Public ReadOnly Property [EventID_LeadDelegateCost_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_LeadDelegateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Selection mode inspects the value. In every other view mode, control
                    ' leaves this If and reaches the Return True after it.
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If EventID_LeadDelegateCost = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                ' Case Else covers enum values outside the three handled above, and treats them as
                ' hidden rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Additional information form reference of the linked event, as a nullable Guid. In designer
    ''' mode a fixed Guid parsed from a literal is returned without touching the lookup. At run time
    ''' a missing lookup yields Nothing, an empty Guid? with HasValue False, which the _Visible rule
    ''' below treats the same as a form that was never set.
    ''' </summary>
    <VSEditor("tblEvent", "AdditionalInformationForm")>
    Public ReadOnly Property [EventID_AdditionalInformationForm] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' EventID_EventLK is read once into a local so that the null test and the member
                ' read use the same object, and the property is evaluated only once per call.
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.AdditionalInformationForm
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the additional information form. The hook key and the language key differ only
    ''' by the EventID_ prefix; the fallback text comes from XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property [EventID_AdditionalInformationForm_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_AdditionalInformationForm", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' In Selection mode, a form reference without a value hides the field. This includes the case
    ''' where the lookup itself is missing, because the value getter then returns Nothing.
    ''' </summary>
    Public ReadOnly Property [EventID_AdditionalInformationForm_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If Not EventID_AdditionalInformationForm.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Capacity of the linked event. Design mode returns 1 and a missing lookup returns 0. Because
    ''' the _Visible rule hides a capacity of 0 in Selection mode, a row without a lookup has its
    ''' capacity hidden in a selection list, while the designer value of 1 stays visible.
    ''' </summary>
    <VSEditor("tblEvent", "Capacity")>
    Public ReadOnly Property [EventID_Capacity] As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return 0
                Else
                    Return objLK.Capacity
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the capacity; the language key and its default are both "Capacity".
    ''' </summary>
    Public ReadOnly Property [EventID_Capacity_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_Capacity", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("Capacity", "Capacity")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the other _Visible getters. The only built-in test is Selection mode with
    ''' a capacity of exactly 0.
    ''' </summary>
    Public ReadOnly Property [EventID_Capacity_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Capacity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        ' A capacity of 0 cannot be told apart from a missing lookup here, so both
                        ' hide the field in Selection mode.
                        If EventID_Capacity = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Threshold of the linked event, with the same defaults as capacity: 1 in designer mode and 0
    ''' when the lookup is missing.
    ''' </summary>
    <VSEditor("tblEvent", "Threshold")>
    Public ReadOnly Property [EventID_Threshold] As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return 0
                Else
                    Return objLK.Threshold
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the threshold, localized under the key "Threshold" with the same text as
    ''' default.
    ''' </summary>
    Public ReadOnly Property [EventID_Threshold_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_Threshold", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("Threshold", "Threshold")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Hides the threshold only in Selection mode and only when it is 0, unless the hook answers
    ''' Hide or Show first.
    ''' </summary>
    Public ReadOnly Property [EventID_Threshold_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_Threshold")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If EventID_Threshold = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Over-capacity option code, stored as a Byte. Design mode returns 1, which the _Formatted
    ''' getter shows as "Dont Allow". A missing lookup returns 0, which matches none of the known
    ''' codes and therefore formats as an empty string.
    ''' </summary>
    <VSEditor("tblEvent", "OverCapacityOption")>
    Public ReadOnly Property [EventID_OverCapacityOption] As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return 0
                Else
                    Return objLK.OverCapacityOption
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the code to fixed English text: 1 gives "Dont Allow", 2 gives "Allow", 3 gives "Add to
    ''' waiting list", and any other value gives "". These texts do not pass through
    ''' XperiosLanguage, so only the UserGetFormattedValue hook can change or translate them.
    ''' </summary>
    Public ReadOnly Property [EventID_OverCapacityOption_Formatted] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetFormattedValue("EventID_OverCapacityOption", strValue) = False Then
                Select Case EventID_OverCapacityOption
                    Case 1
                        strValue = "Dont Allow"
                    Case 2
                        strValue = "Allow"
                    Case 3
                        strValue = "Add to waiting list"
                    ' Codes outside 1 to 3, including the 0 returned for a missing lookup, produce
                    ' an empty string rather than raising an error.
                    Case Else
                        strValue = ""
                End Select
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the over-capacity option, localized under "OverCapacityOption".
    ''' </summary>
    Public ReadOnly Property [EventID_OverCapacityOption_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_OverCapacityOption", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' There is no value test in Selection mode for this field. The field shows in every view mode,
    ''' even when the code is 0, unless the hook returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property [EventID_OverCapacityOption_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption")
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
    ''' Visibility of the "Dont Allow" choice, checked under its own key. The per-choice getters
    ''' never read the current option value, so whether a choice is hidden depends only on what the
    ''' hook returns for that key.
    ''' </summary>
    Public ReadOnly Property [EventID_OverCapacityOption_DontAllow_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_DontAllow")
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
    ''' Visibility of the "Allow" choice. As with the other choices, Notspecified means shown.
    ''' </summary>
    Public ReadOnly Property [EventID_OverCapacityOption_Allow_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_Allow")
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
    ''' Visibility of the "Add to waiting list" choice. Its key spells the choice as
    ''' AddToWaitingList, so hook configuration must use that exact string.
    ''' </summary>
    Public ReadOnly Property [EventID_OverCapacityOption_AddToWaitingList_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_AddToWaitingList")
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
    ''' Ledger code of the linked event, as a non-nullable Guid. Return Nothing on a non-nullable
    ''' Guid yields the type's default value rather than a null. Callers therefore cannot
    ''' distinguish a missing lookup from a lookup holding that default.
    ''' </summary>
    <VSEditor("tblEvent", "LedgerCode")>
    Public ReadOnly Property [EventID_LedgerCode] As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.LedgerCode
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the ledger code, localized under "LedgerCode" with "Ledger Code" as the default.
    ''' </summary>
    Public ReadOnly Property [EventID_LedgerCode_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_LedgerCode", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Shown in all view modes unless the hook says otherwise. No value test applies, even in
    ''' Selection mode.
    ''' </summary>
    Public ReadOnly Property [EventID_LedgerCode_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_LedgerCode")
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
    ''' One-character event status code; the VSEditor attribute carries MaxLength 1. Design mode
    ''' returns "C", which the _Formatted getter shows as "Cancelled". A missing lookup returns
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
    Public ReadOnly Property [EventID_EventStatus] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.EventStatus
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps "C", "L" and "P" to Cancelled, Live and Pending. A Nothing status and any other code
    ''' give "". As with the over-capacity option, these texts are fixed English and are not
    ''' localized.
    ''' </summary>
    Public ReadOnly Property [EventID_EventStatus_Formatted] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetFormattedValue("EventID_EventStatus", strValue) = False Then
                ' The explicit Nothing test makes a missing lookup produce "" before the Select
                ' Case runs.
                If EventID_EventStatus Is Nothing Then
                    strValue = ""
                Else
                    Select Case EventID_EventStatus
                        Case "C"
                            strValue = "Cancelled"
                        Case "L"
                            strValue = "Live"
                        Case "P"
                            strValue = "Pending"
                        Case Else
                            strValue = ""
                    End Select
                End If
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the event status, localized under "EventStatus".
    ''' </summary>
    Public ReadOnly Property [EventID_EventStatus_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_EventStatus", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Selection-mode rule for a string field, using the same precedence as the numeric fields.
    ''' </summary>
    Public ReadOnly Property [EventID_EventStatus_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        ' VB string equality treats Nothing as equal to "". Both a missing lookup
                        ' and an empty status therefore hide the field in Selection mode, while a
                        ' status of "L" shows it.
                        If EventID_EventStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Cancelled choice under its own key, independent of the current status.
    ''' </summary>
    Public ReadOnly Property [EventID_EventStatus_Cancelled_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Cancelled")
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
    ''' Visibility of the Live choice under its own key. It is shown unless the hook returns Hide or
    ''' an unhandled value.
    ''' </summary>
    Public ReadOnly Property [EventID_EventStatus_Live_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Live")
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
    ''' Visibility of the Pending choice under its own key, with the same rule as the other status
    ''' choices.
    ''' </summary>
    Public ReadOnly Property [EventID_EventStatus_Pending_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Pending")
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
    ''' Cancel reason of the linked event, as a nullable Guid. Design mode returns a fixed parsed
    ''' Guid, and a missing lookup returns Nothing with HasValue False.
    ''' </summary>
    <VSEditor("tblEvent", "ActivityCancelReason")>
    Public ReadOnly Property [EventID_ActivityCancelReason] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.ActivityCancelReason
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the cancel reason, localized under "ActivityCancelReason".
    ''' </summary>
    Public ReadOnly Property [EventID_ActivityCancelReason_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_ActivityCancelReason", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' In Selection mode, an unset cancel reason hides the field. This also covers a missing
    ''' lookup, because the value getter then returns Nothing.
    ''' </summary>
    Public ReadOnly Property [EventID_ActivityCancelReason_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If Not EventID_ActivityCancelReason.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Creator of the linked event, as a nullable Guid, with the same design-mode and
    ''' missing-lookup handling as the cancel reason.
    ''' </summary>
    <VSEditor("tblEvent", "CreatedBy")>
    Public ReadOnly Property [EventID_CreatedBy] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.CreatedBy
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the creator, localized under "CreatedBy" with "Created By" as the default.
    ''' </summary>
    Public ReadOnly Property [EventID_CreatedBy_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_CreatedBy", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Selection mode when no creator value is present; otherwise shown, unless the hook
    ''' decides.
    ''' </summary>
    Public ReadOnly Property [EventID_CreatedBy_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CreatedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If Not EventID_CreatedBy.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Approver of the linked event, as a nullable Guid, returning Nothing when the lookup is
    ''' missing.
    ''' </summary>
    <VSEditor("tblEvent", "ApprovedBy")>
    Public ReadOnly Property [EventID_ApprovedBy] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.ApprovedBy
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the approver, localized under "ApprovedBy".
    ''' </summary>
    Public ReadOnly Property [EventID_ApprovedBy_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_ApprovedBy", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("ApprovedBy", "Approved By")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' An event without an approver has its approver hidden in Selection mode but shown in other
    ''' modes when the hook returns Notspecified.
    ''' </summary>
    Public ReadOnly Property [EventID_ApprovedBy_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If Not EventID_ApprovedBy.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VAT code of the linked event, as a non-nullable Guid. As with the ledger code, Return
    ''' Nothing yields the Guid default, so a missing lookup looks the same as that default value.
    ''' </summary>
    <VSEditor("tblEvent", "VATCode")>
    Public ReadOnly Property [EventID_VATCode] As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.VATCode
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the VAT code. The localized default passed here is "VATCode", exactly as
    ''' written.
    ''' </summary>
    Public ReadOnly Property [EventID_VATCode_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_VATCode", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Shown in all view modes unless the hook returns Hide or an unhandled value; no value test
    ''' applies.
    ''' </summary>
    Public ReadOnly Property [EventID_VATCode_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VATCode")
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
    ''' Approval flag of the linked event. Both designer mode and a missing lookup return False, so
    ''' neither case can be told apart from an event that does not require approval.
    ''' </summary>
    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public ReadOnly Property [EventID_ApplicantsRequireApproval] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return False
                Else
                    Return objLK.ApplicantsRequireApproval
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the approval flag, localized under "ApplicantsRequireApproval".
    ''' </summary>
    Public ReadOnly Property [EventID_ApplicantsRequireApproval_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_ApplicantsRequireApproval", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' No Selection-mode value test here, so a False flag is still shown in selection lists.
    ''' </summary>
    Public ReadOnly Property [EventID_ApplicantsRequireApproval_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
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
    ''' Evidence requirement code. Design mode returns 0, the same value as a missing lookup. In the
    ''' designer the _Formatted text is therefore "Not Required", and the field would be hidden in
    ''' Selection mode.
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceRequired")>
    Public ReadOnly Property [EventID_EvidenceRequired] As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return 0
                Else
                    Return objLK.EvidenceRequired
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps 0 to "Not Required", 1 to "With Application", 2 to "After Application", and any other
    ''' value to "". The texts are fixed English and can be replaced only through the
    ''' UserGetFormattedValue hook.
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceRequired_Formatted] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetFormattedValue("EventID_EvidenceRequired", strValue) = False Then
                Select Case EventID_EvidenceRequired
                    Case 0
                        strValue = "Not Required"
                    Case 1
                        strValue = "With Application"
                    Case 2
                        strValue = "After Application"
                    ' A code of 3 or more, or any negative value, produces an empty string.
                    Case Else
                        strValue = ""
                End Select
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the evidence requirement, localized under "EvidenceRequired".
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceRequired_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_EvidenceRequired", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' In Selection mode, code 0 hides the field. That code also means "Not Required", so a
    ''' selection list shows this field only for events needing evidence with or after application;
    ''' code 1 shows and code 0 hides.
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceRequired_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If EventID_EvidenceRequired = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the choice for code 0. Its key ends in _No, not NotRequired, so hook
    ''' configuration must use "EventID_EvidenceRequired_No".
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceRequired_No_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_No")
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
    ''' Visibility of the "With Application" choice (code 1) under its own key, independent of the
    ''' current code.
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceRequired_WithApplication_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_WithApplication")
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
    ''' Visibility of the "After Application" choice (code 2). It is shown unless the hook hides it
    ''' or returns an unhandled value.
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceRequired_AfterApplication_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_AfterApplication")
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
    ''' Free-text evidence description, allowing up to 10000 characters per the VSEditor attribute.
    ''' Design mode returns a fixed literal, and a missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property [EventID_EvidenceDsc] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EvidenceDsc Value)"
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.EvidenceDsc
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the evidence description. The language key is "EvidenceDsc", but the default
    ''' text is just "Evidence".
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceDsc_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_EvidenceDsc", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Because VB string equality treats Nothing as "", a missing lookup and an empty description
    ''' both hide this field in Selection mode.
    ''' </summary>
    Public ReadOnly Property [EventID_EvidenceDsc_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If EventID_EvidenceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Primary teacher reference of the linked event, as a nullable Guid, returning Nothing when
    ''' the lookup is missing.
    ''' </summary>
    <VSEditor("tblEvent", "PrimaryTeacherID")>
    Public ReadOnly Property [EventID_PrimaryTeacherID] As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Nothing
                Else
                    Return objLK.PrimaryTeacherID
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for the primary teacher, localized under "PrimaryTeacherID".
    ''' </summary>
    Public ReadOnly Property [EventID_PrimaryTeacherID_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_PrimaryTeacherID", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Selection mode when no teacher is set or the lookup is missing; otherwise shown,
    ''' unless the hook decides.
    ''' </summary>
    Public ReadOnly Property [EventID_PrimaryTeacherID_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PrimaryTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        If Not EventID_PrimaryTeacherID.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Opening date of the linked event. Design mode returns CDate("01-Jan-2000"), parsed with the
    ''' current culture's date rules. A missing lookup returns Date.MinValue, which the _Visible
    ''' rule treats as an empty date.
    ''' </summary>
    <VSEditor("tblEvent", "OpenDate")>
    Public ReadOnly Property [EventID_OpenDate] As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Date.MinValue
                Else
                    Return objLK.OpenDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formats with the UI culture and the pattern dd-MMM-yy. Under an English UI culture, the
    ''' designer value CDate("01-Jan-2000") becomes "01-Jan-00". Date.MinValue from a missing lookup
    ''' is not blanked and formats as "01-Jan-01".
    ''' </summary>
    Public ReadOnly Property [EventID_OpenDate_Formatted] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetFormattedValue("EventID_OpenDate", strValue) = False Then
                ' Unlike the currency field, the culture is passed explicitly as CurrentUICulture.
                ' Month abbreviations therefore follow the UI language rather than the regional
                ' formatting culture.
                strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_OpenDate)
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the opening date, localized under "OpenDate" with "Open Date" as the default.
    ''' </summary>
    Public ReadOnly Property [EventID_OpenDate_Label] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetLabelDsc("EventID_OpenDate", strValue) = False Then
                strValue = XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            End If
            Return strValue
        End Get
    End Property
    ''' <summary>
    ''' In Selection mode the opening date is hidden only when it equals Date.MinValue, which is the
    ''' value a missing lookup returns.
    ''' </summary>
    Public ReadOnly Property [EventID_OpenDate_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum_Lists.Selection Then
                        ' A real date stored as Date.MinValue would also be hidden, because the
                        ' comparison cannot tell it apart from a missing lookup.
                        If EventID_OpenDate = Date.MinValue Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Closing date of the linked event, with the same designer value and the same Date.MinValue
    ''' fallback as the opening date.
    ''' </summary>
    <VSEditor("tblEvent", "CloseDate")>
    Public ReadOnly Property [EventID_CloseDate] As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim objLK As LKEventViewModel = EventID_EventLK
                If objLK Is Nothing Then
                    Return Date.MinValue
                Else
                    Return objLK.CloseDate
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formats the closing date exactly like the opening date: UI culture, pattern dd-MMM-yy, and
    ''' the hook consulted first.
    ''' </summary>
    Public ReadOnly Property [EventID_CloseDate_Formatted] As String
        Get
            Dim strValue As String
            strValue = ""
            If UserGetFormattedValue("EventID_CloseDate", strValue) = False Then
                ' With a missing lookup, this formats Date.MinValue as "01-Jan-01" rather than
                ' returning an empty string.
                strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_CloseDate)
            End If
            Return strValue
        End Get
    End Property
#End Region
#End Region
#End Region
End Class
