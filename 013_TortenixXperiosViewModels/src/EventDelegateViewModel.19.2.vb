' Surfaces the fields of the event linked through EventID_EventLK as read-only properties for
' display in the event delegate view. Most fields come as a group of properties: a value getter, a
' _Label getter, often a _Visible getter and, for coded values, a _Formatted getter. The value
' getter either returns a fixed value in design mode or reads from EventID_EventLK through a
' null-conditional access. The label, formatted and visibility getters each ask a user-code hook
' first and use the built-in rule only when the hook gives no answer. The built-in rules depend on
' two pieces of shared state, EventID_EventLK and ViewMode. Nothing in this part sets either of
' them.
Imports Tortenix.Xperios.Shared.ViewModels

'Description:	Represents the data for the ''EventDelegateViewModel'' component used to display Event Delegate related information.

Partial Public Class EventDelegateViewModel
    Inherits PupilActivityViewModel

#Region "ViewModel Fields"

#Region "EventID_Threshold Field"
    ''' <summary>
    ''' Visibility for EventID_Threshold, using the same scheme as every _Visible getter below. The
    ''' UserCodeCheckVisibility result is checked first, so a user-code Hide or Show always wins
    ''' over the automatic rule. Automatic hides an empty value only in View mode and shows the
    ''' field in every other mode. Any enum value not listed here gives False.
    ''' </summary>
    Public ReadOnly Property EventID_Threshold_Visible As Boolean
        Get
            ' The string key passed in is the property name without its suffix. A user-code
            ' override must use this exact text, or it will not match and the built-in rule
            ' applies.
            Select Case UserCodeCheckVisibility("EventID_Threshold")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Only the read-only View mode hides empty values. Other modes keep the field
                    ' visible so an empty value can still be shown.
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, comparing with Nothing using = tests against the default value of
                        ' the property's type, not against null. For a numeric type, for example,
                        ' a stored 0 counts as empty here.
                        If EventID_Threshold = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                ' Any CheckVisibilityEnum member not handled above falls through to hidden, so
                ' adding a new member to the enum hides every field until this getter handles it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_Threshold_Visible

#Region "EventID_OverCapacityOption Field"
    ''' <summary>
    ''' The attribute arguments name "tblEvent" and "OverCapacityOption". The codes this value can
    ''' hold are the ones the _Formatted getter below turns into text.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "OverCapacityOption")>
    Public ReadOnly Property EventID_OverCapacityOption As Byte
        Get
            ' In design mode the getter returns 2 without reading EventID_EventLK. The formatter
            ' then shows it as "Allow".
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 2
            End If
            ' The null-conditional ?. stops the member read when EventID_EventLK is Nothing, so no
            ' null-reference error is raised at this point. The Nothing result is then converted
            ' to the Byte return type.
            Return EventID_EventLK?.OverCapacityOption
        End Get
    End Property

    ''' <summary>
    ''' Turns the over-capacity code into display text. UserGetFormattedValue is tried first and,
    ''' when it returns True, its ByRef output is used as it stands. Otherwise the code is mapped: 2
    ''' gives "Allow" and 3 gives "Add to waiting list". Any other code, including 0, gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Formatted As String
        Get
            Dim OUT_Result As String = ""
            ' OUT_Result starts as "" so the variable is initialised before it is passed ByRef.
            ' Its value is only returned when the hook reports success.
            If UserGetFormattedValue("EventID_OverCapacityOption", OUT_Result) Then
                Return OUT_Result
            End If

            ' Reads EventID_OverCapacityOption again, so design mode yields 2 and produces
            ' "Allow". The mapped texts are literal English strings and do not go through
            ' XperiosLanguage, unlike the labels.
            Select Case EventID_OverCapacityOption
                Case 2
                    Return "Allow"
                Case 3
                    Return "Add to waiting list"
                Case Else
                    Return ""
            End Select
        End Get

    End Property

    ''' <summary>
    ''' Label text for the field. A user-code label from UserGetLabelDsc takes priority. Otherwise
    ''' the text comes from XperiosLanguage under the key "OverCapacityOption", with "Over Capacity
    ''' Option" as the default text.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Label As String
        Get
            Dim OUT_Label As String = ""
            ' The hook and the language lookup use different keys. The hook is keyed by the full
            ' property name with the EventID_ prefix, and the language lookup by the bare column
            ' name.
            If UserGetLabelDsc("EventID_OverCapacityOption", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("OverCapacityOption", "Over Capacity Option")
        End Get
    End Property

    ''' <summary>
    ''' Here the Automatic branch does not look at the value at all. A user-code Hide or Show can
    ''' still override it.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' The Select Case has no arm except Case Else, so every ViewMode, including
                    ' View, lands there. The field is therefore shown even when the value is
                    ' empty.
                    Select Case Me.ViewMode

                        Case Else

                            '! special code needed for this field, therefore it is NOT handled automaically 
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_OverCapacityOption_Visible

#Region "EventID_OverCapacityOption_Allow Field"
    ''' <summary>
    ''' Visibility key for the "Allow" choice of the over-capacity option. It is resolved on its
    ''' own, so user code can hide one choice while the parent field stays visible. Automatic always
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_Allow_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_Allow")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Automatic returns True straight away, without checking ViewMode or the parent
                ' field's value.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_OverCapacityOption_Allow_Visible

#Region "EventID_OverCapacityOption_AddToWaitingList Field"
    ''' <summary>
    ''' Visibility for the "Add to waiting list" choice. It follows the same scheme as the "Allow"
    ''' choice above: Hide gives False, Show and Automatic give True, and any other result gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property EventID_OverCapacityOption_AddToWaitingList_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OverCapacityOption_AddToWaitingList")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_OverCapacityOption_AddToWaitingList_Visible

#Region "EventID_LedgerCode Field"
    ''' <summary>
    ''' Ledger code read from the linked event. The return type is a plain Guid, not a Nullable,
    ''' unlike ActivityCancelReason and the other Guid fields below.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "LedgerCode")>
    Public ReadOnly Property EventID_LedgerCode As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' When EventID_EventLK is Nothing, the ?. access gives Nothing. It is then converted
            ' to the non-nullable Guid return type.
            Return EventID_EventLK?.LedgerCode
        End Get
    End Property

    ''' <summary>
    ''' The label resolves in two steps: first the user-code label under "EventID_LedgerCode", then
    ''' the language string "LedgerCode" with the default text "Ledger Code".
    ''' </summary>
    Public ReadOnly Property EventID_LedgerCode_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_LedgerCode", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property

    ''' <summary>
    ''' With Automatic, the ledger code is shown in every view mode, because the inner Select Case
    ''' has only Case Else.
    ''' </summary>
    Public ReadOnly Property EventID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_LedgerCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' ViewMode is read here, but no arm tests it, so the result does not depend on
                    ' the mode.
                    Select Case Me.ViewMode

                        Case Else

                            '! special code needed for this field, therefore it is NOT handled automaically 
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_LedgerCode_Visible

#Region "EventID_EventStatus Field"
    ''' <summary>
    ''' The status is a one-character code; the attribute carries MaxLength 1. The formatter below
    ''' recognises the codes "C", "L" and "P".
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
    Public ReadOnly Property EventID_EventStatus As String
        Get
            ' In design mode the getter returns "C", which the formatter shows as "Cancelled".
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "C"
            End If
            ' A missing linked event gives a Nothing string here rather than an error.
            Return EventID_EventLK?.EventStatus
        End Get
    End Property

    ''' <summary>
    ''' Maps the status code to text unless UserGetFormattedValue supplies its own. For example, "L"
    ''' becomes "Live". A lower-case "l", an unknown letter or Nothing all give "".
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Formatted As String
        Get
            Dim OUT_Result As String = ""
            If UserGetFormattedValue("EventID_EventStatus", OUT_Result) Then
                Return OUT_Result
            End If

            ' The Select Case compares strings with case sensitivity by default, so the codes must
            ' be upper case to match.
            Select Case EventID_EventStatus
                Case "C"
                    Return "Cancelled"
                Case "L"
                    Return "Live"
                Case "P"
                    Return "Pending"
                Case Else
                    Return ""
            End Select
        End Get

    End Property

    ''' <summary>
    ''' A user-code label wins first. Otherwise the language key "EventStatus" is used with the
    ''' default text "Event Status".
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_EventStatus", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("EventStatus", "Event Status")
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the status. In View mode the automatic rule hides the field when the code is
    ''' empty; in every other mode it shows the field.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' The VB = operator treats a Nothing string as equal to "". A missing
                        ' EventID_EventLK therefore hides the field in View mode, the same as a
                        ' stored empty code.
                        If EventID_EventStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EventStatus_Visible

#Region "EventID_EventStatus_Cancelled Field"
    ''' <summary>
    ''' Visibility of the "Cancelled" status choice. A user-code Hide or Show wins; Automatic always
    ''' shows it, whatever the current status or mode.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Cancelled")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EventStatus_Cancelled_Visible

#Region "EventID_EventStatus_Live Field"
    ''' <summary>
    ''' Visibility of the "Live" status choice. The rule is the same as for the "Cancelled" choice,
    ''' and the key matches the property name without its suffix.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Live_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Live")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EventStatus_Live_Visible

#Region "EventID_EventStatus_Pending Field"
    ''' <summary>
    ''' Visibility of the "Pending" status choice. Automatic returns True without looking at
    ''' ViewMode, and any unhandled enum value gives False.
    ''' </summary>
    Public ReadOnly Property EventID_EventStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EventStatus_Pending")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EventStatus_Pending_Visible

#Region "EventID_ActivityCancelReason Field"
    ''' <summary>
    ''' The cancel reason is nullable, so a linked event without a reason and a missing linked event
    ''' both come back as a Nullable with no value.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "ActivityCancelReason")>
    Public ReadOnly Property EventID_ActivityCancelReason As System.Nullable(Of System.Guid)
        Get
            ' Design mode returns a parsed, fixed Guid wrapped in the Nullable, so the field has a
            ' value there and counts as filled for visibility.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.ActivityCancelReason
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for the cancel reason. The user-code label is tried first, then the language
    ''' key "ActivityCancelReason" with the default text "Activity Cancel Reason".
    ''' </summary>
    Public ReadOnly Property EventID_ActivityCancelReason_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_ActivityCancelReason", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("ActivityCancelReason", "Activity Cancel Reason")
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field appears only when a reason is present. In edit-type modes it is
    ''' always shown.
    ''' </summary>
    Public ReadOnly Property EventID_ActivityCancelReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Is Nothing on a Nullable(Of Guid) is True when it has no value. This
                        ' covers both a stored null and the case where EventID_EventLK itself is
                        ' Nothing.
                        If EventID_ActivityCancelReason Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_ActivityCancelReason_Visible

#Region "EventID_CreatedBy Field"
    ''' <summary>
    ''' The creator identifier from the linked event, as a nullable Guid. The rule for design mode
    ''' and for a missing linked event is the same as for the cancel reason.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "CreatedBy")>
    Public ReadOnly Property EventID_CreatedBy As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.CreatedBy
        End Get
    End Property

    ''' <summary>
    ''' The user-code label comes first, then the language key "CreatedBy" with the default text
    ''' "Created By".
    ''' </summary>
    Public ReadOnly Property EventID_CreatedBy_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_CreatedBy", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("CreatedBy", "Created By")
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when no creator value is present, that is when HasValue is
    ''' False. In other modes the field is always shown.
    ''' </summary>
    Public ReadOnly Property EventID_CreatedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CreatedBy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If EventID_CreatedBy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_CreatedBy_Visible

#Region "EventID_ApprovedBy Field"
    ''' <summary>
    ''' The approver identifier as a nullable Guid. It is read through ?. so a missing linked event
    ''' gives no value rather than an error.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "ApprovedBy")>
    Public ReadOnly Property EventID_ApprovedBy As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.ApprovedBy
        End Get
    End Property

    ''' <summary>
    ''' The user-code label comes first, then the language key "ApprovedBy" with the default text
    ''' "Approved By".
    ''' </summary>
    Public ReadOnly Property EventID_ApprovedBy_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_ApprovedBy", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("ApprovedBy", "Approved By")
        End Get
    End Property

    ''' <summary>
    ''' The same View-mode rule as CreatedBy applies: no approver value hides the field, and any
    ''' other mode shows it.
    ''' </summary>
    Public ReadOnly Property EventID_ApprovedBy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If EventID_ApprovedBy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_ApprovedBy_Visible

#Region "EventID_VATCode Field"
    ''' <summary>
    ''' The VAT code is a plain Guid, not a Nullable, so the visibility getter below makes no
    ''' emptiness test for it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "VATCode")>
    Public ReadOnly Property EventID_VATCode As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property EventID_VATCode_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_VATCode", OUT_Label) Then
                Return OUT_Label
            End If
            ' The default text here is "VATCode" with no space, the same as the key. It is the
            ' text shown when the language source has no entry.
            Return XperiosLanguage.GetLanguageString("VATCode", "VATCode")
        End Get
    End Property

    ''' <summary>
    ''' With Automatic, the field is shown in all modes. Only a user-code Hide, or an enum value not
    ''' handled here, removes it.
    ''' </summary>
    Public ReadOnly Property EventID_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_VATCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode

                        Case Else

                            '! special code needed for this field, therefore it is NOT handled automaically 
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_VATCode_Visible

#Region "EventID_ApplicantsRequireApproval Field"
    ''' <summary>
    ''' A yes/no flag from the linked event. In design mode it is False, so designers see the
    ''' unchecked state.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public ReadOnly Property EventID_ApplicantsRequireApproval As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return EventID_EventLK?.ApplicantsRequireApproval
        End Get
    End Property

    ''' <summary>
    ''' Label lookup for the flag. The user-code label is tried first, then the language key
    ''' "ApplicantsRequireApproval".
    ''' </summary>
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_ApplicantsRequireApproval", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
        End Get
    End Property

    ''' <summary>
    ''' The flag is always shown under Automatic, because every view mode falls into Case Else. A
    ''' False value is not treated as empty.
    ''' </summary>
    Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case Me.ViewMode

                        Case Else

                            '! special code needed for this field, therefore it is NOT handled automaically 
                            Return True

                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_ApplicantsRequireApproval_Visible

#Region "EventID_EvidenceRequired Field"
    ''' <summary>
    ''' Evidence requirement as an integer code. The _Formatted getter gives the meaning of 0, 1 and
    ''' 2.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "EvidenceRequired")>
    Public ReadOnly Property EventID_EvidenceRequired As Integer
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Return Nothing in an Integer getter yields 0, so design mode shows "Not
                ' Required".
                Return Nothing
            End If
            Return EventID_EventLK?.EvidenceRequired
        End Get
    End Property

    ''' <summary>
    ''' Turns the evidence code into text unless user code supplies its own. 0 gives "Not Required",
    ''' 1 gives "With Application" and 2 gives "After Application". Any other integer, such as 3 or
    ''' -1, gives "".
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_Formatted As String
        Get
            Dim OUT_Result As String = ""
            If UserGetFormattedValue("EventID_EvidenceRequired", OUT_Result) Then
                Return OUT_Result
            End If

            ' Reads the value through EventID_EvidenceRequired, so the design-mode 0 and real data
            ' take the same mapping path.
            Select Case EventID_EvidenceRequired
                Case 0
                    Return "Not Required"
                Case 1
                    Return "With Application"
                Case 2
                    Return "After Application"
                Case Else
                    Return ""
            End Select
        End Get

    End Property

    ''' <summary>
    ''' The user-code label comes first, then the language key "EvidenceRequired" with the default
    ''' text "Evidence Required".
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_EvidenceRequired", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
        End Get
    End Property

    ''' <summary>
    ''' Automatic visibility for the evidence code. In View mode a zero code hides the field; in
    ''' other modes the field is shown.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' For an Integer, = Nothing is the same as = 0. A stored 0, which the
                        ' formatter shows as "Not Required", therefore hides the field in View
                        ' mode, while 1 and 2 keep it visible.
                        If EventID_EvidenceRequired = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EvidenceRequired_Visible

#Region "EventID_EvidenceRequired_No Field"
    ''' <summary>
    ''' Visibility of the "Not Required" evidence choice. Automatic shows it without checking the
    ''' mode or the current code.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_No")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EvidenceRequired_No_Visible

#Region "EventID_EvidenceRequired_WithApplication Field"
    ''' <summary>
    ''' Visibility of the "With Application" evidence choice. A user-code Hide or Show decides
    ''' first; otherwise Automatic shows it.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_WithApplication")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EvidenceRequired_WithApplication_Visible

#Region "EventID_EvidenceRequired_AfterApplication Field"
    ''' <summary>
    ''' Visibility of the "After Application" evidence choice. The scheme is the same as for the
    ''' other two choices, and any unhandled enum value gives False.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_AfterApplication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceRequired_AfterApplication")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    '! special code needed for this field, therefore it is NOT handled automaically 
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EvidenceRequired_AfterApplication_Visible

#Region "EventID_EvidenceDsc Field"
    ''' <summary>
    ''' Free-text evidence description. The attribute carries MaxLength 10000, and a missing linked
    ''' event gives Nothing.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_EvidenceDsc As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns a literal text containing the field name, so the value is
                ' non-empty there and the field stays visible.
                Return "(EvidenceDsc Value)"
            End If
            Return EventID_EventLK?.EvidenceDsc
        End Get
    End Property

    ''' <summary>
    ''' The label key is "EvidenceDsc", but the default text is "Evidence", which differs from the
    ''' property name.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceDsc_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_EvidenceDsc", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("EvidenceDsc", "Evidence")
        End Get
    End Property

    ''' <summary>
    ''' In View mode the description is hidden when it is empty or Nothing. In any other mode it is
    ''' shown so it can be filled in.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_EvidenceDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because Nothing equals "" under the VB = operator, a missing description
                        ' and an empty one give the same result.
                        If EventID_EvidenceDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_EvidenceDsc_Visible

#Region "EventID_PrimaryTeacherID Field"
    ''' <summary>
    ''' The primary teacher identifier, nullable. The rule for design mode and for a missing linked
    ''' event matches the other nullable Guid fields.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "PrimaryTeacherID")>
    Public ReadOnly Property EventID_PrimaryTeacherID As System.Nullable(Of System.Guid)
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return EventID_EventLK?.PrimaryTeacherID
        End Get
    End Property

    ''' <summary>
    ''' The user-code label comes first, then the language key "PrimaryTeacherID" with the default
    ''' text "Primary Teacher ID".
    ''' </summary>
    Public ReadOnly Property EventID_PrimaryTeacherID_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_PrimaryTeacherID", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
        End Get
    End Property

    ''' <summary>
    ''' In View mode the field is hidden when the nullable identifier has no value. Other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property EventID_PrimaryTeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_PrimaryTeacherID")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        If EventID_PrimaryTeacherID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_PrimaryTeacherID_Visible

#Region "EventID_OpenDate Field"
    ''' <summary>
    ''' Opening date of the event as a non-nullable Date. Emptiness is therefore judged against the
    ''' default Date value, not against null.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "OpenDate")>
    Public ReadOnly Property EventID_OpenDate As Date
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                ' The string literal is converted to the Date return type at run time, so design
                ' mode shows a fixed date.
                Return "01-Jan-2000"
            End If
            Return EventID_EventLK?.OpenDate
        End Get
    End Property

    ''' <summary>
    ''' Unless user code formats it, the date is rendered with the custom pattern dd-MMM-yy in the
    ''' current thread's UI culture. The result is a two-digit day, the culture's abbreviated month
    ''' name and a two-digit year.
    ''' </summary>
    Public ReadOnly Property EventID_OpenDate_Formatted As String
        Get
            Dim OUT_Result As String = ""
            If UserGetFormattedValue("EventID_OpenDate", OUT_Result) Then
                Return OUT_Result
            End If

            ' Because CurrentUICulture supplies the month names, the same date can read
            ' differently for users with different UI languages. The day, month and year order
            ' stays fixed by the pattern.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_OpenDate)

        End Get

    End Property

    ''' <summary>
    ''' The user-code label comes first, then the language key "OpenDate" with the default text
    ''' "Open Date".
    ''' </summary>
    Public ReadOnly Property EventID_OpenDate_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_OpenDate", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
        End Get
    End Property

    ''' <summary>
    ''' In View mode the open date is hidden when it equals the default Date value. Otherwise the
    ''' field is shown.
    ''' </summary>
    Public ReadOnly Property EventID_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_OpenDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a Date, = Nothing compares with the default Date value. A date
                        ' stored as that default is therefore hidden in View mode, exactly like a
                        ' missing one.
                        If EventID_OpenDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_OpenDate_Visible

#Region "EventID_CloseDate Field"
    ''' <summary>
    ''' Closing date of the event. It is handled the same way as the open date: non-nullable, read
    ''' through ?., and fixed in design mode.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "CloseDate")>
    Public ReadOnly Property EventID_CloseDate As Date
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If
            Return EventID_EventLK?.CloseDate
        End Get
    End Property

    ''' <summary>
    ''' The same formatting path as the open date applies: a user-code override first, then
    ''' dd-MMM-yy in the current UI culture.
    ''' </summary>
    Public ReadOnly Property EventID_CloseDate_Formatted As String
        Get
            Dim OUT_Result As String = ""
            If UserGetFormattedValue("EventID_CloseDate", OUT_Result) Then
                Return OUT_Result
            End If

            ' The pattern has a two-digit year, so dates a century apart format to the same text.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_CloseDate)

        End Get

    End Property

    ''' <summary>
    ''' The user-code label comes first, then the language key "CloseDate" with the default text
    ''' "Close Date".
    ''' </summary>
    Public ReadOnly Property EventID_CloseDate_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_CloseDate", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("CloseDate", "Close Date")
        End Get
    End Property

    ''' <summary>
    ''' In View mode the close date is hidden when it equals the default Date value. Any other mode
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property EventID_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID_CloseDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.View Then
                        ' For a Date, = Nothing compares with the default Date value, so the hide
                        ' rule here is the same one the open date uses.
                        If EventID_CloseDate = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        '! special code needed for this field, therefore it is NOT handled automaically 
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region 'EventID_CloseDate_Visible

#Region "EventID_OfferInstallments Field"
    ''' <summary>
    ''' A flag for installment offers, read from the linked event. Design mode returns False. The
    ''' group for this field has a value and a label only.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblEvent", "OfferInstallments")>
    Public ReadOnly Property EventID_OfferInstallments As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return EventID_EventLK?.OfferInstallments
        End Get
    End Property

    ''' <summary>
    ''' The label resolves through the user-code label first, then the language key
    ''' "OfferInstallments" with the default text "Offer Installments".
    ''' </summary>
    Public ReadOnly Property EventID_OfferInstallments_Label As String
        Get
            Dim OUT_Label As String = ""
            If UserGetLabelDsc("EventID_OfferInstallments", OUT_Label) Then
                Return OUT_Label
            End If
            Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
        End Get
    End Property

#End Region 'EventID_OfferInstallments

#End Region 'ViewModel Fields

End Class 'EventDelegateViewModel
