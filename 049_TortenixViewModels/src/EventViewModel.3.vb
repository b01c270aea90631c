' Binds the fields of an event record to a view: each field has a value property plus label,
' visibility and tooltip companions, and some also have formatted-text or check-box companions.
' Value getters return fixed values in design mode, otherwise read ItemModel when it exists, and
' otherwise ask LKEventViewModel for the field by name. Setters write into ItemModel through
' ChangePropertyValue, raise change notifications for the field and any text that depends on it,
' and always pass the prior value to PropertyModified. Label, tooltip, visibility and formatted
' text first ask user hooks keyed by field name, then fall back to built-in defaults. Check-box
' properties turn an optional lookup on by choosing the first available entry, and off by clearing
' the value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Partial Public Class EventViewModel
  Inherits RecordCardBaseViewModel(Of EventModel)

#Region "Watermark tooltips"
  ''' <summary>
  ''' Uses the user-defined tooltip when there is one, otherwise a fixed prompt. VB string equality
  ''' treats Nothing as equal to "", so a Nothing result from UserDefinedToolTip also gets the
  ''' prompt.
  ''' </summary>
  Public ReadOnly Property LeadDelegateCost_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("LeadDelegateCost")
      If lTip = "" Then lTip = "Enter LeadDelegateCost"

      Return lTip
    End Get
  End Property
#End Region

#Region "Properties"

  ''' <summary>
  ''' Getter precedence is design mode, then ItemModel, then the lookup view model, then Nothing.
  ''' </summary>
  <VSEditor("tblEvent", "AdditionalInformationForm")> Public Property AdditionalInformationForm As System.Nullable(Of Guid)
    Get
      ' In design mode a fixed value comes back before ItemModel or LKEventViewModel is touched,
      ' so the designer needs neither to be set.
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      ' Once an ItemModel exists, its value is final even when it is Nothing. LKEventViewModel is
      ' only asked when there is no ItemModel.
      If ItemModel IsNot Nothing Then
        If ItemModel.AdditionalInformationForm IsNot Nothing Then
          Return ItemModel.AdditionalInformationForm
        End If
        Return Nothing
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of System.Nullable(Of Guid))("AdditionalInformationForm")
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.Nullable(Of Guid))
      ' The setter has no fallback to LKEventViewModel, so ItemModel must be set. The old value is
      ' read first so that PropertyModified gets the state from before the write.
      Dim lOldValue As System.Nullable(Of Guid) = ItemModel.AdditionalInformationForm
      ' PropertyChanged is raised only when ChangePropertyValue reports a change. The
      ' PropertyModified call after it runs on every assignment, including one that repeats the
      ' current value.
      If ChangePropertyValue(ItemModel.AdditionalInformationForm, value, "AdditionalInformationForm") Then RaisePropertyChanged("AdditionalInformationForm")
      PropertyModified("AdditionalInformationForm", lOldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' When UserGetLabelDsc does not supply a label, the text comes from
  ''' EnsembleViewModel.GetTextString under the field's key, with the English caption as its
  ''' default.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("AdditionalInformationForm", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
      End If
      Return lLabel
    End Get
  End Property

  ''' <summary>
  ''' Check-box view of the optional form link: it is checked exactly when AdditionalInformationForm
  ''' holds a value.
  ''' </summary>
  Public Property AdditionalInformationForm_IsChecked As Boolean
    Get
      Return AdditionalInformationForm IsNot Nothing
    End Get
    Set(value As Boolean)
      ' The Boolean is captured before any change so that the check-box change reported to
      ' PropertyModified carries its prior state.
      Dim lOldValue As Boolean = AdditionalInformationForm IsNot Nothing
      Dim lOldValueNullable As System.Nullable(Of Guid)

      'An property Is only required to be cleared
      If value = False Then
        lOldValueNullable = Nothing
        ' Clearing goes through the AdditionalInformationForm setter, so that setter's own change
        ' notification and PropertyModified run as well.
        AdditionalInformationForm = lOldValueNullable
      Else
        'If the check box is activated, make the join obkect not empty
        If AvailableTortenixFormLK.Count = 0 Then
          ' With no forms available, only a message is shown and the value stays Nothing, so the
          ' getter still reports unchecked.
          DisplayMessage("Select " & AdditionalInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
        Else
          ' Checking picks the first available form. The assignment goes through the lookup-bound
          ' property, and its notification is raised explicitly here.
          AdditionalInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
          RaisePropertyChanged("AdditionalInformationForm_TortenixFormLK")
        End If
      End If

      ' These notifications are raised on every path. After the no-forms message, a bound check
      ' box re-reads the getter and falls back to unchecked. Visibility is refreshed because in
      ' View mode it depends on whether a value is present.
      RaisePropertyChanged("AdditionalInformationForm_IsChecked")
      RaisePropertyChanged("AdditionalInformationForm_Visible")
      PropertyModified("AdditionalInformationForm_IsChecked", lOldValue, True)
    End Set
  End Property

  ''' <summary>
  ''' Collapsed hides the field and Visible shows it. UseDefault shows it, except in View mode when
  ''' no form is linked. Any other hook result hides it.
  ''' </summary>
  Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("AdditionalInformationForm")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If AdditionalInformationForm Is Nothing Then Return False
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property AdditionalInformationForm_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("AdditionalInformationForm")
      If lTip = "" Then lTip = "Enter AdditionalInformationForm"

      Return lTip
    End Get
  End Property

  <VSEditor("tblEvent", "Capacity")> Public Property Capacity As Integer
    Get
      ' A fixed sample capacity of 1 is returned in design mode.
      If Bootstrapper.isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.Capacity
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of Int32)("Capacity")
      End If
      ' For an Integer property, Return Nothing yields 0, so with neither source available the
      ' capacity reads as 0.
      Return Nothing
    End Get
    Set(ByVal value As Integer)
      Dim lOldValue As Integer = ItemModel.Capacity
      ' The value is passed into ItemModel.Capacity without any range check here, so negative or
      ' zero capacities are accepted.
      If ChangePropertyValue(ItemModel.Capacity, value, "Capacity") Then RaisePropertyChanged("Capacity")
      PropertyModified("Capacity", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property Capacity_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("Capacity", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("Capacity", "Capacity")
      End If
      Return lLabel
    End Get
  End Property

  Public ReadOnly Property Capacity_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Capacity")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Comparing an Integer with Nothing compares it with 0. In View mode a capacity of 0
            ' hides the field, while 25 leaves it visible.
            If Capacity = Nothing Then Return False
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property Capacity_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("Capacity")
      If lTip = "" Then lTip = "Enter Capacity"

      Return lTip
    End Get
  End Property

  ''' <summary>
  ''' Follows the same read order as Capacity. Design mode gives 1, and with no ItemModel or
  ''' LKEventViewModel the result is 0.
  ''' </summary>
  <VSEditor("tblEvent", "Threshold")> Public Property Threshold As Integer
    Get
      If Bootstrapper.isDesignMode Then Return 1
      If ItemModel IsNot Nothing Then
        Return ItemModel.Threshold
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of Int32)("Threshold")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Integer)
      Dim lOldValue As Integer = ItemModel.Threshold
      ' As with Capacity, PropertyChanged depends on ChangePropertyValue detecting a change, while
      ' PropertyModified always receives the previous threshold.
      If ChangePropertyValue(ItemModel.Threshold, value, "Threshold") Then RaisePropertyChanged("Threshold")
      PropertyModified("Threshold", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property Threshold_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("Threshold", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("Threshold", "Threshold")
      End If
      Return lLabel
    End Get
  End Property

  Public ReadOnly Property Threshold_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("Threshold")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Threshold = Nothing means Threshold = 0, so a zero threshold is hidden in View mode
            ' and any other value is shown.
            If Threshold = Nothing Then Return False
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property Threshold_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("Threshold")
      If lTip = "" Then lTip = "Enter Threshold"

      Return lTip
    End Get
  End Property

#Region "OverCapacityOption formatted property"
  ''' <summary>
  ''' Display text for the over-capacity byte: Allow and AddToWaitingList map to readable phrases,
  ''' and everything else maps to empty text.
  ''' </summary>
  Public ReadOnly Property OverCapacityOption_Formatted As String
    Get
      Dim lFormatted As String = ""
      ' A user formatter takes precedence. When UserGetFormattedValue reports success, its text is
      ' returned unchanged.
      If Not UserGetFormattedValue("OverCapacityOption", lFormatted) Then
        ' Comparing a null Nullable(Of Byte) gives Nothing, which If treats as False. A null
        ' option therefore falls through to the empty text, as does any byte that is neither Allow
        ' nor AddToWaitingList.
        If OverCapacityOption = EventModel.OverCapacityOptionEnum.Allow Then
          lFormatted = "Allow"
        ElseIf OverCapacityOption = EventModel.OverCapacityOptionEnum.AddToWaitingList Then
          lFormatted = "Add to waiting list"
        Else
          lFormatted = ""
        End If
      End If

      Return lFormatted
    End Get
  End Property
#End Region

  <VSEditor("tblEvent", "OverCapacityOption")> Public Property OverCapacityOption As System.Nullable(Of Byte)
    Get
      ' Design mode shows the Allow option.
      If Bootstrapper.isDesignMode Then Return EventModel.OverCapacityOptionEnum.Allow
      If ItemModel IsNot Nothing Then
        Return ItemModel.OverCapacityOption
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of System.Nullable(Of Byte))("OverCapacityOption")
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.Nullable(Of Byte))
      ' Assigning Nothing is ignored: no write, no notification and no PropertyModified. Once an
      ' option is stored, it cannot be cleared through this property.
      If value IsNot Nothing Then
        Dim lOldValue As System.Nullable(Of Byte) = ItemModel.OverCapacityOption
        ' The unwrapped Byte is stored, so the model receives a concrete option value.
        If ChangePropertyValue(ItemModel.OverCapacityOption, value.Value, "OverCapacityOption") Then
          RaisePropertyChanged("OverCapacityOption")
          ' The formatted text is derived from this value, so it is notified together with the raw
          ' option.
          RaisePropertyChanged("OverCapacityOption_Formatted")
        End If
        PropertyModified("OverCapacityOption", lOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property OverCapacityOption_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("OverCapacityOption", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("OverCapacityOption", "Over Capacity Option")
      End If
      Return lLabel
    End Get
  End Property

  Public ReadOnly Property OverCapacityOption_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("OverCapacityOption")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' The View-mode branch holds no test, so under UseDefault the option is shown whether or
          ' not it has a value.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property OverCapacityOption_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("OverCapacityOption")
      If lTip = "" Then lTip = "Enter OverCapacityOption"

      Return lTip
    End Get
  End Property

  ''' <summary>
  ''' LedgerCode is a non-nullable Guid, so the final Return Nothing yields the default Guid rather
  ''' than a null.
  ''' </summary>
  <VSEditor("tblEvent", "LedgerCode")> Public Property LedgerCode As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        Return ItemModel.LedgerCode
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of Guid)("LedgerCode")
      End If
      Return Nothing
    End Get
    Set(ByVal value As Guid)
      Dim lOldValue As Guid = ItemModel.LedgerCode
      ' Like the other setters, this writes ItemModel directly and reports the old code to
      ' PropertyModified even when nothing changed.
      If ChangePropertyValue(ItemModel.LedgerCode, value, "LedgerCode") Then RaisePropertyChanged("LedgerCode")
      PropertyModified("LedgerCode", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property LedgerCode_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("LedgerCode", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
      End If
      Return lLabel
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("LedgerCode")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          ' The View-mode branch is empty here too, so UseDefault always shows the ledger code.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property LedgerCode_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("LedgerCode")
      If lTip = "" Then lTip = "Enter LedgerCode"

      Return lTip
    End Get
  End Property

#Region "EventStatus formatted property"
  ''' <summary>
  ''' Maps the one-letter status to text. For example, "L" gives "Live", while Nothing, "" or an
  ''' unlisted letter such as "X" gives empty text.
  ''' </summary>
  Public ReadOnly Property EventStatus_Formatted As String
    Get
      Dim lFormatted As String = ""
      ' A user-supplied formatted value takes precedence over the built-in letter mapping.
      If Not UserGetFormattedValue("EventStatus", lFormatted) Then
        If EventStatus Is Nothing Then
          lFormatted = ""
        Else
          Select Case EventStatus
            Case "C"
              lFormatted = "Cancelled"
            Case "L"
              lFormatted = "Live"
            Case "P"
              lFormatted = "Pending"
            Case Else
              lFormatted = ""
          End Select
        End If
      End If

      Return lFormatted
    End Get
  End Property
#End Region

  ''' <summary>
  ''' The editor attribute limits the status to one character, which matches the single-letter codes
  ''' that the formatter recognises.
  ''' </summary>
  <VSEditor("tblEvent", "EventStatus", MaxLength:=1)> Public Property EventStatus As String
    Get
      ' Design mode returns the Cancelled code, so the designer shows a formatted status.
      If Bootstrapper.isDesignMode Then Return "C"
      If ItemModel IsNot Nothing Then
        Return ItemModel.EventStatus
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of String)("EventStatus")
      End If
      Return Nothing
    End Get
    Set(ByVal value As String)
      ' A Nothing status is ignored entirely, but an empty string passes this check and is written
      ' to the model.
      If value IsNot Nothing Then
        Dim lOldValue As String = ItemModel.EventStatus
        If ChangePropertyValue(ItemModel.EventStatus, value, "EventStatus") Then
          RaisePropertyChanged("EventStatus")
          ' EventStatus_Formatted is derived from the status letter, so it is refreshed whenever
          ' the letter changes.
          RaisePropertyChanged("EventStatus_Formatted")
        End If
        PropertyModified("EventStatus", lOldValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property EventStatus_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("EventStatus", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("EventStatus", "Event Status")
      End If
      Return lLabel
    End Get
  End Property

  Public ReadOnly Property EventStatus_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("EventStatus")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In VB, a Nothing string equals "", so in View mode both a missing and an empty
            ' status hide the field.
            If EventStatus = "" Then Return False
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property EventStatus_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("EventStatus")
      If lTip = "" Then lTip = "Enter EventStatus"

      Return lTip
    End Get
  End Property

  ''' <summary>
  ''' The optional cancel-reason link follows the same precedence as the other nullable Guid fields.
  ''' </summary>
  <VSEditor("tblEvent", "ActivityCancelReason")> Public Property ActivityCancelReason As System.Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.ActivityCancelReason IsNot Nothing Then
          Return ItemModel.ActivityCancelReason
        End If
        Return Nothing
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of System.Nullable(Of Guid))("ActivityCancelReason")
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.Nullable(Of Guid))
      Dim lOldValue As System.Nullable(Of Guid) = ItemModel.ActivityCancelReason
      ' Unlike OverCapacityOption and EventStatus, this setter accepts Nothing, which is how the
      ' check-box property clears it.
      If ChangePropertyValue(ItemModel.ActivityCancelReason, value, "ActivityCancelReason") Then RaisePropertyChanged("ActivityCancelReason")
      PropertyModified("ActivityCancelReason", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivityCancelReason_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("ActivityCancelReason", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("ActivityCancelReason", "Activity Cancel Reason")
      End If
      Return lLabel
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when a cancel reason is linked.
  ''' </summary>
  Public Property ActivityCancelReason_IsChecked As Boolean
    Get
      Return ActivityCancelReason IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim lOldValue As Boolean = ActivityCancelReason IsNot Nothing
      Dim lOldValueNullable As System.Nullable(Of Guid)

      'An property Is only required to be cleared
      If value = False Then
        lOldValueNullable = Nothing
        ' Clearing goes through the ActivityCancelReason setter, so its notification and
        ' PropertyModified also fire.
        ActivityCancelReason = lOldValueNullable
      Else
        'If the check box is activated, make the join obkect not empty
        If AvailableActivityCancelReasonLK.Count = 0 Then
          ' With no cancel reasons available, the user is told to define one, and the value stays
          ' unset.
          DisplayMessage("Select " & ActivityCancelReason_Label, "No 'Activity Cancel Reasons' found. Please close this form and define at least one 'Activity Cancel Reason' in order to select this option")
        Else
          ' Checking selects the first available cancel reason through the lookup-bound property.
          ActivityCancelReason_ActivityCancelReasonLK = AvailableActivityCancelReasonLK(0)
          RaisePropertyChanged("ActivityCancelReason_ActivityCancelReasonLK")
        End If
      End If

      ' Raised on every path, so the bound check box and the View-mode visibility re-read the
      ' current value.
      RaisePropertyChanged("ActivityCancelReason_IsChecked")
      RaisePropertyChanged("ActivityCancelReason_Visible")
      PropertyModified("ActivityCancelReason_IsChecked", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property ActivityCancelReason_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ActivityCancelReason")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode a missing cancel reason hides the field. In other modes it stays
            ' visible so that one can be chosen.
            If ActivityCancelReason Is Nothing Then Return False
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property ActivityCancelReason_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("ActivityCancelReason")
      If lTip = "" Then lTip = "Enter ActivityCancelReason"

      Return lTip
    End Get
  End Property

  ''' <summary>
  ''' Same precedence as the other optional Guid links: design mode, then ItemModel, then the lookup
  ''' view model.
  ''' </summary>
  <VSEditor("tblEvent", "CreatedBy")> Public Property CreatedBy As System.Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.CreatedBy IsNot Nothing Then
          Return ItemModel.CreatedBy
        End If
        Return Nothing
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of System.Nullable(Of Guid))("CreatedBy")
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.Nullable(Of Guid))
      Dim lOldValue As System.Nullable(Of Guid) = ItemModel.CreatedBy
      ' Only a detected change raises PropertyChanged, but the old creator is always reported to
      ' PropertyModified.
      If ChangePropertyValue(ItemModel.CreatedBy, value, "CreatedBy") Then RaisePropertyChanged("CreatedBy")
      PropertyModified("CreatedBy", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property CreatedBy_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("CreatedBy", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("CreatedBy", "Created By")
      End If
      Return lLabel
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when a creator is linked.
  ''' </summary>
  Public Property CreatedBy_IsChecked As Boolean
    Get
      Return CreatedBy IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim lOldValue As Boolean = CreatedBy IsNot Nothing
      Dim lOldValueNullable As System.Nullable(Of Guid)

      'An property Is only required to be cleared
      If value = False Then
        lOldValueNullable = Nothing
        ' Clearing routes through the CreatedBy setter so that its change tracking runs.
        CreatedBy = lOldValueNullable
      Else
        'If the check box is activated, make the join obkect not empty
        If AvailableUserLK.Count = 0 Then
          DisplayMessage("Select " & CreatedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
        Else
          ' The first available user becomes the creator when the box is checked.
          CreatedBy_UserLK = AvailableUserLK(0)
          RaisePropertyChanged("CreatedBy_UserLK")
        End If
      End If

      ' Refreshes the check box and visibility on every path, including when no user could be
      ' chosen.
      RaisePropertyChanged("CreatedBy_IsChecked")
      RaisePropertyChanged("CreatedBy_Visible")
      PropertyModified("CreatedBy_IsChecked", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property CreatedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("CreatedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field is hidden when no creator is linked.
            If CreatedBy Is Nothing Then Return False
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property CreatedBy_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("CreatedBy")
      If lTip = "" Then lTip = "Enter CreatedBy"

      Return lTip
    End Get
  End Property

  ''' <summary>
  ''' ApprovedBy mirrors CreatedBy: an optional user link resolved from ItemModel first and
  ''' LKEventViewModel second.
  ''' </summary>
  <VSEditor("tblEvent", "ApprovedBy")> Public Property ApprovedBy As System.Nullable(Of Guid)
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then
        If ItemModel.ApprovedBy IsNot Nothing Then
          Return ItemModel.ApprovedBy
        End If
        Return Nothing
      ElseIf LKEventViewModel IsNot Nothing Then
        Return LKEventViewModel.GetValue(Of System.Nullable(Of Guid))("ApprovedBy")
      End If
      Return Nothing
    End Get
    Set(ByVal value As System.Nullable(Of Guid))
      Dim lOldValue As System.Nullable(Of Guid) = ItemModel.ApprovedBy
      ' PropertyChanged depends on ChangePropertyValue, while PropertyModified always gets the
      ' previous approver.
      If ChangePropertyValue(ItemModel.ApprovedBy, value, "ApprovedBy") Then RaisePropertyChanged("ApprovedBy")
      PropertyModified("ApprovedBy", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property ApprovedBy_Label As String
    Get
      Dim lLabel As String = ""
      If Not UserGetLabelDsc("ApprovedBy", lLabel) Then
        lLabel = EnsembleViewModel.GetTextString("ApprovedBy", "Approved By")
      End If
      Return lLabel
    End Get
  End Property

  ''' <summary>
  ''' Checked exactly when an approver is linked.
  ''' </summary>
  Public Property ApprovedBy_IsChecked As Boolean
    Get
      Return ApprovedBy IsNot Nothing
    End Get
    Set(value As Boolean)
      Dim lOldValue As Boolean = ApprovedBy IsNot Nothing
      Dim lOldValueNullable As System.Nullable(Of Guid)

      'An property Is only required to be cleared
      If value = False Then
        lOldValueNullable = Nothing
        ' Clearing routes through the ApprovedBy setter so that its notification and
        ' PropertyModified fire.
        ApprovedBy = lOldValueNullable
      Else
        'If the check box is activated, make the join obkect not empty
        If AvailableUserLK.Count = 0 Then
          ' An empty user list leaves ApprovedBy unset and only shows this message.
          DisplayMessage("Select " & ApprovedBy_Label, "No 'Users' found. Please close this form and define at least one 'User' in order to select this option")
        Else
          ' The first available user becomes the approver when the box is checked.
          ApprovedBy_UserLK = AvailableUserLK(0)
          RaisePropertyChanged("ApprovedBy_UserLK")
        End If
      End If

      ' Notifications run on every path, so a failed check reverts a bound check box to unchecked.
      RaisePropertyChanged("ApprovedBy_IsChecked")
      RaisePropertyChanged("ApprovedBy_Visible")
      PropertyModified("ApprovedBy_IsChecked", lOldValue, True)
    End Set
  End Property

  Public ReadOnly Property ApprovedBy_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ApprovedBy")
        Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' In View mode the field is hidden when no approver is linked.
            If ApprovedBy Is Nothing Then Return False
          End If
          Return True
      End Select

      Return False
    End Get
  End Property

  Public ReadOnly Property ApprovedBy_ToolTip As String
    Get
      Dim lTip As String = UserDefinedToolTip("ApprovedBy")
      If lTip = "" Then lTip = "Enter ApprovedBy"

      Return lTip
    End Get
  End Property

#End Region

End Class
