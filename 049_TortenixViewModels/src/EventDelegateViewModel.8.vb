' Exposes event-level fields on EventDelegateViewModel as read-only properties. Each value is read
' through the LKEventViewModel returned by EventID_EventLK, and each value comes with a Label
' companion, a Visible companion and, for coded and date fields, a Formatted companion. Every
' value getter checks Bootstrapper.isDesignMode first and returns a fixed sample. Otherwise it
' returns the lookup's field, or a type default when the lookup is Nothing. Label, Formatted and
' Visible getters each ask a user hook first, keyed by the property name, and use built-in text or
' rules only when the hook declines. Nothing is cached here, so every read goes back to
' EventID_EventLK.
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Threading

Partial Public Class EventDelegateViewModel
  Inherits PupilActivityViewModel

  ''' <summary>
  ''' VSEditor binds this property to the AdditionalInformationForm column of tblEvent. The same
  ''' pattern, one column per property, repeats for every value property below.
  ''' </summary>
  <VSEditor("tblEvent", "AdditionalInformationForm")>
  Public ReadOnly Property EventID_AdditionalInformationForm As Guid?
    Get
      ' The design-mode check runs before EventID_EventLK is touched, so a designer surface gets a
      ' fixed Guid without any data being loaded.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' The lookup is fetched once into a local, so the Nothing test and the field read use the
      ' same instance.
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' No event lookup gives a Nothing Guid?, which HasValue reports as False in the Visible rule
      ' below.
      If LViewModel Is Nothing Then Return Nothing
      Return LViewModel.AdditionalInformationForm
    End Get
  End Property
  Public ReadOnly Property EventID_AdditionalInformationForm_Label As String
    Get
      Dim LResult As String = ""
      ' The override key keeps the EventID_ prefix, but the text key passed to GetTextString does
      ' not. If UserGetLabelDsc returns True, whatever it left in LResult is used unchanged, even
      ' an empty string.
      If Not UserGetLabelDsc("EventID_AdditionalInformationForm", LResult) Then LResult = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_AdditionalInformationForm_Visible As Boolean
    Get
      ' UserCodeCheckVisibility can force the result with True or False. Only Default falls
      ' through to the built-in rule. Any other value leaves the getter without a Return, which in
      ' VB yields False.
      Select Case UserCodeCheckVisibility("EventID_AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' In read-only mode an empty field is hidden rather than shown blank. In edit mode the
          ' Default branch always shows it.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' This reads the value property again, so design mode (fixed Guid) shows the field,
            ' and a missing lookup (Nothing) hides it.
            If Not Me.EventID_AdditionalInformationForm.HasValue Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is a non-nullable Integer, so "no event" and "capacity of zero" both come back as 0 and
  ''' cannot be told apart.
  ''' </summary>
  <VSEditor("tblEvent", "Capacity")>
  Public ReadOnly Property EventID_Capacity As Integer
    Get
      ' The design sample is 1, not 0, so the read-only rule below does not hide the field in the
      ' designer.
      If Bootstrapper.isDesignMode Then Return 1
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return 0
      Return LViewModel.Capacity
    End Get
  End Property
  Public ReadOnly Property EventID_Capacity_Label As String
    Get
      Dim LResult As String = ""
      ' The fallback text key and the default text are both "Capacity". Only the override key
      ' carries the EventID_ prefix.
      If Not UserGetLabelDsc("EventID_Capacity", LResult) Then LResult = EnsembleViewModel.GetTextString("Capacity", "Capacity")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_Capacity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Capacity")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' Zero counts as empty. For example, with no lookup the getter returns 0 and the field
            ' is hidden, and a real capacity of 0 is hidden the same way.
            If Me.EventID_Capacity = 0 Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Threshold follows the same Integer pattern as Capacity: it falls back to 0 when there is no
  ''' lookup.
  ''' </summary>
  <VSEditor("tblEvent", "Threshold")>
  Public ReadOnly Property EventID_Threshold As Integer
    Get
      If Bootstrapper.isDesignMode Then Return 1
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' Returning 0 here is what the read-only rule below keys on.
      If LViewModel Is Nothing Then Return 0
      Return LViewModel.Threshold
    End Get
  End Property
  Public ReadOnly Property EventID_Threshold_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_Threshold", LResult) Then LResult = EnsembleViewModel.GetTextString("Threshold", "Threshold")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_Threshold_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_Threshold")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' As with Capacity, a threshold of 0, whether stored or caused by a missing lookup,
            ' hides the field in read-only mode.
            If Me.EventID_Threshold = 0 Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' The value is a Byte code. Its display text comes only from
  ''' EventID_OverCapacityOption_Formatted.
  ''' </summary>
  <VSEditor("tblEvent", "OverCapacityOption")>
  Public ReadOnly Property EventID_OverCapacityOption As Byte
    Get
      ' The design sample 2 formats as "Allow" through the Select below.
      If Bootstrapper.isDesignMode Then Return 2
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' A missing lookup gives 0. No Formatted case handles 0, so it shows as an empty string.
      If LViewModel Is Nothing Then Return 0
      Return LViewModel.OverCapacityOption
    End Get
  End Property
  Public ReadOnly Property EventID_OverCapacityOption_Formatted As String
    Get
      Dim LResult As String = ""
      ' UserGetFormattedValue gets first say on the display text. The built-in code table applies
      ' only when it returns False.
      If Not UserGetFormattedValue("EventID_OverCapacityOption", LResult) Then
        ' Only codes 2 and 3 have built-in text. For example, 3 gives "Add to waiting list", while
        ' 0, 1 or any other byte give "".
        Select Case Me.EventID_OverCapacityOption
          Case 2 : LResult = "Allow"
          Case 3 : LResult = "Add to waiting list"
          Case Else : LResult = ""
        End Select
      End If
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_OverCapacityOption_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_OverCapacityOption", LResult) Then LResult = EnsembleViewModel.GetTextString("OverCapacityOption", "Over Capacity Option")
      Return LResult
    End Get
  End Property
  ''' <summary>
  ''' For a Byte code there is no emptiness test, so in Default mode the field is visible in both
  ''' view modes, even when the value is 0.
  ''' </summary>
  Public ReadOnly Property EventID_OverCapacityOption_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_OverCapacityOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Both branches return True. The ReadOnlyMode check changes nothing for this field.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This property is a non-nullable Guid, unlike the Guid? fields in this class. The Visible rule
  ''' therefore never tests it for emptiness.
  ''' </summary>
  <VSEditor("tblEvent", "LedgerCode")>
  Public ReadOnly Property EventID_LedgerCode As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' Return Nothing from a Guid property gives the Guid type's default value, not a null.
      If LViewModel Is Nothing Then Return Nothing
      Return LViewModel.LedgerCode
    End Get
  End Property
  Public ReadOnly Property EventID_LedgerCode_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_LedgerCode", LResult) Then LResult = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
      Return LResult
    End Get
  End Property
  ''' <summary>
  ''' Visibility here depends only on the user hook. The Default branch returns True whatever the
  ''' ledger value is.
  ''' </summary>
  Public ReadOnly Property EventID_LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 1 matches the one-letter status codes mapped in EventID_EventStatus_Formatted.
  ''' </summary>
  <VSEditor("tblEvent", "EventStatus", MaxLength:=1)>
  Public ReadOnly Property EventID_EventStatus As String
    Get
      ' The design sample "C" formats as "Cancelled".
      If Bootstrapper.isDesignMode Then Return "C"
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' A missing lookup gives a Nothing string. Both the Formatted and the Visible getters handle
      ' that case.
      If LViewModel Is Nothing Then Return Nothing
      Return LViewModel.EventStatus
    End Get
  End Property
  Public ReadOnly Property EventID_EventStatus_Formatted As String
    Get
      Dim LResult As String = ""
      If Not UserGetFormattedValue("EventID_EventStatus", LResult) Then
        ' Nothing is checked explicitly before the Select, so no status text is produced for a
        ' missing lookup.
        If Me.EventID_EventStatus Is Nothing Then
          LResult = ""
        Else
          ' The comparison is exact and case-sensitive under the default Option Compare Binary.
          ' For example, "L" gives "Live" but "l" falls to Case Else.
          Select Case Me.EventID_EventStatus
            Case "C" : LResult = "Cancelled"
            Case "L" : LResult = "Live"
            Case "P" : LResult = "Pending"
            ' Unknown codes show as an empty string rather than as the raw letter.
            Case Else : LResult = ""
          End Select
        End If
      End If
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_EventStatus_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_EventStatus", LResult) Then LResult = EnsembleViewModel.GetTextString("EventStatus", "Event Status")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_EventStatus_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EventStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' VB's string = treats Nothing as equal to "", so both a missing lookup and an empty
            ' status hide the field in read-only mode.
            If Me.EventID_EventStatus = "" Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' This is a nullable Guid. Absence of a cancel reason is carried as Nothing and tested through
  ''' HasValue.
  ''' </summary>
  <VSEditor("tblEvent", "ActivityCancelReason")>
  Public ReadOnly Property EventID_ActivityCancelReason As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return Nothing
      ' The lookup's ActivityCancelReason is returned as it is, so a Nothing there also hides the
      ' field in read-only mode.
      Return LViewModel.ActivityCancelReason
    End Get
  End Property
  Public ReadOnly Property EventID_ActivityCancelReason_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_ActivityCancelReason", LResult) Then LResult = EnsembleViewModel.GetTextString("ActivityCancelReason", "Activity Cancel Reason")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_ActivityCancelReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ActivityCancelReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' The field is hidden in read-only mode when either the lookup or its cancel reason is
            ' Nothing.
            If Not Me.EventID_ActivityCancelReason.HasValue Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' CreatedBy uses the same Guid? pattern: design mode gives a fixed Guid, and a missing lookup
  ''' gives Nothing.
  ''' </summary>
  <VSEditor("tblEvent", "CreatedBy")>
  Public ReadOnly Property EventID_CreatedBy As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return Nothing
      Return LViewModel.CreatedBy
    End Get
  End Property
  Public ReadOnly Property EventID_CreatedBy_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_CreatedBy", LResult) Then LResult = EnsembleViewModel.GetTextString("CreatedBy", "Created By")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_CreatedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_CreatedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' Read-only mode hides the field when no creator Guid is present.
            If Not Me.EventID_CreatedBy.HasValue Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  <VSEditor("tblEvent", "ApprovedBy")>
  Public ReadOnly Property EventID_ApprovedBy As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return Nothing
      ' Any Nothing coming from the lookup passes through unchanged to the Visible rule.
      Return LViewModel.ApprovedBy
    End Get
  End Property
  Public ReadOnly Property EventID_ApprovedBy_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_ApprovedBy", LResult) Then LResult = EnsembleViewModel.GetTextString("ApprovedBy", "Approved By")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_ApprovedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ApprovedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' Read-only mode hides the field when the approver is absent. Edit mode still shows it
            ' so it can be seen empty.
            If Not Me.EventID_ApprovedBy.HasValue Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' VATCode is a non-nullable Guid like LedgerCode, so its Visible rule has no emptiness test.
  ''' </summary>
  <VSEditor("tblEvent", "VATCode")>
  Public ReadOnly Property EventID_VATCode As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' A missing lookup yields the Guid type's default value.
      If LViewModel Is Nothing Then Return Nothing
      Return LViewModel.VATCode
    End Get
  End Property
  Public ReadOnly Property EventID_VATCode_Label As String
    Get
      Dim LResult As String = ""
      ' The default label text is "VATCode" with no space, unlike the spaced defaults used
      ' elsewhere.
      If Not UserGetLabelDsc("EventID_VATCode", LResult) Then LResult = EnsembleViewModel.GetTextString("VATCode", "VATCode")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_VATCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_VATCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' Both view modes return True. Only UserCodeCheckVisibility can hide this field.
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Boolean flags fall back to False both in design mode and when there is no lookup, so "no
  ''' event" reads the same as "not required".
  ''' </summary>
  <VSEditor("tblEvent", "ApplicantsRequireApproval")>
  Public ReadOnly Property EventID_ApplicantsRequireApproval As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' False is the fallback here. There is no Nothing case for a Boolean.
      If LViewModel Is Nothing Then Return False
      Return LViewModel.ApplicantsRequireApproval
    End Get
  End Property
  Public ReadOnly Property EventID_ApplicantsRequireApproval_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_ApplicantsRequireApproval", LResult) Then LResult = EnsembleViewModel.GetTextString("ApplicantsRequireApproval", "Applicants Require Approval")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' There is no emptiness test for a Boolean. A False flag is still shown in read-only
          ' mode.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' EvidenceRequired uses the same Boolean pattern as ApplicantsRequireApproval.
  ''' </summary>
  <VSEditor("tblEvent", "EvidenceRequired")>
  Public ReadOnly Property EventID_EvidenceRequired As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return False
      ' The lookup's flag is returned directly. A missing lookup has already returned False above.
      Return LViewModel.EvidenceRequired
    End Get
  End Property
  Public ReadOnly Property EventID_EvidenceRequired_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_EvidenceRequired", LResult) Then LResult = EnsembleViewModel.GetTextString("EvidenceRequired", "Evidence Required")
      Return LResult
    End Get
  End Property
  ''' <summary>
  ''' This field is visible in Default mode whatever the flag value is. Only the user hook can hide
  ''' it.
  ''' </summary>
  Public ReadOnly Property EventID_EvidenceRequired_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EvidenceRequired")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 10000 is passed to the editor attribute for this free-text column.
  ''' </summary>
  <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
  Public ReadOnly Property EventID_EvidenceDsc As String
    Get
      ' The design-mode sample is a readable text string, so the designer shows something in a
      ' text editor.
      If Bootstrapper.isDesignMode Then Return "(EvidenceDsc Value)"
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return Nothing
      Return LViewModel.EvidenceDsc
    End Get
  End Property
  Public ReadOnly Property EventID_EvidenceDsc_Label As String
    Get
      Dim LResult As String = ""
      ' The default label reads "Evidence" even though the column is EvidenceDsc.
      If Not UserGetLabelDsc("EventID_EvidenceDsc", LResult) Then LResult = EnsembleViewModel.GetTextString("EvidenceDsc", "Evidence")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_EvidenceDsc_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_EvidenceDsc")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' As with EventStatus, = treats Nothing as "", so missing or blank evidence text is
            ' hidden in read-only mode.
            If Me.EventID_EvidenceDsc = "" Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PrimaryTeacherID is returned as a raw Guid?. No name resolution happens in this property.
  ''' </summary>
  <VSEditor("tblEvent", "PrimaryTeacherID")>
  Public ReadOnly Property EventID_PrimaryTeacherID As Guid?
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return Nothing
      ' A Nothing teacher ID from the lookup passes through and hides the field in read-only mode.
      Return LViewModel.PrimaryTeacherID
    End Get
  End Property
  Public ReadOnly Property EventID_PrimaryTeacherID_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_PrimaryTeacherID", LResult) Then LResult = EnsembleViewModel.GetTextString("PrimaryTeacherID", "Primary Teacher ID")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_PrimaryTeacherID_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_PrimaryTeacherID")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' The field is hidden in read-only mode when no teacher is assigned or the lookup is
            ' absent.
            If Not Me.EventID_PrimaryTeacherID.HasValue Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Dates are non-nullable Date values, so absence is represented by the Date default.
  ''' </summary>
  <VSEditor("tblEvent", "OpenDate")>
  Public ReadOnly Property EventID_OpenDate As Date
    Get
      ' CDate parses this text with the current culture's rules when in design mode.
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' Return Nothing in a Date property gives the Date default, midnight on 1 January of year 1,
      ' which the Visible rule treats as empty.
      If LViewModel Is Nothing Then Return Nothing
      Return LViewModel.OpenDate
    End Get
  End Property
  Public ReadOnly Property EventID_OpenDate_Formatted As String
    Get
      Dim LResult As String = ""
      ' Formatting uses the UI culture for month names. For example, 1 Jan 2000 gives "01-Jan-00"
      ' under an English UI culture. A missing lookup formats its default date as "01-Jan-01"
      ' rather than as an empty string.
      If Not UserGetFormattedValue("EventID_OpenDate", LResult) Then LResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_OpenDate)
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_OpenDate_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_OpenDate", LResult) Then LResult = EnsembleViewModel.GetTextString("OpenDate", "Open Date")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_OpenDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_OpenDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' Comparing with Nothing tests for the Date default, so only a missing lookup or an
            ' unset default date hides the field.
            If Me.EventID_OpenDate = Nothing Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' CloseDate follows the OpenDate pattern: a fixed design sample, and the Date default when no
  ''' lookup is present.
  ''' </summary>
  <VSEditor("tblEvent", "CloseDate")>
  Public ReadOnly Property EventID_CloseDate As Date
    Get
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return Nothing
      ' The close date is returned without any check against OpenDate.
      Return LViewModel.CloseDate
    End Get
  End Property
  Public ReadOnly Property EventID_CloseDate_Formatted As String
    Get
      Dim LResult As String = ""
      ' The same dd-MMM-yy pattern is used as for OpenDate, so both dates render in the same
      ' style.
      If Not UserGetFormattedValue("EventID_CloseDate", LResult) Then LResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_CloseDate)
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_CloseDate_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_CloseDate", LResult) Then LResult = EnsembleViewModel.GetTextString("CloseDate", "Close Date")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_CloseDate_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_CloseDate")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' A default Date hides the field in read-only mode. Any real date, even a past one, is
            ' shown.
            If Me.EventID_CloseDate = Nothing Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' OfferInstallments follows the Boolean pattern: False in design mode and when there is no
  ''' lookup.
  ''' </summary>
  <VSEditor("tblEvent", "OfferInstallments")>
  Public ReadOnly Property EventID_OfferInstallments As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' This returns False when no event lookup is available.
      If LViewModel Is Nothing Then Return False
      Return LViewModel.OfferInstallments
    End Get
  End Property
  Public ReadOnly Property EventID_OfferInstallments_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_OfferInstallments", LResult) Then LResult = EnsembleViewModel.GetTextString("OfferInstallments", "Offer Installments")
      Return LResult
    End Get
  End Property
  ''' <summary>
  ''' The Default branch shows this flag in both view modes, whatever its value.
  ''' </summary>
  Public ReadOnly Property EventID_OfferInstallments_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_OfferInstallments")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' PaymentDueBy is a non-nullable Date, handled like OpenDate and CloseDate.
  ''' </summary>
  <VSEditor("tblEvent", "PaymentDueBy")>
  Public ReadOnly Property EventID_PaymentDueBy As Date
    Get
      ' The design sample date is the same as the other date fields, so all three render alike in
      ' the designer.
      If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      If LViewModel Is Nothing Then Return Nothing
      ' The lookup's date is returned unchanged. A missing lookup has already returned the Date
      ' default above.
      Return LViewModel.PaymentDueBy
    End Get
  End Property
  Public ReadOnly Property EventID_PaymentDueBy_Formatted As String
    Get
      Dim LResult As String = ""
      ' Without a user override this gives a dd-MMM-yy string. The default date from a missing
      ' lookup is still formatted, not blanked.
      If Not UserGetFormattedValue("EventID_PaymentDueBy", LResult) Then LResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventID_PaymentDueBy)
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_PaymentDueBy_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_PaymentDueBy", LResult) Then LResult = EnsembleViewModel.GetTextString("PaymentDueBy", "Payment Due By")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_PaymentDueBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_PaymentDueBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            ' Read-only mode hides the field only when the due date equals the Date default.
            If Me.EventID_PaymentDueBy = Nothing Then Return False
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' RequestExperience is a Boolean flag with the same False fallbacks as the other flags.
  ''' </summary>
  <VSEditor("tblEvent", "RequestExperience")>
  Public ReadOnly Property EventID_RequestExperience As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' A missing lookup gives False before the lookup is read.
      If LViewModel Is Nothing Then Return False
      Return LViewModel.RequestExperience
    End Get
  End Property
  Public ReadOnly Property EventID_RequestExperience_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_RequestExperience", LResult) Then LResult = EnsembleViewModel.GetTextString("RequestExperience", "Request Experience")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_RequestExperience_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_RequestExperience")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' Both branches return True, so only the user hook decides visibility for this flag.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

  ''' <summary>
  ''' RequestReason follows the same Boolean pattern as RequestExperience.
  ''' </summary>
  <VSEditor("tblEvent", "RequestReason")>
  Public ReadOnly Property EventID_RequestReason As Boolean
    Get
      If Bootstrapper.isDesignMode Then Return False
      Dim LViewModel As LKEventViewModel = Me.EventID_EventLK
      ' False covers both "no event" and "flag not set".
      If LViewModel Is Nothing Then Return False
      Return LViewModel.RequestReason
    End Get
  End Property
  Public ReadOnly Property EventID_RequestReason_Label As String
    Get
      Dim LResult As String = ""
      If Not UserGetLabelDsc("EventID_RequestReason", LResult) Then LResult = EnsembleViewModel.GetTextString("RequestReason", "Request Reason")
      Return LResult
    End Get
  End Property
  Public ReadOnly Property EventID_RequestReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventID_RequestReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.False : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.True : Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Default
          ' As with the other flags, read-only mode does not hide this field when it is False.
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnlyMode Then
            Return True
          End If
          Return True
      End Select
    End Get
  End Property

End Class
